Public Class Form5

    Public bmpx As Bitmap

    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sprache 0 keeps the German designer texts; any other value switches them to English.
        If Sprache <> 0 Then
            Me.Text = "Color"
            Label1.Text = "Color:"
        End If
        bmpx = New Bitmap(PictureBox1.Image)
        ' The dialog opens with the colour of the button it is for.
        Button1.BackColor = colorz
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        If e.X < 0 Or e.Y < 0 Or e.X >= bmpx.Width Or e.Y >= bmpx.Height Then Exit Sub
        Button1.BackColor = bmpx.GetPixel(e.X, e.Y)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' OK: the chosen colour goes to the button that colory names (2 to 6).
        Select Case colory
            Case 2
                b2.BackColor = Button1.BackColor
            Case 3
                b3.BackColor = Button1.BackColor
            Case 4
                b4.BackColor = Button1.BackColor
            Case 5
                b5.BackColor = Button1.BackColor
            Case 6
                b6.BackColor = Button1.BackColor
        End Select
        Close()
    End Sub
End Class
