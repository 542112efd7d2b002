Module Module1

#Region "Globale Variablen"

    Public app, exe, ver, Pfad As String
    Public f1 As Form1
    Public tx1, tx2 As Timer
    Public l8 As Label

    ' m6 = Meilen (MPH), checkport = GPS Treiber statt COM Port, sx = erster Fix gemeldet
    Public m6, checkport, sx, ty1, ty2 As Boolean

    ' 0 = Deutsch, 1 = Englisch
    Public Sprache As Integer
    Public comport As String = ""
    Public timex As String

    ' hhh = Höhenkorrektur in Metern
    Public hhh, lat, lon As Double
    Public color2 As Color = Color.Lime

    ' NMEA Felder als Zahlen: data() aus $GPRMC, datb() aus $GPGGA
    Public data(20), datb(20) As Double

    Public gps As New Microsoft.WindowsMobile.Samples.Location.Gps
    Public gps1 As New System.IO.Ports.SerialPort

    Private puffer As String = ""
    Private anzahl As Integer

#End Region

    ' Geräte Funktionen des Handhelds
    Declare Function msgBeep Lib "coredll.dll" Alias "MessageBeep" (ByVal typ As Integer) As Integer
    Declare Sub noOff Lib "coredll.dll" Alias "SystemIdleTimerReset" ()

    Function apath() As String
        ' Ordner des Programms
        Return System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
    End Function

    Sub absenderlesen()
        ' Einstellungen lesen: COM Port, GPS Treiber, Höhe, Meilen. Ohne Datei bleibt alles wie es ist.
        On Error Resume Next
        Dim z() As String = System.IO.File.ReadAllLines(System.IO.Path.Combine(Pfad, "einstellungen.txt"))
        comport = z(0)
        checkport = z(1)
        hhh = Val(z(2))
        m6 = z(3)
    End Sub

    Sub absenderspeichern()
        On Error Resume Next
        System.IO.File.WriteAllLines(System.IO.Path.Combine(Pfad, "einstellungen.txt"), New String() {comport, checkport, Str(hhh), m6})
    End Sub

    Sub lesencolor()
        ' Farbe der Ziffern lesen
        On Error Resume Next
        color2 = Color.FromArgb(System.IO.File.ReadAllText(System.IO.Path.Combine(Pfad, "farbe.txt")))
    End Sub

    Sub speicherncolor()
        System.IO.File.WriteAllText(System.IO.Path.Combine(Pfad, "farbe.txt"), color2.ToArgb)
    End Sub

    Sub readSprache()
        Sprache = 1
        If System.Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "de" Then Sprache = 0
    End Sub

    ' Bildschirm in beiden Lagen
    Private Function schirm(ByVal a As Integer, ByVal b As Integer) As Boolean
        Dim w As Integer = Screen.PrimaryScreen.Bounds.Width
        Dim h As Integer = Screen.PrimaryScreen.Bounds.Height
        Return (w = a And h = b) Or (w = b And h = a)
    End Function

    Function vga() As Boolean
        Return schirm(480, 640)
    End Function

    Function v480() As Boolean
        Return schirm(480, 800)
    End Function

    Function s320() As Boolean
        Return schirm(320, 320)
    End Function

    Sub gpsstart(ByVal port As String)
        ' COM Port mit 4800 Baud (NMEA) öffnen
        On Error Resume Next
        gps1.Close()
        puffer = ""
        anzahl = 0
        If port = "" Then Exit Sub
        gps1.PortName = port
        gps1.BaudRate = 4800
        gps1.Open()
    End Sub

    Sub getdata()
        ' ganze Sätze vom COM Port lesen, ein halber Satz wartet auf den nächsten Aufruf
        On Error Resume Next
        ' nur lesen, was schon da ist: ReadExisting wartet unter Mono sonst auf den nächsten Satz
        If Not gps1.IsOpen OrElse gps1.BytesToRead = 0 Then Exit Sub
        puffer = puffer & gps1.ReadExisting()
        Dim i As Integer = puffer.LastIndexOf(vbLf)
        If i < 0 Then Exit Sub
        Dim saetze() As String = Split(puffer.Substring(0, i), vbLf)
        puffer = puffer.Substring(i + 1)

        For Each satz As String In saetze
            Dim f() As String = Split(satz.Trim, ",")
            If f(0) = "$GPRMC" Then
                nmea(f, data, 3)
                timex = Mid(f(1), 1, 2) & ":" & Mid(f(1), 3, 2) & ":" & Mid(f(1), 5, 2)
                anzahl = anzahl + 1
            ElseIf f(0) = "$GPGGA" Then
                nmea(f, datb, 2)
                anzahl = anzahl + 1
            End If
        Next
        l8.Text = anzahl
    End Sub

    Private Sub nmea(ByVal f() As String, ByVal d() As Double, ByVal b As Integer)
        ' Felder als Zahlen, Breite (b) und Länge (b + 2) von ddmm.mmmm in Grad, Süd und West negativ
        Dim i As Integer
        For i = 1 To Math.Min(f.Length, d.Length) - 1
            d(i) = Val(f(i))
        Next
        For i = b To b + 2 Step 2
            d(i) = Int(d(i) / 100) + (d(i) Mod 100) / 60
            If f(i + 1) = "S" Or f(i + 1) = "W" Then d(i) = -d(i)
        Next
    End Sub

    Sub ShareReg()
        ' Shareware Hinweis bei jedem Start
        If Sprache = 0 Then
            MsgBox("Dies ist die nicht registrierte Shareware Version von " & app & " " & ver & ".", MsgBoxStyle.Information, app)
        Else
            MsgBox("This is the unregistered shareware version of " & app & " " & ver & ".", MsgBoxStyle.Information, app)
        End If
    End Sub

    Sub Programminfo()
        MsgBox(app & " " & ver & vbCrLf & "© Torvirel", MsgBoxStyle.Information, "Info")
    End Sub

    Sub mailTorvirel()
        Process.Start("iexplore.exe", "mailto:info@torvirel.de?subject=" & Uri.EscapeDataString(app & " " & ver))
    End Sub

    Sub wwwTorvirel()
        Process.Start("iexplore.exe", "http://www.torvirel.de")
    End Sub

    Sub googlemaps(ByVal wb As WebBrowser)
        ' Position mit Dezimalpunkt, egal welche Sprache
        Process.Start("iexplore.exe", "http://maps.google.com/maps?q=" & Trim(Str(lat)) & "," & Trim(Str(lon)))
    End Sub

End Module
