' Stand-in for the handheld's GPS driver (its managed wrapper); the device is not rebuilt here.
' GetPosition reads the last line of the file named by GPSID_FILE:
'   latitude longitude sea-level-altitude ellipsoid-altitude speed-knots satellites-used satellites-in-view
' with '.' decimals and '-' for an altitude that is not valid. No file or no line: latitude 0 (no fix).
Imports System.Globalization

Namespace Microsoft.WindowsMobile.Samples.Location

    Public Class GpsPosition
        Public Latitude, Longitude, SeaLevelAltitude, EllipsoidAltitude, Speed As Double
        Public SeaLevelAltitudeValid, EllipsoidAltitudeValid As Boolean
        Public SatelliteCount, SatellitesInViewCount As Integer
        Public Time As DateTime = DateTime.UtcNow
    End Class

    Public Class Gps

        Private offen As Boolean

        Public Sub Open()
            offen = True
        End Sub

        Public Sub Close()
            offen = False
        End Sub

        Public Function GetPosition() As GpsPosition
            Dim p As New GpsPosition
            Dim datei As String = Environment.GetEnvironmentVariable("GPSID_FILE")
            If Not offen OrElse String.IsNullOrEmpty(datei) OrElse Not IO.File.Exists(datei) Then Return p
            Dim zeile As String = ""
            For Each z As String In IO.File.ReadAllLines(datei)
                If z.Trim <> "" Then zeile = z
            Next
            Dim f() As String = zeile.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If f.Length < 7 Then Return p
            p.Latitude = Double.Parse(f(0), CultureInfo.InvariantCulture)
            p.Longitude = Double.Parse(f(1), CultureInfo.InvariantCulture)
            p.SeaLevelAltitudeValid = Double.TryParse(f(2), NumberStyles.Float, CultureInfo.InvariantCulture, p.SeaLevelAltitude)
            p.EllipsoidAltitudeValid = Double.TryParse(f(3), NumberStyles.Float, CultureInfo.InvariantCulture, p.EllipsoidAltitude)
            p.Speed = Double.Parse(f(4), CultureInfo.InvariantCulture)
            p.SatelliteCount = Integer.Parse(f(5))
            p.SatellitesInViewCount = Integer.Parse(f(6))
            Return p
        End Function

    End Class

End Namespace
