''' <summary>
''' Shows a speedometer dial whose needle, maximum and running average are drawn onto a copy of a
''' background image, fed by one of two GPS sources picked by checkport. When checkport is set, the
''' gps object is opened and Timer1 polls it; otherwise gpsstart opens comport and Timer2 polls
''' getdata. Each tick builds the position text for Label3, calls printxx to redraw the dial, raises
''' max, feeds durchschnitt for the average text lx, and beeps once when a fix appears. Handlers
''' that stop or restart the sources always disable both timers first and then re-enable only the
''' one matching checkport.
''' </summary>
Public Class Form1

#Region "Globale Variablen"

    ''' <summary>
    ''' Highest speed shown since the last reset, in the currently selected unit; it is drawn under
    ''' the dial as "Max:" and cleared by MenuItem4 and the test sweep.
    ''' </summary>
    Public max As Double
    ''' <summary>
    ''' Untouched background picked in Form1_Load; printxx copies it on every draw so the old needle
    ''' and text vanish before the new ones are painted.
    ''' </summary>
    Public img As Image
    ''' <summary>
    ''' Speed samples for the average, stored at indices 1 to nn; index 0 is never read.
    ''' </summary>
    Public dx() As Double
    ''' <summary>
    ''' Number of samples in dx; setting it to 0 makes the next durchschnitt call start a new
    ''' average.
    ''' </summary>
    Public nn As Integer
    Public lx As String

