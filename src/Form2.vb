''' <summary>
''' Edits the altitude offset hhh: loads it into the spinner, and on OK stores the new value, writes
''' the settings file and closes.
''' </summary>
Public Class Form2

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        NumericUpDown1.Value = hhh

        If Sprache <> 0 Then
            Me.Text = "Settings"
            Label1.Text = "Altitude offset (metres):"
        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Höhe speichern
        hhh = NumericUpDown1.Value
        ' Writes every setting, not only the offset.
        absenderspeichern()
        Me.Close()

    End Sub

End Class
