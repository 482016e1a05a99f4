''' <summary>
''' Shows a news feed in WebBrowser1 or a user-edited topic list in ListView1, with a background
''' picture and caption chosen by screen size and language. Load runs in a fixed order: language
''' setup, then the picture, then the caption, then the column sizing, then either the list or the
''' feed, depending on ex. loadliste fills the list from a pipe-separated file. Choosing an entry
''' rewrites its URL and opens it in WebBrowser2 over the list, and Button1 returns to the list. The
''' Power flag keeps selection handling off while the list is rebuilt.
''' </summary>
Public Class Form1
    Public img As Image
    Public img2 As Image

    Public gx1 As Graphics
    Public gx2 As Graphics


    ''' <summary>
    ''' Every key press on the form shows the typed character in a message box.
    ''' </summary>
    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        MsgBox(e.KeyChar)

    End Sub

    ''' <summary>
    ''' initsprache must run first because it sets Sprache, which printx, openurl and loadliste
    ''' branch on. initpic must run before printx, because printx draws onto the bitmap initpic
    ''' loads into PictureBox1.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        app = "Internet Zeitung"
        ver = "2.0"
        exe = "internet zeitung.exe"
        Share = True


        lesen()


        initsprache()

        initpic()
        printx()

        display()

        ' ex picks the start view: the own list with its menu item checked, or the feed page.
        If ex = True Then
            MenuItem15.Checked = True
            loadliste()
        Else
            openurl()

        End If


        ShareReg()
        aldelia(MenuItem6, MenuItem7)

    End Sub
    ''' <summary>
    ''' Column 0 takes whatever width column 1 leaves, minus a 24-pixel margin, or 48 when vga() is
    ''' true. Example: a list 240 wide with column 1 at 80 gives column 0 a width of 136.
    ''' </summary>
    Sub display()
        Dim faktor As Object
        faktor = 1
        If vga() = True Then faktor = 2

        ListView1.Columns(0).Width = (ListView1.Width - ListView1.Columns(1).Width) - (24 * (faktor))
    End Sub
    ''' <summary>
    ''' When Sprache is 0, the designer texts stay and the method returns early. Any other value
    ''' clears the title and sets English captions.
    ''' </summary>
    Sub initsprache()

        readSprache()

        If Sprache = 0 Then Exit Sub
        app = ""


        Me.Text = app

        MenuItem1.Text = "Startpage"
        MenuItem2.Text = "Menu"
        MenuItem3.Text = "Help"
        MenuItem4.Text = "Help"
        MenuItem8.Text = "Settings..."
        MenuItem10.Text = "« Back"
        MenuItem11.Text = "Exit"
        MenuItem14.Text = "Own List..."
        MenuItem15.Text = "Own List"
        ListView1.Columns(0).Text = "Topic"
        ListView1.Columns(1).Text = "Category"
    End Sub
    ''' <summary>
    ''' Icons become 16 or 32 pixels. The background file depends on the exact screen bounds, and
    ''' any size not listed falls back to 800.jpg. A strip of that image, as wide as ListView1 and
    ''' 20 or 40 pixels high, is then copied into img2 from the image coordinates just below the
    ''' list view.
    ''' </summary>
    Sub initpic()

        Dim faktor As Object
        faktor = 1
        If vga() = True Then faktor = 2

        Dim rec As Size

        rec.Height = 16 * faktor
        rec.Width = 16 * faktor
        ImageList1.ImageSize = rec


        Dim breite = ListView1.Width
        Dim hoehe = 20 * faktor

        Dim posy
        Dim posx As Object = ListView1.Left
        posy = ListView1.Top + ListView1.Height


        Dim imageAttributes As New Imaging.ImageAttributes


        Dim schirmbreite = Screen.PrimaryScreen.Bounds.Width
        Dim schirmhoehe = Screen.PrimaryScreen.Bounds.Height

        Dim Datei As String
        Datei = "800.jpg"

        ' Only these exact pairs change the file. For example, 240x320 gives 320.jpg, while
        ' 240x400 keeps 800.jpg.
        If schirmbreite = 240 And schirmhoehe = 240 Then Datei = "240.jpg"
        If schirmbreite = 240 And schirmhoehe = 320 Then Datei = "320.jpg"
        If schirmbreite = 320 And schirmhoehe = 240 Then Datei = "320.jpg"
        If schirmbreite = 320 And schirmhoehe = 320 Then Datei = "320.jpg"


        If schirmbreite = 480 And schirmhoehe = 640 Then Datei = "640.jpg"
        If schirmbreite = 480 And schirmhoehe = 800 Then Datei = "800.jpg"


        If schirmbreite = 640 And schirmhoehe = 480 Then Datei = "640.jpg"
        If schirmbreite = 800 And schirmhoehe = 480 Then Datei = "800.jpg"

        ' The file must exist under Pfad, or the Bitmap constructor throws.
        PictureBox1.Image = New Bitmap(Pfad & Datei)


        img = PictureBox1.Image

        ' img2 is cut before printx draws the caption, so it holds only the plain background.
        img2 = New Bitmap(breite, hoehe)
        gx2 = Graphics.FromImage(img2)

        gx2.DrawImage(img, New Rectangle(0, 0, img2.Width, img2.Height), posx, posy, img2.Width, img2.Height, GraphicsUnit.Pixel, imageAttributes)

    End Sub
    ''' <summary>
    ''' Draws the caption straight into PictureBox1's bitmap, which is the same object img refers
    ''' to. It is placed at (10,10), or (20,20) when vga() is true. German is used for Sprache 0,
    ''' English for 1, and nothing is drawn for other values. The font stays at 16 and is not
    ''' scaled.
    ''' </summary>
    Sub printx()
        Dim bmpGrafik As Graphics = Graphics.FromImage(PictureBox1.Image)

        Dim faktor As Double
        faktor = 1
        If vga() = True Then faktor = 2


        Dim x As Int32 = 10 * faktor
        Dim y As Int32 = 10 * faktor

        Dim fontx As Font = New Font("Tahoma", 16, FontStyle.Regular)

        Dim textpen As SolidBrush
        textpen = New SolidBrush(Color.White)

        If Sprache = 0 Then

            bmpGrafik.DrawString("Zeitung", fontx, textpen, x, y)
        End If
        If Sprache = 1 Then

            bmpGrafik.DrawString("Newspaper", fontx, textpen, x, y)
        End If
        textpen.Dispose()
        fontx.Dispose()
        bmpGrafik.Dispose()

    End Sub

    Sub openurl()
        Dim urllink As String
        If Sprache = 0 Then urllink = rssde
        If Sprache = 1 Then urllink = rssen


        ' The Uri comparison is evaluated first, so navigation happens only when the shown address
        ' differs, and returning to the start page does not reload a feed that is already open.
        If WebBrowser1.Url = New Uri(urllink) = False Then WebBrowser1.Navigate(New Uri(urllink))


    End Sub

    ''' <summary>
    ''' Hides the list, the reader and the back button, then shows the feed browser again.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        Button1.Visible = False

        WebBrowser2.Visible = False
        ListView1.Visible = False
        WebBrowser1.Visible = True

        openurl()
    End Sub

    Private Sub MenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Programminfo()
    End Sub

    Private Sub MenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        mailTorvirel()
    End Sub

    Private Sub MenuItem7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem7.Click
        wwwTorvirel()
    End Sub

    Private Sub PictureBox1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox1.Click

    End Sub

    ''' <summary>
    ''' ex takes the list-mode check state before speichern runs, and Load branches on ex.
    ''' </summary>
    Private Sub MenuItem11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        ex = MenuItem15.Checked
        speichern()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Goes back only in WebBrowser1's history, never in WebBrowser2's.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem10.Click

        WebBrowser1.GoBack()

    End Sub

    Private Sub MenuItem12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        Dim dialog As New GPRS
        dialog.ShowDialog()
    End Sub

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs)

    End Sub

    ''' <summary>
    ''' st is captured before the dialog opens, and the feed is reopened only if the dialog changed
    ''' it.
    ''' </summary>
    Private Sub MenuItem13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        Dim alt As Object
        alt = st
        Dim dialog As New internet
        dialog.ShowDialog()
        If st <> alt Then openurl()

    End Sub

    ''' <summary>
    ''' On each tick, FindWindow looks for a window of class "Dialog" with the title "Favoriten
    ''' hinzufügen". A nonzero handle means it was found, and WM_CLOSE is sent to close it.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

        Dim fenster As Object
        Const WM_CLOSE As Integer = &H10


        fenster = FindWindow("Dialog", "Favoriten hinzufügen")

        If fenster <> 0 Then SendMessage(fenster, WM_CLOSE, 0, 0)



    End Sub

    ''' <summary>
    ''' After the list editor closes, the list is reloaded from its file and list mode is marked as
    ''' on.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim dialog As New Eigene
        dialog.ShowDialog()


        loadliste()

        MenuItem15.Checked = True

    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing line is skipped, so an unreadable file can leave the
    ''' list partly filled. Power stays False while items are cleared and added, so
    ''' SelectedIndexChanged ignores those changes. The list takes the browser's bounds, and the
    ''' file is chosen by Sprache.
    ''' </summary>
    Sub loadliste()
        On Error Resume Next
        Power = False

        Dim teile() As String
        ListView1.Items.Clear()

        ListView1.View = View.Details

        ListView1.Left = WebBrowser1.Left
        ListView1.Top = WebBrowser1.Top
        ListView1.Width = WebBrowser1.Width
        ListView1.Height = WebBrowser1.Height

        WebBrowser1.Visible = False
        ListView1.Visible = True

        Refresh()


        Dim datei As String


        If Sprache = 0 Then datei = eigeneDE
        If Sprache = 1 Then datei = eigeneEN



        If IO.File.Exists(datei) = True Then

            Dim stringLine As String
            Dim lreader As New IO.StreamReader(datei)
            Do
                stringLine = lreader.ReadLine()


                ' Each line is "topic|category|url". Empty lines are skipped, a shorter line gets
                ' empty fields, and the third field is the URL that SelectedIndexChanged opens. The
                ' loop ends when ReadLine returns Nothing at end of file.
                If stringLine <> Nothing Then

                    teile = Split(stringLine, "|")
                    ' Resizing to three elements also drops extra fields. For example, "a|b|c|d"
                    ' keeps only a, b and c.
                    ReDim Preserve teile(2)


                    Dim newItem As ListViewItem
                    newItem = New ListViewItem()
                    ListView1.Items.Add(newItem)

                    newItem.Text = teile(0)

                    newItem.SubItems.Add(teile(1))
                    newItem.SubItems.Add(teile(2))

                    newItem.ImageIndex = 0


                End If
            Loop Until stringLine Is Nothing
            lreader.Close()
        End If
        ' Selection handling is switched back on only after the whole file has been read.
        Power = True
    End Sub

    ''' <summary>
    ''' Opens the third column of the first selected item in WebBrowser2. The early exits cover a
    ''' list that is still loading and the event fired when the selection is cleared.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        On Error Resume Next

        If Power = False Then Exit Sub
        If ListView1.SelectedIndices.Count = 0 Then Exit Sub

        Dim urllink As String
        Dim urladresse As Object


        Dim auswahl As Integer = ListView1.SelectedIndices(0)

        urladresse = ListView1.Items(auswahl).SubItems(2).Text



        If Sprache = 0 Then urllink = torvirelRSS
        If Sprache = 1 Then urllink = torvirelRSSEN


        ' The order matters. Commas become "*" before "&" becomes ",", so original commas and
        ' ampersands stay distinct. Example: "a.com/x?id=1&b=2" becomes "a.com/x$id~1,b~2", which
        ' is then appended unencoded to the language's base address.
        urladresse = Replace(urladresse, "?", "$")
        urladresse = Replace(urladresse, ",", "*")
        urladresse = Replace(urladresse, "+", " ")
        urladresse = Replace(urladresse, "&", ",")
        urladresse = Replace(urladresse, "=", "~")


        WebBrowser2.Navigate(New Uri(urllink & urladresse))


        ' The reader is laid exactly over the list view it replaces.
        WebBrowser2.Left = ListView1.Left
        WebBrowser2.Top = ListView1.Top
        WebBrowser2.Width = ListView1.Width
        WebBrowser2.Height = ListView1.Height

        ListView1.Visible = False
        WebBrowser2.Visible = True
        Button1.Visible = True

        Refresh()

    End Sub

    Private Sub WebBrowser1_DocumentCompleted_1(ByVal sender As Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted

    End Sub

    ''' <summary>
    ''' Returns to the list without reloading it, and WebBrowser2 keeps its page.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        WebBrowser2.Visible = False

        Button1.Visible = False

        ListView1.Visible = True

    End Sub

    ''' <summary>
    ''' The check state is toggled here in code. Checked reloads the list from its file, and
    ''' unchecked hides the list and reader and returns to the feed.
    ''' </summary>
    Private Sub MenuItem15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        MenuItem15.Checked = Not MenuItem15.Checked
        If MenuItem15.Checked = True Then
            loadliste()
        Else


            ListView1.Visible = False
            WebBrowser2.Visible = False
            Button1.Visible = False

            WebBrowser1.Visible = True

            Me.Refresh()
            openurl()

        End If

    End Sub
End Class
