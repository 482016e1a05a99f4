' Shows and edits two values under HKLM Comm\ConnMgr\Planner\Settings: SuspendResume, shown as
' RadioButton1 when it is exactly ~GPRS! and as RadioButton2 otherwise, and CacheTime, shown in
' the text box. GPRSGET fills the controls on load, and gprsSET writes them back in the same form.
' MenuItem1 saves and closes, while MenuItem2 saves and then offers a soft reset.
Imports Microsoft.Win32
Imports Microsoft.WindowsCE.Forms
Public Class GPRS

    ''' <summary>
    ''' Coredll export declared with string buffers and by-value sizes; SoftReset passes empty
    ''' buffers and zero sizes.
    ''' </summary>
    Declare Function KernelIoControl Lib "Coredll" _
    (ByVal dwIoControlCode As Int32, _
     ByVal lpInBuf As String, _
     ByVal nInBufSize As Int32, _
     ByVal lpOutBuf As String, _
     ByVal lnOutBufferSize As Int32, _
     ByVal lpBytesReturned As Int32) As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub GPRS_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        initSprache()
        GPRSGET()
    End Sub
    Public Sub initSprache()
        readSprache()
        ' Sprache 0 keeps the designer texts; any other value switches to the English texts below.
        If Sprache = 0 Then Exit Sub
        RadioButton1.Text = "GPRS don't disconnect"
        RadioButton2.Text = "GPRS disconnect automatically"
        Label1.Text = "Time in sec.:"
        Label2.Text = "You have to perform a softreset to change the values."
        MenuItem1.Text = "Apply"
    End Sub
    Public Sub GPRSGET()
        ' If the key or a value is missing, each failing call is skipped, ergebnis stays Nothing
        ' and RadioButton2 ends up checked.
        On Error Resume Next
        Dim ergebnis As Object
        Dim key As RegistryKey
        key = Registry.LocalMachine.OpenSubKey("Comm\ConnMgr\Planner\Settings")
        ergebnis = key.GetValue("SuspendResume")

        TextBox1.Text = key.GetValue("CacheTime")
        key.Close()
        If ergebnis = "~GPRS!" Then
            RadioButton1.Checked = True
        Else
            RadioButton2.Checked = True
        End If
    End Sub

    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        InputPanel2.Enabled = True
    End Sub

    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        If Not IsNumeric(TextBox1.Text) Then Exit Sub
        gprsSET()
        InputPanel2.Enabled = False
        Me.Close()
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        ' Non-numeric text leaves the form open and saves nothing, as with MenuItem1.
        If Not IsNumeric(TextBox1.Text) Then Exit Sub
        gprsSET()
        Me.SoftReset()
    End Sub
    Public Sub gprsSET()
        On Error Resume Next
        Dim ergebnis As String
        Dim key As RegistryKey
        key = Registry.LocalMachine.OpenSubKey("Comm\ConnMgr\Planner\Settings", True)

        If Me.RadioButton1.Checked Then
            ergebnis = "~GPRS!"
        Else
            ergebnis = ""
        End If
        key.SetValue("SuspendResume", ergebnis)

        ' Stored as a DWord; the menu items only get here with a number in the text box.
        key.SetValue("CacheTime", CInt(Me.TextBox1.Text), RegistryValueKind.DWord)
        ' A number too large for Integer, such as 99999999999, makes CInt fail, so that write is
        ' skipped and CacheTime keeps its old value; Close still runs.
        key.Close()
    End Sub
    Sub SoftReset()
        Dim melden As Object
        If Sprache = 0 Then melden = "Wollen Sie jetzt ein Softreset durchführen?"
        If Sprache = 1 Then melden = "Would you like to perform a softreset now?"
        Dim antwort As Object = MsgBox(melden, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Softreset...")
        ' Only No returns; Yes goes on to the control call, and its result is ignored.
        If antwort = MsgBoxResult.No Then Exit Sub
        KernelIoControl(&H101003C, "", 0, "", 0, 0)
    End Sub

End Class
