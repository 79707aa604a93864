' Stand-in for the device's Microsoft.WindowsCE.Forms.InputPanel, the soft input panel (on-screen
' keyboard). There is no such panel here: Enabled only keeps the state that the program set.
Namespace Microsoft.WindowsCE.Forms
    Public Class InputPanel
        Inherits System.ComponentModel.Component

        Public Property Enabled As Boolean
    End Class
End Namespace
