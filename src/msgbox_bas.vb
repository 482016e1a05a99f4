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
        ' The caller gets 3 unless the form changes mbOK before Show returns.
        mbOK = 3
        mb.Show()
        Return mbOK
    End Function
End Module
