Public Class msgboxX

    ' mb is shown again for every MsgBoxB, so title, text and icon are taken each time it shows.
    Private Sub msgboxX_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then Exit Sub
        Me.Text = mbTitel
        TextBox1.Text = mbText
        Select Case mbIcon
            Case MsgBoxStyle.Critical : PictureBox1.Image = SystemIcons.Hand.ToBitmap()
            Case MsgBoxStyle.Question : PictureBox1.Image = SystemIcons.Question.ToBitmap()
            Case MsgBoxStyle.Exclamation : PictureBox1.Image = SystemIcons.Exclamation.ToBitmap()
            Case MsgBoxStyle.Information : PictureBox1.Image = SystemIcons.Information.ToBitmap()
            Case Else : PictureBox1.Image = Nothing
        End Select
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        mbOK = MsgBoxResult.Ok
        ' Ends ShowDialog; a modal form is only hidden, so the one instance mb can show again.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
