''' <summary>
''' Lets the user pick the digit colour by name, preselects the current one and saves it on OK.
''' </summary>
Public Class Form6

    Private Sub Form6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' aktuelle Farbe markieren
        For Each n As String In ListBox1.Items
            ' Comparing ARGB values still matches color2 after it was read back from the file as a
            ' bare ARGB number.
            If Color.FromName(n).ToArgb = color2.ToArgb Then ListBox1.SelectedItem = n
        Next

        If Sprache <> 0 Then Me.Text = "Colors"

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Farbe der Ziffern speichern
        color2 = Color.FromName(ListBox1.Text)
        speicherncolor()
        Me.Close()

    End Sub

End Class
