' Dialog that edits the SuggWords value under ControlPanel\Sip in the current user's registry. On
' load it fills ComboBox1 with 1 to 12 and shows the stored value, then switches the captions to
' English unless cerun402.Sprache is 0. Button1 writes the box text back as a DWord and closes the
' dialog, and Button3 calls ControlPanel(8, 1).
Partial Class Form2

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim i, h As Object
        Dim AppKey As InTheHand.Win32.RegistryKey
        For h = 1 To 12
            ComboBox1.Items.Add(h)
        Next
        AppKey = InTheHand.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\Sip")
        ' If the key or the value is missing, On Error Resume Next skips each failing call, so i
        ' stays Nothing and the box shows no number.
        i = AppKey.GetValue("SuggWords")
        AppKey.Close()
        ComboBox1.Text = i
        initsprache()
    End Sub

    Sub initsprache()
        ' When Sprache is 0 the designer captions stay. Any other value replaces them with these
        ' English texts, and Button1 keeps its caption either way.
        If cerun402.Sprache = 0 Then Exit Sub
        Me.Text = "Keyboard..."
        Label1.Text = "Words to suggest"
        Label2.Text = "After change please perform a softreset."
        Button2.Text = "Cancel"
        Button3.Text = "Keyboard..."
    End Sub
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Errors are skipped, so text that is no number, such as an empty box, stores nothing and
        ' the dialog still closes.
        On Error Resume Next
        Dim AppKey As InTheHand.Win32.RegistryKey
        AppKey = InTheHand.Win32.Registry.CurrentUser.OpenSubKey("ControlPanel\Sip", True)
        AppKey.SetValue("SuggWords", ComboBox1.Text, InTheHand.Win32.RegistryValueKind.DWord)
        AppKey.Close()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        ControlPanel(8, 1)
    End Sub
End Class
