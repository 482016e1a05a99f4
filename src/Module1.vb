Imports Microsoft.Win32

Module Module1
    Public app, ver, exe As String
    Public Share As Boolean
    Public Sprache As Integer
    ' ex: the own list was showing at exit; ie: Internet Explorer's cache lies on the storage card.
    Public ex, ie As Boolean
    ' The settings as last read or saved, so a caller can tell whether a dialog changed them.
    Public st As String
    Public Power As Boolean
    Public Pfad As String = IO.Path.GetDirectoryName(GetType(Module1).Assembly.Location) & IO.Path.DirectorySeparatorChar

    Const Einstellungen As String = "Einstellungen.txt"

    Declare Function FindWindow Lib "Coredll" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer
    Declare Function SendMessage Lib "Coredll" (ByVal hWnd As Integer, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer
    Declare Function GetFileAttributes Lib "Coredll" (ByVal lpFileName As String) As Integer

    Sub Main()
        Application.Run(New Form1)
    End Sub

    Sub readSprache()
        If Globalization.CultureInfo.CurrentUICulture.TwoLetterISOLanguageName = "de" Then Sprache = 0 Else Sprache = 1
    End Sub

    ' The settings file holds one line "ex|ie"; a missing file leaves both False.
    Sub lesen()
        ex = False
        ie = False
        If IO.File.Exists(Pfad & Einstellungen) Then
            Dim teile() As String = Split(IO.File.ReadAllText(Pfad & Einstellungen), "|")
            ex = teile(0)
            ie = teile(1)
        End If
        st = ex & "|" & ie
    End Sub

    Sub speichern()
        st = ex & "|" & ie
        IO.File.WriteAllText(Pfad & Einstellungen, st)
    End Sub

    ' A VGA device has 192 DPI and draws its forms at double size.
    Function vga() As Boolean
        Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
            Return g.DpiX >= 192
        End Using
    End Function

    Sub Programminfo()
        MsgBoxB(app & " " & ver, MsgBoxStyle.Information, "Info")
    End Sub

    Sub mailTorvirel()
        Process.Start("tmail.exe", "-to info@newsfeeds.example")
    End Sub

    Sub wwwTorvirel()
        Process.Start("iexplore.exe", "http://www.newsfeeds.example")
    End Sub

    Sub ShareReg()
        If Share = False Then Exit Sub
        Dim key As RegistryKey = Registry.CurrentUser.CreateSubKey("Software\Torvirel\" & exe)
        key.SetValue("Version", ver)
        key.SetValue("Pfad", Pfad)
        key.Close()
    End Sub

    ' A distributor's copy (Share False) offers no way to reach the maker.
    Sub aldelia(ByVal mail As MenuItem, ByVal www As MenuItem)
        If Share = True Then Exit Sub
        mail.Parent.MenuItems.Remove(mail)
        www.Parent.MenuItems.Remove(www)
    End Sub
End Module
