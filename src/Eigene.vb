' Keeps a user-edited list of topic, category and URL rows in a text file with one "|"-separated
' row per line, and shows it in ListView1 with three text boxes for editing. On load, the form
' picks the file by Sprache, creates a starter row if the file is missing, reads it, and writes it
' back. Selecting a row puts the form in change mode through changex, and Button3 switches it back
' to add mode. Each add, change or delete rewrites the whole file through speichern. The code
' shares Power, Sprache, vga and the file paths with the rest of the program.
Imports System.Environment
Imports System.IO
Imports Microsoft.WindowsCE.Forms
Imports Internet_Zeitung.msgbox_bas

Public Class Eigene

    ''' <summary>
    ''' True when Button1 should overwrite the selected row; False when it should append a new row.
    ''' </summary>
    Dim changex As Boolean
    ''' <summary>
    ''' File path set by initdatei; loadliste and speichern both read it, so initdatei must run
    ''' before either of them.
    ''' </summary>
    Dim dateix As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Hides the form instead of closing it, so the form instance and its list stay in place.
        Me.Hide()
    End Sub


    Private Sub Eigene_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Power stays False while rows are cleared and added, so ListView1_SelectedIndexChanged
        ' ignores those changes.
        Power = False

        initsprache()
        initdatei()
        loadliste()

        Power = True
        ' Writes the loaded rows back in normalized form: a file line "A|B" comes back as "A|B|"
        ' because loadliste pads missing fields.
        speichern()
    End Sub

    Sub initdatei()
        Dim thema, kategorie As String
        Dim img16 As System.Drawing.Size
        ' On VGA screens, fx doubles the icon size, so 16x16 becomes 32x32.
        Dim fx = 1
        If vga = True Then
            fx = 2
        End If

        img16.Height = 16 * fx
        img16.Width = 16 * fx
        ImageList1.ImageSize = img16

        ' Only Sprache 0 or 1 selects a file path.
        If Sprache = 0 Then dateix = eigeneDE
        If Sprache = 1 Then dateix = eigeneEN

        ' A missing file gets one localized placeholder row, which is saved at once so loadliste
        ' finds a file and re-reads that row.
        If File.Exists(dateix) = False Then
            If Sprache = 0 Then
                thema = "Thema"
                kategorie = "Kategorie"
            End If
            If Sprache = 1 Then
                thema = "Topic"
                kategorie = "Category"
            End If

            Dim zeile1 = New ListViewItem
            ListView1.Items.Add(zeile1)
            zeile1.Text = thema
            zeile1.SubItems.Add(kategorie)
            zeile1.SubItems.Add("URL")
            zeile1.ImageIndex = 0
            speichern()
        End If
    End Sub

    Sub initdisplay()
        ' Height divided by Width picks the layout: a 320x240 portrait form gives 1.33 and puts
        ' the buttons above the list; a 240x320 landscape form gives 0.75, moves the buttons to
        ' the right and hides the URL column with width 0.
        Dim xy = Me.Height / Me.Width

        If xy >= 1 Then
            Button3.Left = 8
            Button3.Top = 144
            Button1.Left = 160
            Button1.Top = 144
            ListView1.Left = 8
            ListView1.Top = 176
            ListView1.Width = 224
            ListView1.Height = 88
            TextBox3.Height = 64
            ListView1.Columns(2).Width = 300
        Else
            Button3.Left = 240
            Button3.Top = 8
            Button1.Left = 240
            Button1.Top = 40
            ListView1.Left = 8
            ListView1.Top = 128
            ListView1.Width = 304
            ListView1.Height = 56
            TextBox3.Height = 48
            ListView1.Columns(2).Width = 0
        End If
    End Sub

    Sub initsprache()
        ' With Sprache 0 the designer's texts stay as they are; any other value switches the form
        ' to English texts.
        If Sprache = 0 Then Exit Sub
        Me.Text = "Own Newslist..."
        Label1.Text = "Topic:"
        Label2.Text = "Category:"
        Button3.Text = "New"
        Button1.Text = "Add Cam"
        ListView1.Columns(0).Text = "Topic"
        ListView1.Columns(1).Text = "Category"
        MenuItem1.Text = "Menu"
        MenuItem2.Text = "Delete Row"
        MenuItem4.Text = "Help..."
        MenuItem5.Text = "Close"
    End Sub

    Sub loadliste()
        Dim zeilen(), linezeile As String
        Dim analyse As StreamReader
        ' Clears the list first, so reloading never duplicates rows.
        ListView1.Items.Clear()
        Try
            If IO.File.Exists(dateix) = True Then
                analyse = New IO.StreamReader(dateix)
                Do
                    linezeile = analyse.ReadLine
                    ' In VB, comparing a string to Nothing with = treats Nothing as an empty
                    ' string, so blank lines are skipped as well as the end of file.
                    If Not linezeile = Nothing Then
                        ' Each line holds three "|"-separated fields; fields after the third are
                        ' ignored, and a shorter line gets empty fields.
                        zeilen = Split(linezeile, "|")
                        ReDim Preserve zeilen(2)
                        Dim zeile1 = New ListViewItem
                        ListView1.Items.Add(zeile1)
                        zeile1.Text = zeilen(0)
                        zeile1.SubItems.Add(zeilen(1))
                        zeile1.SubItems.Add(zeilen(2))
                        zeile1.ImageIndex = 0
                    End If
                Loop Until linezeile Is Nothing
                analyse.Close()
            End If
        Catch ex As Exception
            ' On a read error, loading stops but rows already added stay in the list.
            If analyse IsNot Nothing Then analyse.Close()
        End Try
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        On Error Resume Next
        ' Ignores selection changes made by code while Power is False.
        If Power = False Then Exit Sub
        ' With no row selected, Button1 adds again, as after Neu.
        If ListView1.SelectedIndices.Count = 0 Then
            Button3_Click(sender, e)
            Exit Sub
        End If
        ' From here on, Button1 replaces the selected row instead of adding one.
        changex = True
        If Sprache = 0 Then Button1.Text = "Ändern"
        If Sprache = 1 Then Button1.Text = "Change"

        ' Only the first selected row is copied into the text boxes.
        Dim sx = ListView1.SelectedIndices(0)
        If sx < 0 Then Exit Sub
        'Zeile auf das Formular angezeigen
        TextBox1.Text = ListView1.Items(sx).Text
        TextBox2.Text = ListView1.Items(sx).SubItems(1).Text
        TextBox3.Text = ListView1.Items(sx).SubItems(2).Text
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' Clears the fields and puts Button1 back into add mode.
        changex = False
        If Sprache = 0 Then Button1.Text = "Hinzufügen"
        If Sprache = 1 Then Button1.Text = "Add RSS"
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox3.Text = ""
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        ' Hides the soft keyboard before the list changes.
        InputPanel1.Enabled = False

        ' All three fields must be filled; if one is empty, nothing is saved and no message is
        ' shown.
        If TextBox1.Text = "" Or TextBox2.Text = "" Or TextBox3.Text = "" Then Exit Sub

        If changex = True Then
            'Zeile ändern
            If ListView1.SelectedIndices.Count = 0 Then Exit Sub
            Dim sx = ListView1.SelectedIndices(0)
            If sx < 0 Then Exit Sub
            ' Edits the selected row in place, so its position in the file stays the same.
            ListView1.Items(sx).Text = TextBox1.Text
            ListView1.Items(sx).SubItems(1).Text = TextBox2.Text
            ListView1.Items(sx).SubItems(2).Text = TextBox3.Text
        Else
            'Neue Zeile hinzufügen - immer am Ende!
            Dim zeile1 = New ListViewItem
            ListView1.Items.Add(zeile1)
            zeile1.Text = TextBox1.Text
            zeile1.SubItems.Add(TextBox2.Text)
            zeile1.SubItems.Add(TextBox3.Text)
            zeile1.ImageIndex = 0
        End If
        ' Rewrites the whole file after each add or change.
        speichern()
    End Sub

    Sub speichern()
        On Error Resume Next
        Dim zeilenx As Object
        Dim file As StreamWriter
        ' CreateText replaces the file's contents, so the file always matches the list exactly.
        file = IO.File.CreateText(dateix)

        ' Writes each row as Text|SubItem1|SubItem2, the format loadliste reads back.
        For zeilenx = 0 To ListView1.Items.Count - 1
            file.WriteLine(ListView1.Items(zeilenx).Text & "|" & ListView1.Items(zeilenx).SubItems(1).Text & "|" & ListView1.Items(zeilenx).SubItems(2).Text)
        Next
        ' An empty list still leaves one German header row, whatever Sprache is, so the next load
        ' shows that row.
        If ListView1.Items.Count = 0 Then
            'falls es einen Fehler gibt, die Headerzeilen neu reinschreiben
            file.WriteLine("Thema|Kategorie|URL")
        End If
        file.Flush()
        file.Close()
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        ' Shows the soft keyboard while a text field has focus; Button1_Click and MenuItem2_Click
        ' hide it again.
        InputPanel1.Enabled = True
    End Sub

    Private Sub TextBox2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox2.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub TextBox3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        On Error Resume Next
        InputPanel1.Enabled = False

        ' Needs a selected row; only the first selected row is deleted, after the user confirms.
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub
        Dim sx = ListView1.SelectedIndices(0)
        If sx < 0 Then Exit Sub
        Dim antwort As Object
        If Sprache = 0 Then antwort = MsgBox("Wollen Sie diese Webcam löschen: " & ListView1.Items(sx).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Löschen...")
        If Sprache = 1 Then antwort = MsgBox("Would you like delete this webcam: " & ListView1.Items(sx).Text & " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Delete...")
        ' Only No keeps the row.
        If antwort = MsgBoxResult.No Then Exit Sub
        ' Removes the row and saves at once, so the deletion is permanent even if the form is then
        ' closed.
        ListView1.Items.RemoveAt(sx)
        speichern()
    End Sub


    Private Sub MenuItem4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        ' Explains the file format so the list can also be edited outside the program; the text is
        ' shown through MsgBoxB.
        Dim s
        If Sprache = 0 Then
            s = "Sie können diese Liste auch am Desktop PC bearbeiten. "
            s += "Die Datei heißt 'My Documents\Internet Podcasts.txt'. "
            s += "Fügen Sie Zeilen in folgendem Format hinzu: "
            s += "Thema|Kategorie|URL" & vbCrLf & vbCrLf
            s += "Weltweite Podcast Links finden Sie im Internet, wenn Sie z.B. auf www.rss-verzeichnis.de oder auf den Internetseiten der jeweiligen Anbieter. "
            s += "Wenn Sie einen RSS-Link gefunden haben, fügen Sie diesen link in die o.g. Datei ein. Der Link hat z.B. die Endung RSS, XML oder RDF. "
            s += "Aber auch normal HTML Seiten (sollte für Pocket PC sein) funktionieren. " & vbCrLf & vbCrLf
            s += "Nicht alle RSS bzw. XML Links funktionieren. Wenn ein '?' in dem Link enthalten ist, ersetzen Sie es durch ein '&'. "
            MsgBoxB(s, MsgBoxStyle.Information, "Hilfe...")
        Else
            s = "You can also edit this list on your Desktop PC. "
            s += "The name of the file is 'My Documents\Internet Podcasts.txt'. "
            s += "Add rows in follow format: "
            s += "Topic|Category|URL" & vbCrLf & vbCrLf
            s += "Wordwide Podcast Links you find in the Internet, if e.g. enter 'RSS itunes Podcast' in Google. "
            s += "If you found a RSS-Link, please paste this link in the file 'My Documents\Internet Podcast.txt'. "
            s += "The file extension is RSS, XML or RDS. Also work normaly HTML-files."
            MsgBoxB(s, MsgBoxStyle.Information, "Help...")
        End If
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        ' Closes the form, unlike Button2_Click, which only hides it.
        Me.Close()
    End Sub

    Private Sub Eigene_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Runs the layout again on every resize, so rotating the screen switches between the
        ' portrait and landscape arrangements.
        initdisplay()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub
End Class
