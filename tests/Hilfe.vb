' Bedienung des Programms wie ein Benutzer: Fenster bestätigen, auf die Anzeige warten,
' den Treiber und den COM Port füttern.
Module Hilfe

    ' Text der zuletzt bestätigten Meldung
    Public Meldung As String

    Public ReadOnly fixdatei As String = IO.Path.Combine(IO.Path.GetTempPath(), "gpstacho-fix.txt")
    Public ReadOnly port As String = IO.Path.Combine(IO.Path.GetTempPath(), "gpstacho-port")

    ' Führt die Aktion aus; das Fenster, das sie öffnet, wird bedient: eine Meldung mit OK
    ' bestätigt (ihr Text in Meldung), ein Dialog an "dialog" gegeben.
    Sub Bedienen(Of T As Form)(ByVal aktion As Action, ByVal dialog As Action(Of T))
        Dim z As New Timer With {.Interval = 200}
        AddHandler z.Tick, Sub()
                               For Each w As Form In Application.OpenForms
                                   If TypeOf w Is Form1 OrElse Not w.Visible Then Continue For
                                   z.Stop()
                                   Dim feld = w.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                                   If feld IsNot Nothing Then
                                       Meldung = feld.GetValue(w)
                                       CType(w.AcceptButton, Button).PerformClick()
                                   Else
                                       dialog(w)
                                   End If
                                   Exit For
                               Next
                           End Sub
        Meldung = Nothing
        z.Start()
        aktion()
        z.Stop()
    End Sub

    Sub Bedienen(ByVal aktion As Action)
        Bedienen(Of Form)(aktion, Nothing)
    End Sub

    ' Jedes gestartete Fenster; seine Timer laufen nach dem Schließen weiter, bis Beenden sie anhält.
    Private gestartet As New List(Of Form1)

    Function Starten() As Form1
        Dim f As New Form1
        gestartet.Add(f)
        Bedienen(AddressOf f.Show)
        Return f
    End Function

    Sub Beenden()
        For Each f As Form1 In gestartet
            f.Timer1.Enabled = False
            f.Timer2.Enabled = False
            If Not f.IsDisposed Then f.Close()
        Next
        gestartet.Clear()
    End Sub

    ' Lässt die Timer laufen, bis die Bedingung gilt oder die Sekunden um sind
    Function Warten(ByVal bedingung As Func(Of Boolean), Optional ByVal sekunden As Double = 10) As Boolean
        Dim ende As Date = Now.AddSeconds(sekunden)
        Do Until bedingung()
            If Now > ende Then Return False
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        Return True
    End Function

    Sub Erwarten(ByVal c As Control, ByVal text As String)
        Assert.That(Warten(Function() c.Text.Contains(text)), "erwartet """ & text & """, gezeigt: " & c.Text)
    End Sub

    ' Letzte Zeile des Treibers: Breite Länge Meereshöhe Ellipsoidhöhe Knoten Satelliten Sichtbare
    Sub Fix(ByVal zeile As String)
        IO.File.WriteAllText(fixdatei, zeile & vbLf)
    End Sub

    ' NMEA Empfänger: socat legt das Pseudo-Terminal "port" an und gibt weiter, was Senden schreibt
    Function Empfaenger() As Process
        IO.File.Delete(port)
        Empfaenger = Process.Start(New ProcessStartInfo("socat", "-u STDIN pty,link=" & port & ",raw,echo=0") With {.UseShellExecute = False, .RedirectStandardInput = True})
        Warten(Function() IO.File.Exists(port))
    End Function

    Sub Senden(ByVal p As Process, ByVal text As String)
        p.StandardInput.Write(text)
        p.StandardInput.Flush()
    End Sub

End Module
