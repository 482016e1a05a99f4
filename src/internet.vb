' Lets the user choose where the current user's Cache shell folder points: either a Temp folder on
' the first storage card found, or a fixed guest profile folder. On load, lesen runs before the
' checkbox is set. MenuItem2 writes the registry through setx, then calls speichern and closes.
' MenuItem1 closes without writing anything.
Imports Microsoft.Win32

Public Class internet

    Private Sub internet_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        initsprache()
        lesen()
        CheckBox1.Checked = ie

    End Sub
    Public Sub initsprache()
        If Sprache = 0 Then Exit Sub
        Me.Text = "Settings..."
        CheckBox1.Text = "Use Cache on Storage Card"
        MenuItem1.Text = "Cancel"
    End Sub
    Public Sub setx()
        On Error Resume Next
        Dim cachepfad As Object
        Dim key As RegistryKey
        ie = CheckBox1.Checked
        If ie = True Then
            ' With no matching folder, getstoragecard returns Nothing and this gives \Temp; with
            ' \Storage Card it gives \Storage Card\Temp.
            cachepfad = getstoragecard() & "\Temp"
            key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", True)
            key.SetValue("Cache", cachepfad, RegistryValueKind.String)
            key.Close()
            Exit Sub
        End If
        Dim startspeicher As String = "\Windows\Profiles\guest\Temporary Internet Files"
        key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", True)
        key.SetValue("Cache", startspeicher, RegistryValueKind.String)
        key.Close()
    End Sub
    Public Function getstoragecard()
        On Error Resume Next
        Dim vn As String
        ' Top-level folders are checked in the order GetDirectories returns them, and the first
        ' match wins.
        For Each vn In IO.Directory.GetDirectories("\", "*.*")
            If DriveExist(vn) = True Then getstoragecard = vn : Exit Function
        Next
    End Function
    Public Function DriveExist(ByVal verzeichnis) As Boolean
        On Error Resume Next
        ' Only an attribute value of exactly &H110 counts; if GetFileAttributes raises an error,
        ' execution resumes at the next line and the result is False.
        If GetFileAttributes(verzeichnis) = &H110 Then DriveExist = True : Exit Function
        DriveExist = False
    End Function

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Me.Close()
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ie = CheckBox1.Checked
        setx()
        speichern()
        Me.Close()
    End Sub
End Class