#End Region

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim f4 As New Form4
        f4.Show()
    End Sub

    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Errors are ignored so the second Close and the settings save still run when a source was
        ' never opened.
        On Error Resume Next
        gps.Close()
        gps1.Close()
        absenderspeichern()

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Errors are skipped line by line, so a missing setting or port does not stop the form
        ' from loading.
        On Error Resume Next

        app = "GPS Tacho"
        exe = "gps tacho.exe"
        ver = "1.9"
        Pfad = apath()
        ' The form, both timers and Label8 are placed in shared variables so other code can reach
        ' them.
        f1 = Me
        tx1 = Timer1
        tx2 = Timer2
        l8 = Label8

        ' Einstellungen und Farben
        absenderlesen()
        MenuItem6.Checked = m6
        lesencolor()

        ' Sprache
        initsprache()

        ' Display auf größe Anpassen
        display()

        ' The background is picked after display() has sized PictureBox1, and img is captured only
        ' after that choice, so printxx copies the right picture.
        If vga() = True Or v480() = True Then
            PictureBox1.Image = PictureBox2.Image
        End If

        If s320() = True Then
            PictureBox1.Image = PictureBox3.Image
        End If

        img = PictureBox1.Image

        ' Clearing sx makes the first valid fix produce the OK beep.
        sx = False

        ' GPS Daten starten
        tx1.Enabled = False
        tx2.Enabled = False

        ' Both timers are stopped first so that exactly one runs, the one matching the chosen
        ' source.
        If checkport = True Then
            gps.Open()
            tx1.Enabled = True
        Else
            gpsstart(comport)
            tx2.Enabled = True
        End If

        ShareReg()

    End Sub

    Sub initsprache()
        ' Sprache einlesen
        readSprache()
        ' Any nonzero Sprache switches the menus to English; 0 keeps the German designer texts.
        If Sprache = 0 Then Exit Sub

        app = "GPS Speedometer"
        Me.Text = app

        MenuItem1.Text = "Exit"
        MenuItem2.Text = "Menu"
        MenuItem6.Text = "Miles (MPH)"
        MenuItem3.Text = "Colors..."
        MenuItem7.Text = "Help"
        MenuItem8.Text = "GPS Port..."
        MenuItem13.Text = "GPS"
        MenuItem15.Text = "Average"
        MenuItem17.Text = "Settings..."

    End Sub

    Sub display()

        'Faktor errechnen
        Dim w As Object = Screen.PrimaryScreen.Bounds.Width
        Dim h As Object = Screen.PrimaryScreen.Bounds.Height
        ' w / h decides the layout: 320x240 gives 1.33 (landscape, Label3 hidden, dial centred),
        ' 240x320 gives 0.75 (portrait, Label3 placed 4 pixels above the bottom edge).
        Dim a As Object = w / h

        If a >= 1 Then

            ' querformat
            Label3.Visible = False
            If v480() = True Then PictureBox1.Width = 480
            If s320() = True Then PictureBox1.Width = Me.Width
            PictureBox1.Left = (Me.Width - PictureBox1.Width) / 2
            PictureBox1.Height = Me.Height
        Else

            ' hochformat
            Label3.Visible = True
            Label3.Top = Me.Height - Label3.Height - 4
            Label3.Width = Me.Width - 8
            PictureBox1.Height = Me.Height
            PictureBox1.Width = Me.Width
        End If

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        On Error Resume Next

        Label2.Text = "AUTO"

        Dim ht As String
        Dim c As Object = "" & vbCrLf
        Dim w As Object = MenuItem6.Checked
        ' The source speed is multiplied by this factor: 1.852 gives km/h and 1.15077945 gives
        ' MPH, so 10 in becomes 18.5 km/h or 11.5 MPH.
        Dim x As Object = 1.852      ' knot (kn)
        Dim y As Object = 1
        Dim h As Object = " m"
        If w = True Then x = 1.15077945        ' Meilen (MPH)
        ' Altitude is in metres; with MPH on it is turned into feet, so 100 m shows as 328.1 ft.
        If w = True Then y = 3.28084
        If w = True Then h = " ft. "

        Dim s As Object
        Dim ss As Double
        Dim s0 As String

        If Sprache = 0 Then

            ' zeigt die daten wenn Breite nicht null ist.
            If gps.GetPosition.Latitude = 0 Then
                Label3.Text = "Bitte warten..." & vbCrLf
            End If

            ' Anzeige wenn kein COM Port gesetzt ist
            If comport = "" And checkport = False Then
                Label3.Text = "Bitte stellen Sie den COM Port ein. Siehe Menü > GPS Port."
            End If

            Dim aa As Object
            aa = gps.GetPosition.SeaLevelAltitude
            ' Ellipsoid altitude is used only when sea-level altitude is invalid and the ellipsoid
            ' value is valid.
            If gps.GetPosition.SeaLevelAltitudeValid = False And gps.GetPosition.EllipsoidAltitudeValid Then
                aa = gps.GetPosition.EllipsoidAltitude
            End If

            ' The hhh offset is added in metres before the unit conversion.
            aa = aa + hhh
            ht = FormatNumber(aa * y, 1) & h

            s0 = "Breite: " & FormatNumber(gps.GetPosition.Latitude, 4) & ", "
            s0 = s0 & ("Länge: " & FormatNumber(gps.GetPosition.Longitude, 4)) & c
            s0 = s0 & ("Höhe: " & ht & " ")

            s = gps.GetPosition.Speed

            ' ss holds the speed rounded to one decimal, so the dial, max and average all use the
            ' displayed value.
            ss = FormatNumber(s * x, 1)
            If w = False Then
                s0 = s0 & ("Geschwindigk.: " & ss & " km/h") & c
            End If
            If w = True Then
                s0 = s0 & ("Geschwindigk.: " & ss & " MPH") & c
            End If
            ' The GPS time is turned into local time by the device time zone.
            s0 = s0 & ("Zeit: " & TimeZone.CurrentTimeZone.ToLocalTime(gps.GetPosition.Time)) & c

        Else

            ' zeigt die daten wenn Breite nicht null ist.
            If gps.GetPosition.Latitude = 0 Then
                Label3.Text = "Please wait..." & vbCrLf
            End If

            ' Anzeige wenn kein COM Port gesetzt ist
            If comport = "" And checkport = False Then
                Label3.Text = "Please set a valid GPS Port. See Menu > GPS Port."
            End If

            Dim aa As Object
            aa = gps.GetPosition.SeaLevelAltitude
            If gps.GetPosition.SeaLevelAltitudeValid = False And gps.GetPosition.EllipsoidAltitudeValid Then
                aa = gps.GetPosition.EllipsoidAltitude
            End If

            aa = aa + hhh
            ht = FormatNumber(aa * y, 1) & h

            s0 = "Lat: " & FormatNumber(gps.GetPosition.Latitude, 4) & ", "
            s0 = s0 & ("Lon: " & FormatNumber(gps.GetPosition.Longitude, 4)) & c
            s0 = s0 & ("Altitude: " & ht & " ")

            s = gps.GetPosition.Speed

            ss = FormatNumber(s * x, 1)
            If w = False Then
                s0 = s0 & ("Speed: " & ss & " km/h") & c
            End If
            If w = True Then
                s0 = s0 & ("Speed: " & ss & " MPH") & c
            End If
            s0 = s0 & ("Time: " & TimeZone.CurrentTimeZone.ToLocalTime(gps.GetPosition.Time)) & c

        End If

        If gps.GetPosition.Latitude <> 0 Then Label3.Text = s0

        ' printxx receives max before it is raised on the next line, so a new peak shows under
        ' "Max" one tick later.
        printxx(ss, "Max: " & max)

        ' Shows satellites used over satellites in view.
        Label4.Text = "S: " & gps.GetPosition.SatelliteCount & "/" & gps.GetPosition.SatellitesInViewCount

        If ss > max Then max = ss

        ' reset wenn null ist
        Dim breite As Object
        breite = gps.GetPosition.Latitude
        lat = breite
        lon = gps.GetPosition.Longitude
        ' Losing the fix clears sx, so the beep sounds again when a fix returns.
        If breite = 0 Then sx = False

        ' signal geben wenn kein fehler ist
        If breite <> 0 Then
            If sx = False Then
                sx = True
                msgBeep(64) ' Ok Sound
            End If
            ' Only ticks with a fix feed the average, so readings without a position are left out.
            durchschnitt(ss)
        End If

        noOff()     ' turn off

    End Sub

    Sub printxx(ByVal strxx As String, Optional ByVal maxx As String = "")

        On Error Resume Next

        ' A fresh bitmap from img is drawn on each time, so nothing from the previous call stays
        ' visible.
        Dim bm As New Bitmap(img)
        PictureBox1.Image = bm

        Dim canmy As Graphics
        canmy = Graphics.FromImage(PictureBox1.Image)

        'Faktor errechnen
        ' The pixel positions below are laid out for a 240-pixel-wide screen and scaled by a. When
        ' several screen checks are true, the last one wins.
        Dim a As Double = 1

        ' Every pixel position below is a 240-wide layout value times a.
        If vga() = True Then a = 2
        If s320() = True Then a = 1.33
        If v480() = True Then a = 2

        ' Font und X Y Position
        Dim xxx As Integer = 120 * a
        Dim yyy As Integer = 140 * a
        Dim zzz As Integer = 160 * a
        Dim oyy As Integer = 130 * a

        Dim myFont As New Font("Digiface", 36, FontStyle.Bold)
        Dim myFont2 As New Font("Digiface", 11, FontStyle.Bold)
        Dim myFontx As New Font("Tahoma", 8, FontStyle.Regular)

        Dim myBrush As New SolidBrush(color2)
        Dim myBrushWhite As New SolidBrush(Color.White)

        canmy.DrawString(strxx, myFont, myBrush, xxx, yyy)
        canmy.DrawString(maxx, myFont2, myBrush, zzz, oyy)
        canmy.DrawString(lx, myFont2, myBrush, 10, yyy + 30)

        ' MPH oder km/h
        Select Case MenuItem6.Checked
            Case True
                canmy.DrawString("MPH", myFontx, myBrushWhite, (PictureBox1.Width / 2) - 10 * a, (PictureBox1.Width / 2) - 40 * a)

            Case False
                canmy.DrawString("km/h", myFontx, myBrushWhite, (PictureBox1.Width / 2) - 10 * a, (PictureBox1.Width / 2) - 40 * a)

        End Select

        Dim myPen As New Pen(Color.Red, 3 * a)
        Dim BrushRed As New SolidBrush(Color.Red)
        Dim BrushWhite As New SolidBrush(Color.White)

        ' Winkel errechnen
        Dim r1 As Integer = 100 * a
        Dim r2 As Integer = 112 * a

        ' Speeds below 6 are lifted to 6, which holds the needle at its rest angle of 156 degrees.
        If Int(strxx) <= 6 Then strxx = 6
        ' One degree per speed unit, starting at 150 degrees: 50 gives 200 degrees and 220 gives
        ' 370, which is 10 degrees.
        Dim winkel1 As Integer = Int(strxx) * 1 + 150
        Dim winkel2 As Integer = 200

        ' Errechnen der Punkte
        Dim x1 As Integer = (PictureBox1.Width / 2)         ' Mittelpunkt des Bildes - X
        ' The dial centre sits at half the width in both directions, so the dial fills a square at
        ' the top of the picture box.
        Dim y1 As Integer = ((PictureBox1.Width / 2) - 1)   ' Mittelpunkt des Bildes - Y

        ' Sine goes into x2 and cosine into y2, but the DrawLine below uses them the other way
        ' round, so the end point is centre + r1·(cos, sin) with y growing downward; 270 degrees,
        ' which is speed 120, points straight up.
        Dim x2 As Integer = Math.Sin(winkel1 * Math.PI / 180) * r1
        Dim y2 As Integer = Math.Cos(winkel1 * Math.PI / 180) * r1
        ' Fixed marker at 200 degrees, the needle angle for speed 50, on the slightly larger
        ' radius r2.
        Dim x3 = Math.Sin(winkel2 * Math.PI / 180) * r2
        Dim y3 = Math.Cos(winkel2 * Math.PI / 180) * r2

        canmy.DrawLine(myPen, x1, y1, y2 + x1, x2 + y1)
        canmy.FillEllipse(BrushRed, CInt(x1 - 6 * a), CInt(y1 - 6 * a), CInt(12 * a), CInt(12 * a))
        canmy.FillEllipse(BrushWhite, CInt(y3 + x1), CInt(x3 + y1), CInt(5 * a), CInt(5 * a))

        ' Graphics, fonts, brushes and the pen are disposed on every call because a new set is
        ' made for each frame.
        canmy.Dispose()
        myFont.Dispose() : myFont2.Dispose() : myFontx.Dispose()
        myBrush.Dispose() : myBrushWhite.Dispose() : BrushRed.Dispose() : BrushWhite.Dispose() : myPen.Dispose()
        GC.Collect()

    End Sub

    Sub durchschnitt(ByVal speed As Double)

        On Error Resume Next

        ' Zero and negative speeds are skipped, so standing still does not pull the average down.
        If speed <= 0 Then Exit Sub

        Dim n As Object
        Dim i As Integer

        ' On the first sample after a reset the array is cleared, so old samples cannot count
        ' again.
        If nn = 0 Then ReDim dx(0)
        nn = nn + 1

        ReDim Preserve dx(nn)
        dx(nn) = speed

        ' The sum is recomputed over every sample on each call; for samples 3 and 5 the text
        ' becomes "Ø: 4.0".
        For i = 1 To nn
            n = n + dx(i)
        Next

        Dim t
        t = FormatNumber(n / nn, 1)
        ' This writes the field lx, which printxx draws under the dial.
        lx = "Ø: " & t

        ' After 3600 samples nn goes back to 0, so the next sample starts a new average.
        If nn >= 3600 Then nn = 0

    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click

        ' Test Anzeige

        ' aus schalten
        tx1.Enabled = False
        tx2.Enabled = False

        Dim a As Double

        ' The test sweep runs the dial from 0 to 220 in steps of 2 while max follows it; DoEvents
        ' lets each frame paint before the next.
        For a = 0 To 220 Step 2
            printxx(a, "Max: " & max)
            If a > max Then max = a
            System.Windows.Forms.Application.DoEvents()
        Next

        ' max and the dial are cleared after the sweep so test values are not kept.
        max = 0
        printxx(0, "")

        ' Wieder an schalten
        If checkport Then
            gps.Open()
            tx1.Enabled = True
        Else
            gpsstart(comport)
            tx2.Enabled = True
        End If

    End Sub

    Private Sub Label3_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label3.ParentChanged

    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click

        ' Maßeinheit wechsel MPH oder km/h
        MenuItem6.Checked = Not MenuItem6.Checked
        ' The MPH choice is copied to m6, which Form1_Load reads back into MenuItem6.
        m6 = MenuItem6.Checked

    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click

        ' programm beenden
        Me.Close()

    End Sub

    Private Sub MenuItem3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click

        ' Farben einstellen
        Dim f As New Form6
        f.ShowDialog()

    End Sub

    Private Sub Form1_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize

        display()

    End Sub

    Private Sub MenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem8.Click

        ' Gps schließen
        gps.Close()
        gps1.Close()

        sx = False

        ' alles aus schalten
        tx1.Enabled = False
        tx2.Enabled = False

        Dim f4 As New Form4
        f4.ShowDialog()

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        On Error Resume Next

        ' liest die werte und macht alles
        getdata()
        ' Label2 shows the port in use here and "AUTO" on the Timer1 path.
        Label2.Text = comport
        Dim ht As String
        Dim s As Double
        Dim c As Object = "" & vbCrLf
        Dim w As Object = MenuItem6.Checked
        Dim x As Object = 1.852          ' km/h
        Dim y As Object = 1
        Dim h As Object = " m"

        If w = True Then x = 1.15077945        ' Meilen (MPH)
        If w = True Then y = 3.28084
        If w = True Then h = " ft. "

        Dim s0 As String

        If Sprache = 0 Then
            ' deutsche sprach pack

            If data(3) = 0 Then
                Label3.Text = "Bitte warten..." & vbCrLf
            End If

            ' Anzeige wenn kein COM Port gesetzt ist
            If comport = "" And checkport = False Then
                Label3.Text = "Bitte stellen Sie den COM Port ein. Siehe Menü > GPS Port."
            End If

            ' hhh is added before the conversion to feet, as on the Timer1 path.
            ht = FormatNumber((datb(9) + hhh) * y, 1) & h

            s0 = ("Breite: " & FormatNumber(data(3), 4)) & ", "
            s0 = s0 & ("Länge: " & FormatNumber(data(5), 4)) & c
            s0 = s0 & ("Höhe: " & ht & " ")

            Dim a As Object = data(7)

            s = FormatNumber(a * x, 1)
            If w = False Then
                s0 = s0 & ("Geschwindigk.: " & s & " km/h") & c
            End If
            If w = True Then
                s0 = s0 & ("Geschwindigk.: " & s & " MPH") & c
            End If
            s0 = s0 & ("Zeit: " & timex) & c

        Else
            ' english sprach pack

            If data(3) = 0 Then
                Label3.Text = "Please wait..." & vbCrLf
            End If

            ' Anzeige wenn kein COM Port gesetzt ist
            If comport = "" And checkport = False Then
                Label3.Text = "Please set a valid GPS Port. See Menu > GPS Port."
            End If

            ht = FormatNumber((datb(9) + hhh) * y, 1) & h

            s0 = ("Lat: " & FormatNumber(data(3), 4)) & ", "
            s0 = s0 & ("Lon: " & FormatNumber(data(5), 4)) & c
            s0 = s0 & ("Altitude: " & ht & " ")

            Dim a As Object = data(7)

            s = FormatNumber(a * x, 1)
            If w = False Then
                s0 = s0 & ("Speed: " & s & " km/h") & c
            End If
            If w = True Then
                s0 = s0 & ("Speed: " & s & " MPH") & c
            End If
            s0 = s0 & ("Time: " & timex) & c

        End If

        ' ausdruck
        If data(3) <> 0 Then Label3.Text = s0
        printxx(s, "Max: " & max)
        ' Only the satellite count is shown, over a fixed 12.
        Label4.Text = "S: " & CInt(datb(7)) & "/12"

        If s > max Then max = s

        Dim breite As Object = data(3)
        lat = data(3) : lon = data(5)

        ' Same fix handling as Timer1: no fix clears sx, and the first tick with a fix beeps once
        ' and then feeds the average.
        If breite = 0 Then sx = False
        If breite <> 0 Then
            If sx = False Then
                sx = True
                msgBeep(64)     ' Ok Sound
            End If

            durchschnitt(s)

        End If

        noOff()

    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

    End Sub

    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click

        ' reset max
        max = 0

    End Sub

    Private Sub MenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem9.Click

        Programminfo()

    End Sub

    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click

        mailTorvirel()

    End Sub

    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click

        wwwTorvirel()

    End Sub

    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click

        ' GPS werden gestartet
        sx = False
        tx1.Enabled = False
        tx2.Enabled = False
        gps.Close()
        gps1.Close()

        If checkport Then
            gps.Open()
            tx1.Enabled = True
        Else
            gpsstart(comport)
            tx2.Enabled = True
        End If

    End Sub

    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click

        ' reset Durchschnitt
        nn = 0

    End Sub

    Private Sub MenuItem16_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem16.Click

        ' lat and lon, set by the timer ticks, hold the last position read.
        googlemaps(WebBrowser1)

    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click

        ' Settings

        ty1 = tx1.Enabled
        ty2 = tx2.Enabled

        Dim f2 As New Form2
        f2.ShowDialog()

        tx1.Enabled = ty1
        tx2.Enabled = ty2

    End Sub

End Class
