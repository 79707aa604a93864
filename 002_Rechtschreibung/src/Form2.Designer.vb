Partial Class Form2
    Inherits System.Windows.Forms.Form

#Region " Vom Windows Form Designer generierter Code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten mit dem Windows Form-Designer ist ebenfalls möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(68, 20)
        Me.Label1.Size = New System.Drawing.Size(120, 16)
        Me.Label1.Text = "Wörter vorschlagen"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(8, 16)
        Me.ComboBox1.Size = New System.Drawing.Size(56, 21)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 72)
        Me.Label2.Size = New System.Drawing.Size(224, 32)
        Me.Label2.Text = "Nach Änderung ist ein Softreset erforderlich."
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(160, 112)
        Me.Button1.Size = New System.Drawing.Size(72, 24)
        Me.Button1.Text = "OK"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(84, 112)
        Me.Button2.Size = New System.Drawing.Size(72, 24)
        Me.Button2.Text = "Abbrechen"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(8, 112)
        Me.Button3.Size = New System.Drawing.Size(72, 24)
        Me.Button3.Text = "Tastatur..."
        '
        'Form2
        '
        Me.ClientSize = New System.Drawing.Size(386, 270)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Text = "Tastatur"

    End Sub

#End Region

End Class
