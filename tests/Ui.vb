Imports System.Collections.Concurrent
Imports System.Reflection

' Runs every test on one thread of its own, as the program runs on one UI thread, in German unless
' a test switches, without settings or list files. tests/run.sh gives them their own working
' folder, HOME and registry.
Module Ui
    Private ReadOnly Arbeit As New BlockingCollection(Of Action)
    Private ReadOnly Uhren As New List(Of Timer)
    ' The dialogs that Sobald acted on: a closed modal dialog is not disposed by the program, and
    ' Mono's finalizer for a form fails on its owner, which ends the whole run.
    Private ReadOnly Dialoge As New List(Of Form)
    Private Fehler As Exception

    Sub New()
        Dim faden As New Threading.Thread(Sub()
                                              For Each a In Arbeit.GetConsumingEnumerable()
                                                  a()
                                              Next
                                          End Sub)
        faden.IsBackground = True
        faden.SetApartmentState(Threading.ApartmentState.STA)
        faden.Start()
    End Sub

    Sub Run(ByVal test As Action)
        Using fertig As New Threading.ManualResetEventSlim
            Arbeit.Add(Sub()
                           Fehler = Nothing
                           IO.File.Delete(Jobs.Settings)
                           IO.File.Delete(Jobs.Liste)
                           IO.File.Delete("My Documents\Internet Newspaper.txt")
                           Threading.Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo("de-DE")
                           Try
                               test()
                           Catch e As Exception
                               If Fehler Is Nothing Then Fehler = e
                           End Try
                           For Each u In Uhren
                               u.Dispose()
                           Next
                           Uhren.Clear()
                           For Each f In Application.OpenForms.Cast(Of Form)().Concat(Dialoge).ToArray()
                               If f Is mb Then f.Hide() Else f.Dispose()
                           Next
                           Dialoge.Clear()
                           fertig.Set()
                       End Sub)
            fertig.Wait()
        End Using
        If Fehler IsNot Nothing Then Throw New Exception(Fehler.Message, Fehler)
    End Sub

    ' Form1 as the start shows it.
    Function Zeige() As Form1
        Dim f As New Form1
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ' Once a form of this type is open (a modal dialog, or the box of a MsgBox), tun acts on it as
    ' a user would. A failure there is kept for Run and closes the form, so no dialog waits.
    Sub Sobald(ByVal typ As String, ByVal tun As Action(Of Form), Optional ByVal immer As Boolean = False)
        Dim uhr As New Timer With {.Interval = 50}
        AddHandler uhr.Tick, Sub()
                                 Dim f = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(x) x.GetType().Name = typ AndAlso x.Visible)
                                 If f Is Nothing Then Exit Sub
                                 If Not immer Then uhr.Stop()
                                 Dialoge.Add(f)
                                 Try
                                     tun(f)
                                 Catch e As Exception
                                     Fehler = e
                                     f.Close()
                                 End Try
                             End Sub
        Uhren.Add(uhr)
        uhr.Start()
    End Sub

    ' Answers the MsgBoxes that show with these answers in turn (the last one repeats) and returns
    ' the texts that they showed.
    Function Antworte(ByVal ParamArray antworten() As DialogResult) As List(Of String)
        Dim texte As New List(Of String)
        Sobald("MessageBoxForm", Sub(box)
                                     box.DialogResult = antworten(Math.Min(texte.Count, antworten.Length - 1))
                                     texte.Add(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
                                 End Sub, True)
        Return texte
    End Function
End Module
