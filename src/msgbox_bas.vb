Module msgbox_bas
    Public mbTitel As String
    Public mbText As String
    Public mbIcon As Integer
    Public mbOK As Integer
    Public mb As New msgboxX
    Public Function MsgBoxB(ByVal Text As String, ByVal Icon As Integer, ByVal Titel As String) As Integer
        mbTitel = Titel
        mbIcon = Icon
        mbText = Text
        ' The box is modal, so the caller gets 1 after OK and 3 when it was closed otherwise.
        mbOK = 3
        mb.ShowDialog()
        Return mbOK
    End Function
End Module
