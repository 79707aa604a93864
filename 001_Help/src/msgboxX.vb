''' <summary>
''' A help window that fits its controls to the window size on load, colours them, sets English
''' captions unless the user language is German, then loads the help text from a Unicode file beside
''' the executable. It shares the language flag and the path with the module through Sprache and
''' Pfad.
''' </summary>
Public Class msgboxX
    Inherits System.Windows.Forms.Form

    Public Shared Sub Main()
        Application.Run(New msgboxX())
    End Sub

    Public Sub New()
        MyBase.New()

        'Required by the Windows Form Designer
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub msgboxX_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The picture sits in the bottom-right corner and the text box fills the space above it
        ' with equal side margins, so a 240-wide form with TextBox1.Left 5 gives a text box 230
        ' wide.
        PictureBox1.Left = Me.Width - PictureBox1.Width
        PictureBox1.Top = Me.Height - PictureBox1.Height
        TextBox1.Width = Me.Width - 2 * TextBox1.Left
        TextBox1.Height = Me.Height - TextBox1.Top - PictureBox1.Height
        Button1.Left = TextBox1.Left + TextBox1.Width - Button1.Width

        Panel1.Width = TextBox1.Width
        Me.BackColor = Color.FromArgb(200, 255, 198)
        PictureBox1.Image = PictureBox3.Image
        TextBox1.BackColor = Color.FromArgb(200, 255, 198)
        Label1.BackColor = Color.FromArgb(200, 255, 198)
        ' This has to run before lesen, because lesen picks hilfe.txt or help.txt by the Sprache
        ' value that readSprache sets.
        initsprache()
        lesen()
    End Sub

    Sub lesen()
        ' If the file is missing or unreadable, the errors are skipped and the text box keeps its
        ' designer text.
        On Error Resume Next
        Pfad = apath()
        Dim s1 As System.IO.StreamReader
        Dim Dat As String
        If Sprache = 0 Then Dat = Pfad & "hilfe.txt"
        If Sprache = 1 Then Dat = Pfad & "help.txt"

        s1 = New System.IO.StreamReader(Dat, System.Text.Encoding.Unicode)
        TextBox1.Text = s1.ReadToEnd
        s1.Close()
    End Sub

    Sub initsprache()
        readSprache()
        If Sprache = 0 Then
        Else
            Me.Text = "Help"
            Label1.Text = "Help"
        End If
    End Sub

    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
