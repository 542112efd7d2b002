''' <summary>
''' NUnit tests drive Form1 like a user: each starts a fresh window, feeds positions through the
''' driver's fix file or a pseudo-terminal port, and checks labels, timers, saved files and menu
''' effects. Vorbereiten resets the shared module state and deletes both settings files, so every
''' test starts unconfigured in German. Aufraeumen stops the started windows and the receiver.
''' Expected numbers use German formatting, hence decimal commas.
''' </summary>
Public Class TachoTests

    Private f As Form1
    Private empfang As Process

    <SetUp>
    Sub Vorbereiten()
        ' wie ein neu gestartetes Programm ohne gespeicherte Einstellungen, deutsch
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Threading.Thread.CurrentThread.CurrentUICulture = Threading.Thread.CurrentThread.CurrentCulture
        ' Without these files absenderlesen leaves the globals as set below.
        IO.File.Delete(IO.Path.Combine(apath(), "einstellungen.txt"))
        IO.File.Delete(IO.Path.Combine(apath(), "farbe.txt"))
        comport = "" : checkport = False : hhh = 0 : m6 = False : color2 = Color.Lime
        Array.Clear(Module1.data, 0, Module1.data.Length)
        ' An empty fix line makes GetPosition return latitude 0, meaning no fix, until a test
        ' writes a position.
        Fix("")
        Environment.SetEnvironmentVariable("GPSID_FILE", fixdatei)
    End Sub

    <TearDown>
    Sub Aufraeumen()
        Beenden()
        ' Ends the NMEA receiver; Empfaenger deletes any leftover port link before starting a new
        ' one.
        If empfang IsNot Nothing Then empfang.Kill()
        empfang = Nothing
    End Sub

    <Test>
    Sub Start_deutsch_ohne_Port_auf_QVGA()
        ' Starten confirms the start-up message box, so Meldung holds its text.
        f = Starten()
        StringAssert.Contains("nicht registrierte Shareware Version von GPS Tacho 1.9", Meldung)
        ' With no saved port and checkport False, the port timer Timer2 runs and the driver timer
        ' Timer1 does not, matching the dialog test below.
        Assert.That(f.Timer2.Enabled And Not f.Timer1.Enabled)
        Assert.AreEqual("Beenden", f.MenuItem1.Text)
        Assert.AreEqual(240, f.img.Width)
        Assert.That(f.Label3.Visible)
        Assert.AreEqual(f.Width, f.PictureBox1.Width)
        Erwarten(f.Label3, "Bitte stellen Sie den COM Port ein.")
    End Sub

    <Test>
    Sub Start_englisch()
        ' Only the UI culture becomes English, so number formatting stays German.
        Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
        f = Starten()
        StringAssert.Contains("unregistered shareware version of GPS Speedometer 1.9", Meldung)
        Assert.AreEqual("GPS Speedometer", f.Text)
        Assert.AreEqual("Exit", f.MenuItem1.Text)
        Erwarten(f.Label3, "Please set a valid GPS Port.")
    End Sub

    <Test>
    Sub Treiber_Position_Hoehe_Tempo_Satelliten_Max_Durchschnitt()
        ' Driver source with a 10 m offset; the fix gives 500 m sea level, 540 m ellipsoid, 11
        ' knots and 7 of 9 satellites.
        checkport = True : hhh = 10
        Fix("48.1234 11.5678 500 540 11 7 9")
        f = Starten()
        ' Expected: 500 + 10 = 510,0 m and 11 knots shown as 20,4 km/h, which is also the first
        ' average.
        Erwarten(f.Label3, "Breite: 48,1234, Länge: 11,5678")
        StringAssert.Contains("Höhe: 510,0 m", f.Label3.Text)
        StringAssert.Contains("Geschwindigk.: 20,4 km/h", f.Label3.Text)
        ' Only the date is checked, since the time changes between readings.
        StringAssert.Contains("Zeit: " & Now.ToString("d"), f.Label3.Text)
        Assert.AreEqual("S: 7/9", f.Label4.Text)
        Assert.AreEqual("AUTO", f.Label2.Text)
        Assert.AreEqual("Ø: 20,4", f.lx)
        ' The '-' makes SeaLevelAltitudeValid False, so the expected 550,0 m is the ellipsoid 540
        ' plus the offset. 20 knots gives 37 km/h, the new maximum.
        Fix("48.1240 11.5680 - 540 20 7 9")
        Erwarten(f.Label3, "Höhe: 550,0 m")
        StringAssert.Contains("Geschwindigk.: 37 km/h", f.Label3.Text)
        Assert.AreEqual(37, f.max)
    End Sub

    <Test>
    Sub Meilen_MPH_und_Fuss()
        checkport = True
        ' Expected: 10 knots as 18,5 km/h, or 11,5 MPH after switching, and 100 m as 328,1 ft.
        Fix("48 11 100 140 10 7 9")
        f = Starten()
        Erwarten(f.Label3, "18,5 km/h")
        ' MenuItem6 toggles m6 and its checkmark; a second click returns to km/h.
        f.MenuItem6.PerformClick()
        Erwarten(f.Label3, "Geschwindigk.: 11,5 MPH")
        StringAssert.Contains("Höhe: 328,1 ft.", f.Label3.Text)
        Assert.That(m6 And f.MenuItem6.Checked)
        f.MenuItem6.PerformClick()
        Erwarten(f.Label3, "18,5 km/h")
        Assert.IsFalse(m6)
    End Sub

    <Test>
    Sub Empfaenger_NMEA_Saetze()
        ' The port setting points at the pseudo-terminal, so the COM source reads what Senden
        ' writes.
        comport = port
        empfang = Empfaenger()
        f = Starten()
        ' The RMC sentence is cut off: getdata keeps the text after the last line feed in puffer,
        ' so only the GGA sentence is counted.
        Senden(empfang, "$GPGGA,123519,4807.038,N,01131.000,E,1,08,0.9,545.4,M,46.9,M,,*47" & vbCrLf & "$GPRMC,123519,A,3352.000,S,15112.0")
        Erwarten(f.Label8, "1")
        ' This completes the RMC sentence. nmea turns 3352.000 S into -(33 + 52/60) = -33,8667 and
        ' 15112.000 W into -(151 + 12/60) = -151,2000.
        Senden(empfang, "00,W,022.4,084.4,230394,003.1,W*6A" & vbCrLf)
        Erwarten(f.Label8, "2")
        Erwarten(f.Label3, "Breite: -33,8667, Länge: -151,2000")
        ' 545,4 m is the GGA altitude field, and the RMC speed 022.4 knots is expected as 41,5
        ' km/h. The time 123519 becomes 12:35:19 through timex.
        StringAssert.Contains("Höhe: 545,4 m", f.Label3.Text)
        StringAssert.Contains("Geschwindigk.: 41,5 km/h", f.Label3.Text)
        StringAssert.Contains("Zeit: 12:35:19", f.Label3.Text)
        Assert.AreEqual("S: 8/12", f.Label4.Text)
        ' With a COM source Label2 shows the port name instead of AUTO.
        Assert.AreEqual(port, f.Label2.Text)
    End Sub

    <Test>
    Sub Beenden_schliesst_Quellen_und_speichert()
        comport = port
        empfang = Empfaenger()
        f = Starten()
        Assert.That(gps1.IsOpen)
        f.MenuItem6.PerformClick()
        ' MenuItem1 is expected to close the window and the port, and to save the settings,
        ' including the MPH choice just toggled.
        f.MenuItem1.PerformClick()
        Assert.That(f.IsDisposed)
        Assert.IsFalse(gps1.IsOpen)
        ' Clearing these globals shows that the next start reads comport and m6 back from
        ' einstellungen.txt.
        comport = "" : m6 = False
        f = Starten()
        Assert.AreEqual(port, comport)
        Assert.That(f.MenuItem6.Checked)
    End Sub

    <Test>
    Sub Farben_Dialog_Farbe_nach_Neustart()
        f = Starten()
        ' Drives the Form6 dialog that MenuItem3 opens: it selects Red and confirms, which writes
        ' farbe.txt.
        Bedienen(AddressOf f.MenuItem3.PerformClick, Sub(d As Form6)
                                                          d.ListBox1.SelectedItem = "Red"
                                                          d.Button1.PerformClick()
                                                      End Sub)
        f.Close()
        ' The reset shows that the restart reloads color2 from farbe.txt.
        color2 = Color.Lime
        f = Starten()
        Assert.AreEqual(Color.Red.ToArgb, color2.ToArgb)
    End Sub

    <Test>
    Sub GPS_Port_Dialog_Treiber_oder_Port()
        f = Starten()
        ' Choosing the driver makes Form4 open gps and enable tx1, which is expected to be this
        ' window's Timer1.
        Bedienen(AddressOf f.MenuItem8.PerformClick, Sub(d As Form4)
                                                          d.CheckBox1.Checked = True
                                                          d.Button1.PerformClick()
                                                      End Sub)
        Assert.That(f.Timer1.Enabled And Not f.Timer2.Enabled)
        Erwarten(f.Label2, "AUTO")
        ' Switching back to the port runs gpsstart and enables the port timer instead.
        Bedienen(AddressOf f.MenuItem8.PerformClick, Sub(d As Form4)
                                                          d.CheckBox1.Checked = False
                                                          d.ComboBox1.Text = port
                                                          d.Button1.PerformClick()
                                                      End Sub)
        Assert.That(f.Timer2.Enabled And Not f.Timer1.Enabled)
        Erwarten(f.Label2, port)
    End Sub

    <Test>
    Sub Einstellungen_Hoehe_korrigieren()
        checkport = True
        Fix("48 11 500 540 10 7 9")
        f = Starten()
        Erwarten(f.Label3, "Höhe: 500,0 m")
        ' Form2 stores a 25 m offset; the next reading is expected as 500 + 25 = 525,0 m.
        Bedienen(AddressOf f.MenuItem17.PerformClick, Sub(d As Form2)
                                                           d.NumericUpDown1.Value = 25
                                                           d.Button1.PerformClick()
                                                       End Sub)
        Assert.That(f.Timer1.Enabled)
        Erwarten(f.Label3, "Höhe: 525,0 m")
    End Sub

    <Test>
    Sub Reset_Max()
        checkport = True
        Fix("48 11 0 0 20 7 9")
        f = Starten()
        ' 20 knots sets the maximum to 37; the later 10 knots must leave it unchanged.
        Assert.That(Warten(Function() f.max = 37))
        Fix("48 11 0 0 10 7 9")
        Erwarten(f.Label3, "18,5 km/h")
        Assert.AreEqual(37, f.max)
        ' MenuItem4 resets the maximum, which the next reading sets to the current 18,5.
        f.MenuItem4.PerformClick()
        Assert.That(Warten(Function() f.max = 18.5), f.max)
    End Sub

    <Test>
    Sub Reset_Durchschnitt()
        checkport = True
        Fix("48 11 0 0 10 7 9")
        f = Starten()
        ' The average starts at 18,5 from 10 knots. After MenuItem15 resets it, the average
        ' follows the new 20 knots, shown as 37,0.
        Assert.That(Warten(Function() f.lx = "Ø: 18,5"))
        Fix("48 11 0 0 20 7 9")
        Erwarten(f.Label3, "37 km/h")
        f.MenuItem15.PerformClick()
        Assert.That(Warten(Function() f.lx = "Ø: 37,0"), f.lx)
    End Sub

    <Test>
    Sub Durchschnitt_nur_mit_Fix_und_Tempo()
        checkport = True
        Fix("48 11 0 0 10 7 9")
        f = Starten()
        Assert.That(Warten(Function() f.lx = "Ø: 18,5"))
        ' Zero speed and then a fix with latitude 0 must both leave the average at 18,5. The 1.5 s
        ' wait lets several timer ticks pass.
        Fix("48 11 0 0 0 7 9")
        Erwarten(f.Label3, "Geschwindigk.: 0 km/h")
        Fix("0 0 - - 30 0 0")
        Erwarten(f.Label3, "Bitte warten...")
        Warten(Function() False, 1.5)
        Assert.AreEqual("Ø: 18,5", f.lx)
    End Sub

    <Test>
    Sub Reset_GPS_startet_gewaehlte_Quelle()
        f = Starten()
        Assert.That(f.Timer2.Enabled)
        ' MenuItem13 is expected to restart the source chosen by checkport, here switching from
        ' the port timer to the driver timer.
        checkport = True
        f.MenuItem13.PerformClick()
        Assert.That(f.Timer1.Enabled And Not f.Timer2.Enabled)
        Erwarten(f.Label2, "AUTO")
    End Sub

    <Test>
    Sub Test_Nadel_und_zurueck()
        checkport = True
        Fix("48 11 0 0 10 7 9")
        f = Starten()
        Assert.That(Warten(Function() f.max > 0))
        ' MenuItem5 is expected to reset max to 0 while the driver timer keeps running.
        f.MenuItem5.PerformClick()
        Assert.AreEqual(0, f.max)
        Assert.That(f.Timer1.Enabled)
    End Sub

    <Test>
    Sub Hilfe_Info_Mail_Internet_Karte()
        ' ein Browser, der die Links in eine Liste schreibt
        Dim ordner As String = IO.Path.Combine(IO.Path.GetTempPath(), "gpstacho-browser")
        Dim liste As String = IO.Path.Combine(ordner, "links.txt")
        IO.Directory.CreateDirectory(ordner)
        IO.File.Delete(liste)
        ' A shell script named iexplore.exe, placed first on PATH, appends each link that
        ' Process.Start passes to it, one per line.
        IO.File.WriteAllText(IO.Path.Combine(ordner, "iexplore.exe"), "#!/bin/sh" & vbLf & "echo ""$1"" >> " & liste & vbLf)
        Process.Start("chmod", "+x " & IO.Path.Combine(ordner, "iexplore.exe")).WaitForExit()
        Environment.SetEnvironmentVariable("PATH", ordner & ":" & Environment.GetEnvironmentVariable("PATH"))
        checkport = True
        ' The negative longitude checks that googlemaps writes a dot decimal and a minus sign
        ' through Str despite the German culture.
        Fix("48.1234 -11.5678 0 0 10 7 9")
        f = Starten()
        Erwarten(f.Label3, "Breite: 48,1234")
        ' MenuItem9 shows the info box, whose text Bedienen captures in Meldung.
        Bedienen(AddressOf f.MenuItem9.PerformClick)
        StringAssert.Contains("GPS Tacho 1.9", Meldung)
        StringAssert.Contains("Torvirel", Meldung)
        Dim n As Integer = 0
        For Each m As MenuItem In {f.MenuItem10, f.MenuItem11, f.MenuItem16}
            m.PerformClick()
            n = n + 1
            ' Waits for the n-th line, since Process.Start returns before the script has written
            ' it.
            Warten(Function() IO.File.Exists(liste) AndAlso IO.File.ReadAllLines(liste).Length = n)
        Next
        ' Spaces in the mail subject are escaped as %20, and the map coordinates keep dot
        ' decimals.
        Assert.AreEqual({"mailto:info@torvirel.de?subject=GPS%20Tacho%201.9", "http://www.torvirel.de", "http://maps.google.com/maps?q=48.1234,-11.5678"}, IO.File.ReadAllLines(liste))
    End Sub

End Class
