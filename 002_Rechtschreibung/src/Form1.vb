''' <summary>
''' Edits the device's word-completion dictionary \windows\dyncompdict.dat as a list of words in
''' ListView1. On load, lesen parses the file into the list. The buttons and menu items add, change,
''' delete and import words, and speichern rebuilds the file from the list, sorted and in lower
''' case. ToolBarButton1.Enabled is the shared unsaved-changes state: edits set it, a save without
''' errors clears it, and closing or a soft reset asks to save while it is set. Power is shared with
''' the selection handler, which copies a selected word into TextBox1 only while Power is True, and
''' Sprache, read at load, picks German (0) or English texts.
''' </summary>
Public Class Form1

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The window settings are set first, and display lays the controls out before the form is
    ''' shown. Show and Refresh run before lesen so the form is already drawn and the progress bar
    ''' can be seen filling while the dictionary loads.
    ''' </summary>
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        app = "ABC Editor.Net"
        exe = "Rechtschreibung.exe"
        ver = "2.1"
        Pfad = apath()
        initsprache()
        display()
        Show()
        Refresh()
        lesen()
        TextBox1.Text = ""
        ToolBar1.ImageList = ImageList1
        ToolBarButton1.ImageIndex = 1
        tb1 = ToolBarButton1
    End Sub
    ''' <summary>
    ''' Lays the controls out from the form's current size and runs again on every resize. Button1
    ''' and Button2 share one right-hand column, both placed by Button1.Width. The text box takes
    ''' what is left of its row, with Button4 2 pixels after it. For example, with Width 240, a text
    ''' box Left of 4, Button1.Width 60 and Button4.Width 20, the text box gets 240-8-60-4-20-4 =
    ''' 144 pixels.
    ''' </summary>
    Sub display()
        ProgressBar1.Width = Width - ProgressBar1.Left * 2
        Button1.Left = Width - Button1.Width - 4
        Button2.Left = Width - Button1.Width - 4
        TextBox1.Width = Width - TextBox1.Left * 2 - Button1.Width - 4 - Button4.Width - 4
        Button4.Left = TextBox1.Left + TextBox1.Width + 2
        Button4.Height = TextBox1.Height
        Button4.Top = TextBox1.Top
        ListView1.Width = Width - ListView1.Left * 2
        ListView1.Height = Height - ListView1.Top - 4
        ' The single column is kept 24 pixels narrower than the list itself.
        ListView1.Columns(0).Width = ListView1.Width - 24
    End Sub

    ''' <summary>
    ''' readSprache sets Sprache. For 0 the designer's texts stay as they are, and for any other
    ''' value the labels, buttons and menu items get English texts.
    ''' </summary>
    Sub initsprache()
        readSprache()
        If Sprache = 0 Then

        Else
            'Menüpunkte wurden in den Designer geschrieben...
            Label1.Text = "Word Completion"

            ListView1.Columns(0).Text = "Words"
            Button1.Text = "Add"
            Button2.Text = "Change"
            MenuItem1.Text = "File"
            MenuItem4.Text = "Delete"
            MenuItem6.Text = "Import"
            MenuItem12.Text = "Create Backup"
            MenuItem13.Text = "Keyboard settings"
            MenuItem2.Text = "Exit"
            MenuItem9.Text = "Help"
            MenuItem10.Text = "Hints"
            MenuItem14.Text = "Delete all"
            MenuItem17.Text = "Exit Windows"

        End If
    End Sub
    ''' <summary>
    ''' Fills ListView1 from the dictionary file, where each word is stored as Chr(3), its
    ''' characters, then Chr(0). Errors are ignored, so a missing file leaves the list empty: inhalt
    ''' stays empty and the loop never runs.
    ''' </summary>
    Sub lesen()
        On Error Resume Next
        mouse(11)
        Dim Pfad2 As Object
        Pfad2 = "\windows\dyncompdict.dat"
        Dim FN As System.IO.StreamReader = New System.IO.StreamReader(CStr(Pfad2), System.Text.Encoding.Default)
        Dim inhalt As String
        inhalt = FN.ReadToEnd
        FN.Close()
        ' From here on, selection changes in the list copy words into TextBox1.
        Power = True
        Dim Prozent As Object
        Dim maxProzent As Object
        Dim posEnde As Object
        Dim posAnfang As Object
        Dim i As Object
        Dim Wort As String
        Dim item As System.Windows.Forms.ListViewItem
        ListView1.Items.Clear()
        ' The list is hidden while items are added and shown again once the loop ends.
        ListView1.Visible = False
        posAnfang = 0


        ' Each pass finds the next Chr(3) from i and the Chr(0) after it, takes the text between
        ' them, and moves i onto the Chr(0) so that Next resumes just after it. For Chr(3) ab
        ' Chr(0) Chr(3) cd Chr(0) (length 8), the first pass reads ab, sets i to 4 and shows 50
        ' percent. The second starts at 5, reads cd, sets i to 8 and shows 100, and then no Chr(3)
        ' is left, so the loop ends.
        For i = 1 To Len(inhalt) - 1
            nn = nn + 1
            posAnfang = InStr(i, inhalt, Chr(3))
            posEnde = InStr(posAnfang + 1, inhalt, Chr(0)) 'Finden des Wortendes
            If posEnde > 0 Then
                Wort = Mid(inhalt, posAnfang + 1, posEnde - posAnfang - 1)
                i = posEnde
            End If


            item = New System.Windows.Forms.ListViewItem()
            ListView1.Items.Add(item)

            item.ImageIndex = 0
            item.Text = Wort


            ' Progress is the position reached in the file as a percentage of its length.
            Prozent = CInt(i * 100 / Len(inhalt))
            ProgressBar1.Value = Prozent

            ' The loop ends after the last word, when no further Chr(3) follows.
            If InStr(i, inhalt, Chr(3)) = 0 Then Exit For
            ' maxProzent keeps the highest progress so far, and a lower value ends the loop.
            If maxProzent < Prozent Then maxProzent = Prozent
            If Prozent < maxProzent Then Exit For

        Next i

        ListView1.Visible = True
        mouse(0)

    End Sub
    ''' <summary>
    ''' Copies the selected word into TextBox1, where Button2 can change it. While Power is False,
    ''' as during speichern, nothing is copied.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        On Error Resume Next
        If Power = False Then Exit Sub
        Dim i As Object
        i = ListView1.SelectedIndices.Item(0)
        TextBox1.Text = ListView1.Items.Item(i).Text
    End Sub
    ''' <summary>
    ''' Appends the typed text as a new word at the end of the list. Empty text is ignored and
    ''' duplicates are not checked. The new word marks the list unsaved, and the input panel is
    ''' closed.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim item As System.Windows.Forms.ListViewItem
        item = New System.Windows.Forms.ListViewItem()
        If TextBox1.Text = "" Then Exit Sub
        ToolBarButton1.Enabled = True
        ListView1.Items.Add(item)
        item.ImageIndex = 0
        item.Text = TextBox1.Text
        TextBox1.Text = ""
        InputPanel1.Enabled = False
    End Sub
    Private Sub MenuItem2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        Close()
    End Sub
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        speichern()
    End Sub
    ''' <summary>
    ''' Rebuilds the dictionary file from the list in two halves of the progress bar. First each
    ''' word becomes a hex string, then the sorted strings are turned back into characters and
    ''' written. Errors are skipped so the save runs to the end. Err is cleared first so that the
    ''' final check sees only errors from this save.
    ''' </summary>
    Sub speichern()
        On Error Resume Next
        Refresh()
        Power = False
        Err.Clear()
        Dim Pfad2 As Object
        Pfad2 = "\windows\dyncompdict.dat"
        mouse(11)
        ' worte has one slot more than there are words: entries go to 1..Count and slot 0 stays
        ' Nothing. Array.Sort puts Nothing first, so the sorted words are again at 1..Count.
        Dim worte(ListView1.Items.Count) As String
        Dim i, eintrag As Object
        Dim Prozent As Object
        Dim Wort As Object
        Dim D As Object
        Dim D2 As Object
        For i = 0 To ListView1.Items.Count - 1
            'i: Wortzähler
            Wort = ListView1.Items.Item(i).Text


            ' On OS versions from 2006 on, the box is cleared before each word so that only that
            ' word is typed into it.
            If VersionOS() >= 2006 Then
                Refresh()
                TextBox1.Text = ""
                SendKeysEx(Wort, TextBox1)

            End If

            Dim Hex As Object
            Hex = ""
            'umwandeln in Hex:
            For D = 1 To Len(Wort) 'Buchstabenzähler

                ' Each character is lower-cased and written as two hex digits of its code, a
                ' single digit padded with 0. For example ab gives 6162 and the entry 03616200.
                D2 = Microsoft.VisualBasic.Hex(Asc(LCase(Mid(Wort, D, 1))))

                If Len(D2) = 1 Then D2 = "0" & D2
                Hex = Hex & D2
            Next D

            worte(i + 1) = "03" & Hex & "00" 'hier sind die reinen worte
            Prozent = CInt((i * 50) / ListView1.Items.Count)
            ProgressBar1.Value = Prozent
        Next i

        ' Sorting the hex text orders the words by character codes. The closing 00 is the smallest
        ' pair, so ab (03616200) comes before abc (0361626300).
        Array.Sort(worte)


        Dim inhalt As Object
        inhalt = ""


        ' False overwrites the file instead of appending to it.
        Dim FN As System.IO.StreamWriter = New System.IO.StreamWriter(CStr(Pfad2), False, System.Text.Encoding.Default)

        For i = 0 To ListView1.Items.Count - 1
            eintrag = worte(i + 1)

            ' Every two hex digits become one character again, so 03616200 turns back into Chr(3),
            ' a, b, Chr(0) in the layout lesen reads.
            For D = 1 To Len(eintrag) Step 2 'Buchstabenzähler

                inhalt = inhalt & Chr(Int("&H" & Mid(eintrag, D, 2)))

            Next D

            Prozent = CInt(50 + (i * 50 / ListView1.Items.Count))
            ProgressBar1.Value = Prozent
        Next i


        ' The whole file is built in inhalt and written in a single call.
        FN.Write(inhalt)
        FN.Flush()
        FN.Close()

        ProgressBar1.Value = 100
        Refresh()
        TextBox1.Refresh()
        TextBox1.Text = ""
        ' An error on the way, such as a file that could not be written, leaves the list marked
        ' unsaved.
        ToolBarButton1.Enabled = (Err.Number <> 0)
        InputPanel1.Enabled = False
        mouse(0)
        Power = True
    End Sub

    ''' <summary>
    ''' Removes the selected word from the list only; the file changes on the next save.
    ''' </summary>
    Private Sub MenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem4.Click
        On Error Resume Next
        ' -1 stands for no selection, so that RemoveAt then fails too and no word is removed.
        Dim i As Object = -1
        i = ListView1.SelectedIndices.Item(0)
        ListView1.Items.RemoveAt(i)
        ToolBarButton1.Enabled = True
    End Sub
    ''' <summary>
    ''' Asks only on OS versions before 2006. Answering No to saving leaves at once, so the
    ''' soft-reset question comes only after a save was accepted or when nothing was pending.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        Dim msgb As Object

        ' ToolBarButton1.Enabled serves as the unsaved-changes flag. Edits set it and speichern
        ' clears it.
        If ToolBarButton1.Enabled = True And VersionOS() < 2006 Then
            If Sprache = 0 Then
                msgb = MsgBox("Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Speichern...")
            End If
            If Sprache = 1 Then
                msgb = MsgBox("Would you like save the changes?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save...")
            End If
            If msgb = MsgBoxResult.No Then Exit Sub
            speichern()
        End If

        If VersionOS() < 2006 Then
            If Sprache = 0 Then
                msgb = MsgBox("Die Änderungen werden nach einem Softreset wirksam. Wollen Sie jetzt einen Softreset durchführen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Softreset...")
            End If
            If Sprache = 1 Then
                msgb = MsgBox("The changes are active after softreset. Would you like perform a softreset now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Softreset...")
            End If
            If msgb = MsgBoxResult.No Then Exit Sub
            SoftReset()
        End If
    End Sub
    ''' <summary>
    ''' Replaces the selected word with the text in TextBox1. Empty text is ignored, and afterwards
    ''' the box is cleared and the input panel closed.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button2.Click
        On Error Resume Next
        If TextBox1.Text = "" Then Exit Sub
        ToolBarButton1.Enabled = True
        Dim i As Object
        i = ListView1.SelectedIndices.Item(0)
        ListView1.Items.Item(i).Text = TextBox1.Text
        TextBox1.Text = ""
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Unlike closing, the reset question comes first, and No ends here without asking to save.
    ''' After Yes, pending changes are saved unless the user declines, and the soft reset follows
    ''' either way.
    ''' </summary>
    Private Sub MenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem5.Click
        Dim msgb As Object
        If Sprache = 0 Then
            msgb = MsgBox("Wollen Sie jetzt einen Softrese durchführen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Softreset...")
        End If
        If Sprache = 1 Then
            msgb = MsgBox("Would you like perform a softreset now?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Softreset...")
        End If
        If msgb = MsgBoxResult.No Then Exit Sub

        If ToolBarButton1.Enabled = True Then
            If Sprache = 0 Then
                msgb = MsgBox("Wollen Sie die Änderungen speichern?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Speichern...")
            End If
            If Sprache = 1 Then
                msgb = MsgBox("Would you like save changes?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Save...")
            End If
            If msgb <> MsgBoxResult.No Then speichern()
        End If

        SoftReset()
    End Sub
    Private Sub MenuItem12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem12.Click
        backup()
    End Sub

    ''' <summary>
    ''' Writes each word on its own line to \My Documents\backup.dic and replaces that file. This is
    ''' the format MenuItem6 imports, and unlike speichern it keeps the words' case. There is no
    ''' error handler here, so a failed write raises to the caller.
    ''' </summary>
    Sub backup()
        Dim i, Prozent As Object
        Dim Pfad2 As Object
        Pfad2 = "\My Documents\backup.dic"
        mouse(11)
        Dim FN As System.IO.StreamWriter = New System.IO.StreamWriter(CStr(Pfad2), False, System.Text.Encoding.Default)

        Dim word, page As Object
        For i = 0 To ListView1.Items.Count - 1
            word = ListView1.Items.Item(i).Text
            page = page & word & vbCrLf
            Prozent = CInt((i * 100) / ListView1.Items.Count)
            ProgressBar1.Value = Prozent
        Next i
        FN.Write(page)
        FN.Flush()
        FN.Close()

        ProgressBar1.Value = 100
        InputPanel1.Enabled = False
        mouse(0)
    End Sub

    Private Sub MenuItem13_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem13.Click
        ' Show opens Form2 without blocking, so this form stays usable.
        Dim Form2 As New Form2()
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Shows hilfe.txt or help.txt from the folder in Pfad, chosen by Sprache.
    ''' </summary>
    Private Sub MenuItem10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem10.Click
        Dim titel, inhalt, Dat As Object

        If Sprache = 0 Then
            Dat = Pfad & "hilfe.txt"
            titel = "Hilfe..."
        End If

        If Sprache = 1 Then
            Dat = Pfad & "help.txt"
            titel = "Help..."
        End If

        Dim sr As System.IO.StreamReader = System.IO.File.OpenText(Dat)


        inhalt = sr.ReadToEnd()
        sr.Close()

        MsgBoxB(inhalt, MsgBoxStyle.Question, titel)

    End Sub
    Private Sub MenuItem11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem11.Click
        Programminfo2()
    End Sub
    ''' <summary>
    ''' Takes a backup before clearing and then saves the empty list. The dictionary file ends up
    ''' with no words while backup.dic still holds them for a later import.
    ''' </summary>
    Private Sub MenuItem14_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem14.Click
        Dim msgb As Object = MsgBoxResult.No
        If Sprache = 0 Then 'deutsch
            msgb = MsgBox("Wollen Sie wirklich die gesamte Liste löschen?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Löschen...")
        Else 'english
            msgb = MsgBox("Would you like delete the complete list?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "Delete all..")
        End If
        If msgb = MsgBoxResult.No Then Exit Sub

        backup()
        ListView1.Items.Clear()
        speichern()
    End Sub

    ''' <summary>
    ''' Adds the words of a .dic file, one per line.
    ''' </summary>
    Private Sub MenuItem6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem6.Click
        On Error Resume Next
        OpenFileDialog1.Filter = "*.dic|*.dic"
        OpenFileDialog1.ShowDialog()
        Dim datei As Object
        datei = OpenFileDialog1.FileName

        ' A cancelled dialog leaves FileName empty and ends the import here.
        If datei = "" Then
            Exit Sub
        End If

        ' Files over 8000 bytes are refused with a message.
        If FileLen(datei) > 8000 Then
            If Sprache = 0 Then
                MsgBox("Datei zu groß, bitte max 8 KB benutzen.", MsgBoxStyle.Information)
            End If
            If Sprache = 1 Then
                MsgBox("File to big, please use max. 8 KB.", MsgBoxStyle.Information)
            End If
            Exit Sub
        End If


        ' Importing a file named like the backup replaces the list. Any other file is appended to
        ' it.
        ' Only the comparison is in lower case: the file is opened by its name as it is, since a file
        ' system may tell cases apart.
        If InStr(1, LCase(datei), "backup.dic") > 0 Then ListView1.Items.Clear()
        mouse(11)

        Dim FN As System.IO.StreamReader = New System.IO.StreamReader(CStr(datei), System.Text.Encoding.Default)
        Dim inhalt As Object
        Dim item As System.Windows.Forms.ListViewItem

        ' Reading stops at the first empty line or at the end of the file, where ReadLine returns
        ' Nothing, which VB compares equal to an empty string. Words after a blank line are not
        ' imported.
        Do

            inhalt = FN.ReadLine

            If inhalt <> "" Then
                item = New System.Windows.Forms.ListViewItem
                ListView1.Items.Add(item)

                item.ImageIndex = 0
                item.Text = inhalt
            End If
        Loop Until inhalt = ""

        FN.Close()
        ToolBarButton1.Enabled = True
        InputPanel1.Enabled = False
        mouse(0)
        Power = True
    End Sub

    Private Sub MenuItem15_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem15.Click
        mailTorvirel()
    End Sub

    Private Sub MenuItem16_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem16.Click
        wwwTorvirel()
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        BeendenXP()
    End Sub

    ''' <summary>
    ''' Each resize lays the controls out again for the new size.
    ''' </summary>
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        display()
    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    ''' <summary>
    ''' The on-screen input panel is shown while TextBox1 has focus and hidden again when the focus
    ''' leaves it.
    ''' </summary>
    Private Sub TextBox1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.GotFocus
        InputPanel1.Enabled = True
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        SendKeysEx("Hallodrian", TextBox1)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        TextBox1.Text = ""
    End Sub

    Private Sub TextBox1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox1.LostFocus
        InputPanel1.Enabled = False
    End Sub

    ''' <summary>
    ''' Button4 sits right of TextBox1 (see display) and clears it, as Button3 does.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TextBox1.Text = ""
    End Sub

    Private Sub MenuItem18_Click_1(ByVal sender As Object, ByVal e As System.EventArgs)
        MsgBox(Asc(UCase("ä")))
    End Sub

    Private Sub TextBox1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyUp

    End Sub

    Private Sub Button3_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Button3.KeyDown

    End Sub

    Private Sub Form1_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Closed

    End Sub

    Private Sub Form1_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed

    End Sub
End Class
