Imports Microsoft.Win32

' The rules that the jobs rest on: the own list file, Eigene's editing, the GPRS values, the cache
' folder and the settings.
Public Class Rules
    ' The Eigene dialog as Form1 opens it, on a list file with these lines ("" for no file).
    Public Shared Function Eigene(ByVal zeilen As String) As Eigene
        ' The lines are written as given, with no header added; "" keeps the state Run left, with
        ' no file.
        If zeilen <> "" Then IO.File.WriteAllText(Jobs.Liste, zeilen)
        ' Sprache is read before the dialog is built, since no Form1 has set it in these tests.
        readSprache()
        Dim d As New Eigene
        d.Show()
        ' DoEvents lets the dialog finish showing before the test reads its controls.
        Application.DoEvents()
        Return d
    End Function

    <Fact>
    Public Sub ListFile_ShortLineGetsEmptyFields()
        Run(Sub()
                Dim zeilen = "A|B|C" & vbLf & "kurz" & vbLf & "D|E|F" & vbLf
                IO.File.WriteAllText(Jobs.Liste, zeilen)
                Dim f = Zeige()
                f.MenuItem15.PerformClick()
                ' The line "kurz" has only one field, so Form1 fills the other two cells with
                ' empty text.
                Assert.Equal({"kurz", "", ""}, f.ListView1.Items(1).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))
                Dim d = Eigene(zeilen)
                Assert.Equal(3, d.ListView1.Items.Count)
                ' Opening the dialog alone writes the file back, and the short line comes back
                ' padded to three fields.
                Assert.Equal({"A|B|C", "kurz||", "D|E|F"}, IO.File.ReadAllLines(Jobs.Liste))
            End Sub)
    End Sub

    <Fact>
    Public Sub Eigene_LayoutFollowsPortraitOrLandscape()
        Run(Sub()
                Dim d = Eigene("")
                ' Portrait size gives a list top of 176 and a URL column 300 wide.
                Assert.Equal({176, 300}, {d.ListView1.Top, d.ListView1.Columns(2).Width})
                d.ClientSize = New Size(320, 240)
                ' The new ClientSize of 320 x 240 is landscape, so the list moves up to 128 and
                ' the URL column gets width 0.
                Assert.Equal({128, 0}, {d.ListView1.Top, d.ListView1.Columns(2).Width})
            End Sub)
    End Sub

    <Fact>
    Public Sub Eigene_OneEmptyFieldSavesNothing()
        Run(Sub()
                Dim d = Eigene("A|B|C" & vbLf)
                d.TextBox1.Text = "D"
                d.TextBox3.Text = "F"
                ' TextBox2 is left empty, so Button1 neither adds a row nor writes the file.
                d.Button1.PerformClick()
                Assert.Equal(1, d.ListView1.Items.Count)
                Assert.Equal({"A|B|C"}, IO.File.ReadAllLines(Jobs.Liste))
            End Sub)
    End Sub

    <Fact>
    Public Sub Eigene_SelectedRowIsChangedAndNewOrNoSelectionAddsAgain()
        Run(Sub()
                Dim d = Eigene("A|B|C" & vbLf & "D|E|F" & vbLf)
                d.ListView1.Items(1).Selected = True
                ' Selecting a row fills the three fields from it and turns Button1 into the change
                ' button.
                Assert.Equal({"D", "E", "F", "Ändern"}, {d.TextBox1.Text, d.TextBox2.Text, d.TextBox3.Text, d.Button1.Text})
                d.TextBox2.Text = "X"
                d.Button1.PerformClick()
                Assert.Equal({"A|B|C", "D|X|F"}, IO.File.ReadAllLines(Jobs.Liste))
                ' Button3 empties the fields and turns Button1 back into the add button, and
                ' clearing the selection does the same.
                d.Button3.PerformClick()
                Assert.Equal({"", "", "", "Hinzufügen"}, {d.TextBox1.Text, d.TextBox2.Text, d.TextBox3.Text, d.Button1.Text})
                d.ListView1.SelectedItems.Clear()
                Assert.Equal({"", "", "", "Hinzufügen"}, {d.TextBox1.Text, d.TextBox2.Text, d.TextBox3.Text, d.Button1.Text})
            End Sub)
    End Sub

    <Fact>
    Public Sub Eigene_DeleteOnlyOnYes()
        Run(Sub()
                Dim d = Eigene("A|B|C" & vbLf & "D|E|F" & vbLf)
                ' The answers are No and then Yes, and the last one repeats for any further
                ' question.
                Dim fragen = Antworte(DialogResult.No, DialogResult.Yes)
                d.MenuItem2.PerformClick()
                ' With no row selected, MenuItem2 asks nothing and deletes nothing.
                Assert.Empty(fragen)
                d.ListView1.Items(0).Selected = True
                d.MenuItem2.PerformClick()
                ' The first question is answered No, so both rows stay.
                Assert.Equal(2, d.ListView1.Items.Count)
                d.MenuItem2.PerformClick()
                Assert.Equal({"D|E|F"}, IO.File.ReadAllLines(Jobs.Liste))
                ' fragen(1) is the second question, the one answered Yes, and it names the first
                ' field of the selected row.
                Assert.Equal("Wollen Sie diese Webcam löschen: A ?", fragen(1))
            End Sub)
    End Sub

    <Fact>
    Public Sub Gprs_OnlyTheMarkerKeepsTheLineAndCacheTimeIsDWord()
        Run(Sub()
                Dim key = Registry.LocalMachine.CreateSubKey("Comm\ConnMgr\Planner\Settings")
                ' A plain "GPRS" value without the markers is expected to show as RadioButton2.
                key.SetValue("SuspendResume", "GPRS")
                key.Close()
                readSprache()
                Dim g As New GPRS
                g.Show()
                Assert.True(g.RadioButton2.Checked)
                g.RadioButton1.Checked = True
                g.TextBox1.Text = "sechzig"
                g.MenuItem1.PerformClick()
                ' A TextBox1 value that is not a number keeps the dialog open and writes nothing.
                Assert.True(g.Visible)
                g.TextBox1.Text = "60"
                g.MenuItem1.PerformClick()
                key = Registry.LocalMachine.OpenSubKey("Comm\ConnMgr\Planner\Settings")
                Assert.Equal("~GPRS!", key.GetValue("SuspendResume"))
                Assert.Equal(RegistryValueKind.DWord, key.GetValueKind("CacheTime"))
                Assert.Equal(60, key.GetValue("CacheTime"))
            End Sub)
    End Sub

    <Fact>
    Public Sub Internet_UncheckedRestoresDefaultAndCancelWritesNothing()
        Run(Sub()
                Dim key = Registry.CurrentUser.CreateSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
                key.SetValue("Cache", "\Temp")
                key.Close()
                ie = True
                ' Saving with ie True first lets the test show that unchecking the box turns ie
                ' back to False in the saved settings.
                speichern()
                Dim f = Zeige()
                Sobald("internet", Sub(d As internet)
                                       d.CheckBox1.Checked = False
                                       d.MenuItem2.PerformClick()
                                   End Sub)
                f.MenuItem13.PerformClick()
                Dim gespeichert = st
                Sobald("internet", Sub(d As internet)
                                       d.CheckBox1.Checked = True
                                       ' MenuItem1 here leaves the dialog without applying the
                                       ' checked box, so neither the registry nor st may change.
                                       d.MenuItem1.PerformClick()
                                   End Sub)
                f.MenuItem13.PerformClick()
                key = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders")
                Assert.Equal("\Windows\Profiles\guest\Temporary Internet Files", key.GetValue("Cache"))
                Assert.Equal(gespeichert, st)
                Assert.False(ie)
            End Sub)
    End Sub

    <Fact>
    Public Sub Settings_RoundTripAndMissingFile()
        Run(Sub()
                ex = True
                ie = True
                lesen()
                ' A missing settings file resets both flags to False, even when they were True
                ' before lesen.
                Assert.False(ex Or ie)
                ie = True
                speichern()
                Dim gespeichert = st
                ie = False
                lesen()
                Assert.False(ex)
                Assert.True(ie)
                ' Reading the saved file back yields the same text that speichern stored in st.
                Assert.Equal(gespeichert, st)
            End Sub)
    End Sub
End Class
