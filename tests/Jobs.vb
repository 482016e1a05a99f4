Imports Microsoft.Win32

' One short test for each job of the program, driven through Form1 as a user would.
Public Class Jobs
    ''' <summary>
    ''' A path relative to the working folder; Run deletes this file before each test, so a test
    ''' sees a list only after SchreibeListe or the Eigene dialog writes one.
    ''' </summary>
    Public Const Liste As String = "My Documents\Internet Zeitung.txt"
    ''' <summary>
    ''' Built from Module1's Pfad and the same file name that lesen and speichern use, so Run can
    ''' delete the settings before each test; it is ReadOnly rather than Const because Pfad is only
    ''' known at run time.
    ''' </summary>
    Public Shared ReadOnly Settings As String = Pfad & "Einstellungen.txt"

    Public Shared Sub SchreibeListe()
        ' Two rows with an empty line between them, and a URL that carries "?" and "&"; the tests
        ' that load this file expect exactly the rows Sport and Wetter, so the empty line must not
        ' become a row.
        IO.File.WriteAllText(Liste, "Sport|News|http://a.example/rss?x=1&y=2" & vbCrLf & vbCrLf & "Wetter|Info|http://b.example/rss" & vbCrLf)
    End Sub

    <Fact>
    Public Sub Start_ShowsTitledPictureAndStartPage()
        Run(Sub()
                Dim f = Zeige()
                Assert.Equal("Internet Zeitung", f.Text)
                ' Xvfb's 1280x1024 is no listed size, so 800.jpg is loaded, with "Zeitung" in white.
                Dim bild As Bitmap = f.PictureBox1.Image
                Assert.Equal(New Size(480, 800), bild.Size)
                ' Enumerable.Range(10, 80) covers x = 10 to 89 on row 22, and one pixel with a
                ' lightness above 0.8 out of 1 is enough to pass.
                Assert.Contains(Enumerable.Range(10, 80), Function(x) bild.GetPixel(x, 22).GetBrightness() > 0.8)
                Assert.True(f.WebBrowser1.Visible)
                Assert.False(f.ListView1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Language_FollowsTheSystemLanguage()
        Run(Sub()
                Dim f = Zeige()
                ' Ui.Run sets de-DE before every test, so the first Form1 comes up with Sprache 0.
                Assert.Equal(0, Sprache)
                Assert.Equal("Startseite", f.MenuItem1.Text)
                ' The culture changes on the test thread before a second Form1 is built, so that
                ' form reads the language again, while the first form stays open until Run
                ' disposes of it.
                Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("en-US")
                f = Zeige()
                Assert.Equal(1, Sprache)
                Assert.Equal({"Startpage", "Menu", "Topic", "Category"}, {f.MenuItem1.Text, f.MenuItem2.Text, f.ListView1.Columns(0).Text, f.ListView1.Columns(1).Text})
                ' No list file exists at this point, and the next assertions expect the dialog to
                ' write the English-named list holding only its header line.
                Dim d = Rules.Eigene("")
                Assert.Equal({"Topic", "Category", "URL"}, d.ListView1.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text))
                Assert.Equal({"Topic|Category|URL"}, IO.File.ReadAllLines("My Documents\Internet Newspaper.txt"))
            End Sub)
    End Sub

    <Fact>
    Public Sub StartPage_HidesListAndEntry()
        Run(Sub()
                SchreibeListe()
                Dim f = Zeige()
                ' The list is switched on and a row is selected first, so MenuItem1 is tested from
                ' the state in which the list, the second browser and Button1 are visible.
                f.MenuItem15.PerformClick()
                f.ListView1.Items(0).Selected = True
                f.MenuItem1.PerformClick()
                Assert.False(f.ListView1.Visible)
                Assert.False(f.WebBrowser2.Visible)
                Assert.False(f.Button1.Visible)
                Assert.True(f.WebBrowser1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Back_GoesBackInTheBrowser()
        Run(Sub()
                Dim f = Zeige()
                ' A fresh Form1 has nothing to go back to; the test only checks that the start
                ' browser stays visible.
                f.MenuItem10.PerformClick()
                Assert.True(f.WebBrowser1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub OwnList_ShowsFileRowsAndGoesBack()
        Run(Sub()
                SchreibeListe()
                Dim f = Zeige()
                f.MenuItem15.PerformClick()
                Assert.True(f.MenuItem15.Checked)
                Assert.True(f.ListView1.Visible)
                Assert.Equal({"Sport", "Wetter"}, f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.Text))
                Assert.Equal("Info", f.ListView1.Items(1).SubItems(1).Text)
                ' A second click on MenuItem15 switches the list off again, so the menu item works
                ' as a toggle.
                f.MenuItem15.PerformClick()
                Assert.False(f.MenuItem15.Checked)
                Assert.False(f.ListView1.Visible)
                Assert.True(f.WebBrowser1.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub OpenEntry_CoversListUntilX()
        Run(Sub()
                SchreibeListe()
                Dim f = Zeige()
                f.MenuItem15.PerformClick()
                ' Selecting a row in code, without any click, is enough to open the entry.
                f.ListView1.Items(0).Selected = True
                Assert.False(f.ListView1.Visible)
                Assert.True(f.WebBrowser2.Visible)
                Assert.Equal(f.ListView1.Bounds, f.WebBrowser2.Bounds)
                Assert.True(f.Button1.Visible)
                f.Button1.PerformClick()
                Assert.True(f.ListView1.Visible)
                Assert.False(f.WebBrowser2.Visible)
                ' After Button1 has closed the entry, clearing the selection must not open it
                ' again, so only a new selection opens an entry.
                f.ListView1.SelectedItems.Clear()
                Assert.False(f.WebBrowser2.Visible)
            End Sub)
    End Sub

    <Fact>
    Public Sub Gprs_ShowsAppliesAndAsksBeforeSoftreset()
        Run(Sub()
                Dim key = Registry.LocalMachine.CreateSubKey("Comm\ConnMgr\Planner\Settings")
                key.SetValue("SuspendResume", "~GPRS!")
                key.SetValue("CacheTime", 300, RegistryValueKind.DWord)
                key.Close()
                ' Antworte is set up before the click, because its timer must already be running
                ' when the question box appears.
                Dim fragen = Antworte(DialogResult.Yes)
                Dim gezeigt As String = ""
                ' Set up before MenuItem12 opens the dialog; gezeigt is checked only after the
                ' click returns, so the timer acts while the dialog is open.
                Sobald("GPRS", Sub(g As GPRS)
                                   gezeigt = g.RadioButton1.Checked & " " & g.TextBox1.Text
                                   g.RadioButton2.Checked = True
                                   g.TextBox1.Text = "120"
                                   g.MenuItem2.PerformClick()
                                   g.MenuItem1.PerformClick()
                               End Sub)
                Zeige().MenuItem12.PerformClick()
                Assert.Equal("True 300", gezeigt)
                ' Exactly one question is expected, and the Yes answer to it is the one Antworte
                ' gives.
                Assert.Equal({"Wollen Sie jetzt ein Softreset durchführen?"}, fragen)
                key = Registry.LocalMachine.OpenSubKey("Comm\ConnMgr\Planner\Settings")
                Assert.Equal("", key.GetValue("SuspendResume"))
                ' CacheTime was written as a DWord, so it reads back as the Integer 120 and not as
                ' a string.
                Assert.Equal(120, key.GetValue("CacheTime"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Internet_CacheOnCardWrittenAndSaved()
        Run(Sub()
                Dim key = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
                key.SetValue("Cache", "\Windows\Profiles\guest\Temporary Internet Files")
                key.Close()
                Dim f = Zeige()
                ' Holds the settings text as it stands once Form1 is open, so a later change to st
                ' shows that the dialog saved.
                Dim vorher = st
                Sobald("internet", Sub(d As internet)
                                       d.CheckBox1.Checked = True
                                       d.MenuItem2.PerformClick()
                                   End Sub)
                f.MenuItem13.PerformClick()
                ' No storage card here, so the card's name is empty.
                key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
                Assert.Equal("\Temp", key.GetValue("Cache"))
                Assert.NotEqual(vorher, st)
                ' ie is reset before lesen, so a True result can come only from the settings file
                ' on disk.
                ie = False
                lesen()
                Assert.True(ie)
            End Sub)
    End Sub

    <Fact>
    Public Sub EditOwnList_AddedRowIsSavedAndShown()
        Run(Sub()
                ' Button1 adds the typed row, then MenuItem5 ends the dialog, and only after that
                ' does the test look at the file and the list.
                Sobald("Eigene", Sub(d As Eigene)
                                     d.TextBox1.Text = "Sport"
                                     d.TextBox2.Text = "News"
                                     d.TextBox3.Text = "http://a.example/rss"
                                     d.Button1.PerformClick()
                                     d.MenuItem5.PerformClick()
                                 End Sub)
                Dim f = Zeige()
                f.MenuItem14.PerformClick()
                Assert.Equal({"Thema|Kategorie|URL", "Sport|News|http://a.example/rss"}, IO.File.ReadAllLines(Liste))
                Assert.True(f.MenuItem15.Checked)
                Assert.True(f.ListView1.Visible)
                ' The header line of the file becomes row 0 in Form1's list, so the added row is
                ' at index 1.
                Assert.Equal("Sport", f.ListView1.Items(1).Text)
            End Sub)
    End Sub

    <Fact>
    Public Sub ProgramInfo_ShowsNameAndVersion()
        Run(Sub()
                Dim gezeigt As String = ""
                Sobald("msgboxX", Sub(m As msgboxX)
                                      gezeigt = m.Text & ": " & m.TextBox1.Text
                                      m.MenuItem1.PerformClick()
                                  End Sub)
                Zeige().MenuItem5.PerformClick()
                ' Programminfo passes the title "Info" and app & " " & ver, so this string needs
                ' app to be "Internet Zeitung" and ver to be "2.0".
                Assert.Equal("Info: Internet Zeitung 2.0", gezeigt)
            End Sub)
    End Sub

    ' Puts a program of this name first on PATH that writes the arguments it was handed to a file.
    Private Shared Function Aufzeichnen(ByVal programm As String) As String
        Dim ordner = IO.Path.GetFullPath("aufzeichner")
        IO.Directory.CreateDirectory(ordner)
        Dim datei = IO.Path.Combine(ordner, programm & ".txt")
        ' The old record is deleted first, so Gelesen cannot pass on output left from an earlier
        ' test.
        IO.File.Delete(datei)
        ' "$*" joins all the arguments with single spaces, so the record shows the argument string
        ' as the program received it.
        IO.File.WriteAllText(IO.Path.Combine(ordner, programm), "#!/bin/sh" & vbLf & "echo ""$*"" > """ & datei & """" & vbLf)
        ' chmod must finish before the click, or starting the script would find a file that cannot
        ' run yet.
        Process.Start("chmod", "+x """ & IO.Path.Combine(ordner, programm) & """").WaitForExit()
        ' The recorder's folder comes first, with ":" as the separator, so it wins over any other
        ' program of the same name on PATH.
        Environment.SetEnvironmentVariable("PATH", ordner & ":" & Environment.GetEnvironmentVariable("PATH"))
        Return datei
    End Function

    Private Shared Function Gelesen(ByVal datei As String) As String
        Dim ende = Now.AddSeconds(10)
        ' AndAlso binds tighter than OrElse, so the loop ends on a file that exists and is not
        ' empty, or after 10 seconds; if no file is there by then, ReadAllText throws and the test
        ' fails.
        Do Until IO.File.Exists(datei) AndAlso New IO.FileInfo(datei).Length > 0 OrElse Now > ende
            Threading.Thread.Sleep(50)
        Loop
        ' Trim removes the line break that echo adds.
        Return IO.File.ReadAllText(datei).Trim()
    End Function

    <Fact>
    Public Sub Mail_StartsMailProgramWithMakersAddress()
        Run(Sub()
                Dim datei = Aufzeichnen("tmail.exe")
                Zeige().MenuItem6.PerformClick()
                Assert.Equal("-to info@newsfeeds.example", Gelesen(datei))
            End Sub)
    End Sub

    <Fact>
    Public Sub Www_StartsBrowserWithMakersSite()
        Run(Sub()
                Dim datei = Aufzeichnen("iexplore.exe")
                Zeige().MenuItem7.PerformClick()
                Assert.Equal("http://www.newsfeeds.example", Gelesen(datei))
            End Sub)
    End Sub

    <Fact>
    Public Sub Exit_SavesAndNextStartReopensList()
        Run(Sub()
                SchreibeListe()
                Dim f = Zeige()
                f.MenuItem15.PerformClick()
                f.MenuItem11.PerformClick()
                ' MenuItem11 must both save and dispose of the form; the settings are not deleted
                ' between the two Zeige calls, so the second start reads what the exit wrote.
                Assert.True(f.IsDisposed)
                f = Zeige()
                Assert.True(f.MenuItem15.Checked)
                Assert.True(f.ListView1.Visible)
                Assert.Equal(2, f.ListView1.Items.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub Timer_LooksForFavouritesDialog()
        Run(Sub()
                Dim f = Zeige()
                Assert.True(f.Timer1.Enabled)
                Assert.Equal(10, f.Timer1.Interval)
                Dim ende = Now.AddMilliseconds(300)
                ' With a 10 ms interval, 300 ms of DoEvents gives Timer1 up to about 30 ticks on
                ' the test thread.
                Do While Now < ende
                    Application.DoEvents()
                Loop
            End Sub)
    End Sub

    <Fact>
    Public Sub MessageBox_ShowsHidesAndShowsAgain()
        Run(Sub()
                Dim gezeigt As New List(Of String)
                Sobald("msgboxX", Sub(m As msgboxX)
                                      gezeigt.Add(m.Text & ": " & m.TextBox1.Text)
                                      Assert.NotNull(m.PictureBox1.Image)
                                      ' mb is one instance shown twice, so immer keeps the timer
                                      ' looking; the first box is closed without MenuItem1, and
                                      ' only the second one is answered with it.
                                      If gezeigt.Count = 1 Then m.Close() Else m.MenuItem1.PerformClick()
                                  End Sub, True)
                Rules.Eigene("").MenuItem4.PerformClick()
                ' Closing the first box without MenuItem1 leaves mbOK at 3, while the answered
                ' second box makes MsgBoxB return 1, the value of MsgBoxResult.Ok.
                Assert.Equal(3, mbOK)
                ' 48 is MsgBoxStyle.Exclamation, so the handler's check that an icon is shown also
                ' covers this style.
                Assert.Equal(1, MsgBoxB("zwei", 48, "Titel"))
                Assert.StartsWith("Hilfe...: Sie können diese Liste", gezeigt(0))
                Assert.Equal("Titel: zwei", gezeigt(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub KeyPress_EchoesTheKey()
        Run(Sub()
                Dim f = Zeige()
                Dim texte = Antworte(DialogResult.OK)
                ' The key reaches the control that has the focus, the browser, as a WM_CHAR.
                Dim taste = Message.Create(f.WebBrowser1.Handle, &H102, New IntPtr(AscW("z"c)), IntPtr.Zero)
                ' ProcessKeyMessage is a protected member of Control, so it is reached through
                ' reflection, and it feeds the message to the browser as a real key would arrive.
                GetType(Control).GetMethod("ProcessKeyMessage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.WebBrowser1, {taste})
                Assert.Equal({"z"}, texte)
            End Sub)
    End Sub
End Class
