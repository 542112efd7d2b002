''' <summary>
''' Chooses the GPS source: a listed or typed COM port, or the driver when the box is checked. OK
''' saves the choice, starts that source and enables its timer.
''' </summary>
Public Class Form4

    Private Sub Form4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' vorhandene Ports und der eingestellte Port
        ComboBox1.Items.AddRange(System.IO.Ports.SerialPort.GetPortNames())
        ' Keeps a saved port selectable even when it is not currently present.
        If comport <> "" And Not ComboBox1.Items.Contains(comport) Then ComboBox1.Items.Add(comport)
        ComboBox1.Text = comport
        CheckBox1.Checked = checkport

        If Sprache <> 0 Then CheckBox1.Text = "GPS driver (AUTO)"

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        comport = ComboBox1.Text
        checkport = CheckBox1.Checked
        absenderspeichern()
        ' Clears the first-fix flag so the new source reports its fix again.
        sx = False

        ' GPS Daten starten
        If checkport Then
            gps.Open()
            tx1.Enabled = True
        Else
            gpsstart(comport)
            tx2.Enabled = True
        End If

        Me.Close()

    End Sub

End Class
