' Stand-in for the device's soft keyboard, Microsoft.WindowsCE.Forms.InputPanel of the Compact
' Framework. This machine has no input panel: Enabled only keeps the value that was set.
Namespace Global.Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Public Property Enabled As Boolean
    End Class
End Namespace
