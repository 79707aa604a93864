Imports Rechtschreibung

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' One test a job of the two programs, through their own forms, menus and buttons.
Public Class Jobs
    Implements IDisposable

    ''' <summary>
    ''' Temporary file whose path New puts into COREDLL_LOG. Logged reads it back, and the tests
    ''' look in it for the device calls that the program made, such as CreateProcess or
    ''' KernelIoControl. Dispose deletes it.
    ''' </summary>
    Private ReadOnly log As String = IO.Path.GetTempFileName()
    ''' <summary>
    ''' LC_ALL as it stood before the test. Help and Texts_AreGermanUnderADeLocale_AndEnglishUnderEn
    ''' change it, so Dispose sets it back. If it was unset, this is Nothing, and setting Nothing
    ''' removes the variable again.
    ''' </summary>
    Private ReadOnly language As String = Environment.GetEnvironmentVariable("LC_ALL")
    ''' <summary>
    ''' Bytes of the dictionary and the backup that were on disk before the test, keyed by path.
    ''' Dispose writes them back after deleting whatever the test left.
    ''' </summary>
    Private ReadOnly kept As New Dictionary(Of String, Byte())
    ''' <summary>
    ''' Each form that Start or Help made, so Dispose reaches it even after it has left
    ''' Application.OpenForms.
    ''' </summary>
    Private ReadOnly opened As New List(Of Form)

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test starts without a dictionary or a
    ''' backup file. Files already there are kept in memory and deleted. The CE version is 4.21
    ''' unless a test sets 5.2 itself; the next test's constructor puts 4.21 back.
    ''' </summary>
    Public Sub New()
        For Each file In {Dict, BackupFile}
            If IO.File.Exists(file) Then kept(file) = IO.File.ReadAllBytes(file) : IO.File.Delete(file)
        Next
        Environment.SetEnvironmentVariable("COREDLL_LOG", log)
        Environment.SetEnvironmentVariable("COREDLL_CE_VERSION", "4.21")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The answering timers keep ticking across tests, so they are stopped first. Otherwise a
        ' timer from this test could click buttons in the next one.
        StopAnswering()
        ' Concat also reaches forms the program opened itself, such as Form2 or the help window.
        ' ToList copies the sequence, because disposing a form takes it out of OpenForms while the
        ' loop runs.
        For Each form In opened.Concat(Application.OpenForms.Cast(Of Form)).ToList()
            form.Dispose()
        Next
        ' words.dic is written only by the import test. File.Delete does nothing for a missing
        ' file, and only files that existed before the test are written back.
        For Each file In {Dict, BackupFile, "\My Documents\words.dic"}
            IO.File.Delete(file)
            If kept.ContainsKey(file) Then IO.File.WriteAllBytes(file, kept(file))
        Next
        Environment.SetEnvironmentVariable("LC_ALL", language)
        IO.File.Delete(log)
    End Sub

    ''' <summary>
    ''' The dictionary is written only when words are given. Start() therefore keeps what is on
    ''' disk: nothing after New, or what an earlier step of the same test saved. Pump gives the form
    ''' up to 500 ms to become visible before the test looks at its list.
    ''' </summary>
    Private Function Start(ParamArray words() As String) As Form1
        If words.Length > 0 Then IO.File.WriteAllBytes(Dict, DictBytes(words))
        Dim form As New Form1
        opened.Add(form)
        form.Show()
        Pump(Function() form.Visible, 500)
        Return form
    End Function

    ''' <summary>
    ''' Texts of the list's items, in the order the list shows them.
    ''' </summary>
    Private Shared Function Words(ByVal form As Form1) As String()
        Return form.ListView1.Items.Cast(Of ListViewItem).Select(Function(item) item.Text).ToArray()
    End Function

    ''' <summary>
    ''' Types each word into TextBox1 and clicks Button1, as a user adds a word.
    ''' </summary>
    Private Shared Sub Add(ByVal form As Form1, ParamArray words() As String)
        For Each word In words
            form.TextBox1.Text = word
            form.Button1.PerformClick()
        Next
    End Sub

    Private Function Logged() As String
        Return IO.File.ReadAllText(log)
    End Function

    ''' <summary>
    ''' LC_ALL is set before the viewer is built, because the tests expect the title and text of the
    ''' one that is built: de_DE gives "Hilfe", en_US gives "Help".
    ''' </summary>
    Private Function Help(ByVal english As Boolean) As Global.Help.msgboxX
        Environment.SetEnvironmentVariable("LC_ALL", If(english, "en_US.ISO-8859-1", "de_DE.ISO-8859-1"))
        Dim viewer As New Global.Help.msgboxX
        opened.Add(viewer)
        viewer.Show()
        Return viewer
    End Function

    <Fact>
    Sub HelpViewer_ShowsTheHelpFileOfItsLanguage_AndNothingWithoutIt()
        Dim german = Help(False)
        Assert.Equal("Hilfe", german.Text)
        Assert.StartsWith("ABC Editor - Wortvervollständigung" & vbCrLf, german.TextBox1.Text)
        Dim english = Help(True)
        Assert.Equal("Help", english.Text)
        Assert.StartsWith("ABC Editor - Word Completion" & vbCrLf, english.TextBox1.Text)
        ' With help.txt moved away, the English viewer shows an empty box. Finally moves the file
        ' back even when the assertion fails, since later tests read it.
        Dim file = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "help.txt")
        IO.File.Move(file, file & ".away")
        Try
            Assert.Equal("", Help(True).TextBox1.Text)
        Finally
            IO.File.Move(file & ".away", file)
        End Try
    End Sub

    <Fact>
    Sub HelpViewer_OkClosesTheWindow()
        Dim viewer = Help(False)
        viewer.Button1.PerformClick()
        Assert.True(viewer.IsDisposed)
    End Sub

    ''' <summary>
    ''' Runs twice, to show that the shared window mb opens again after its OK button has closed it,
    ''' and that MsgBoxB returns 3 both times.
    ''' </summary>
    <Fact>
    Sub MsgBoxB_ShowsTheHelpWindowEachTime_AndReturns3()
        For i = 1 To 2
            Assert.Equal(3, Global.Help.msgbox_bas.MsgBoxB("Hilfe...", 32, "text"))
            Assert.True(Global.Help.msgbox_bas.mb.Visible)
            Assert.StartsWith("ABC Editor", Global.Help.msgbox_bas.mb.TextBox1.Text)
            Global.Help.msgbox_bas.mb.Button1.PerformClick()
        Next
    End Sub

    <Fact>
    Sub Start_ListsEveryWordOfTheDictionary_AndNoneWithoutIt()
        ' A 400-character word between two short ones must come back whole and in its place. Once
        ' the file is deleted, the list is empty.
        Dim longWord = New String("b"c, 400)
        Assert.Equal({"aaa", longWord, "ccc"}, Words(Start("aaa", longWord, "ccc")))
        IO.File.Delete(Dict)
        Assert.Empty(Words(Start()))
    End Sub

    <Fact>
    Sub SelectingAWord_PutsExactlyItIntoTheTextBox()
        ' Selecting item 1 fills TextBox1 only after the message loop runs, so Pump waits up to
        ' 500 ms. "mädchen" shows that the umlaut survives the code page 1252 read.
        Dim form = Start("apfel", "mädchen")
        form.ListView1.Items(1).Selected = True
        Pump(Function() form.TextBox1.Text <> "", 500)
        Assert.Equal("mädchen", form.TextBox1.Text)
    End Sub

    ''' <summary>
    ''' An empty word adds nothing and leaves ToolBarButton1 disabled. "Birne" keeps its capital in
    ''' the list; lowercasing happens only on save, as the save test shows.
    ''' </summary>
    <Fact>
    Sub Add_AppendsTheWordAndMarksTheListUnsaved_ButNotAnEmptyWord()
        Dim form = Start("apfel")
        Add(form, "")
        Assert.Equal({"apfel"}, Words(form))
        Assert.False(form.ToolBarButton1.Enabled)
        Add(form, "Birne")
        Assert.Equal({"apfel", "Birne"}, Words(form))
        Assert.True(form.ToolBarButton1.Enabled)
        Assert.Equal("", form.TextBox1.Text)
    End Sub

    <Fact>
    Sub Change_ReplacesTheSelectedWord_ButNotWithAnEmptyOne()
        ' Button2 replaces the selected item with TextBox1's text. An empty text leaves "birne" as
        ' it was.
        Dim form = Start("apfel", "birne")
        form.ListView1.Items(1).Selected = True
        form.TextBox1.Text = ""
        form.Button2.PerformClick()
        Assert.Equal({"apfel", "birne"}, Words(form))
        form.TextBox1.Text = "Banane"
        form.Button2.PerformClick()
        Assert.Equal({"apfel", "Banane"}, Words(form))
    End Sub

    <Fact>
    Sub ClearButton_EmptiesTheTextBox()
        Dim form = Start()
        form.TextBox1.Text = "apfel"
        form.Button4.PerformClick()
        Assert.Equal("", form.TextBox1.Text)
    End Sub

    <Fact>
    Sub Delete_RemovesTheSelectedWord_AndNoneWithoutASelection()
        ' MenuItem4 with nothing selected removes nothing. With item 1 selected, only "birne"
        ' goes.
        Dim form = Start("apfel", "birne", "kiwi")
        form.MenuItem4.PerformClick()
        Assert.Equal({"apfel", "birne", "kiwi"}, Words(form))
        form.ListView1.Items(1).Selected = True
        form.MenuItem4.PerformClick()
        Assert.Equal({"apfel", "kiwi"}, Words(form))
    End Sub

    <Fact>
    Sub Save_WritesTheSortedLowercasedListInCodePage1252()
        Dim form = Start()
        Add(form, "Zebra2", "Straße", "Übung", "Mädchen")
        form.speichern()
        Assert.Equal(DictBytes("mädchen", "straße", "zebra2", "übung"), IO.File.ReadAllBytes(Dict))
        Assert.False(form.ToolBarButton1.Enabled)
        Assert.Equal({"mädchen", "straße", "zebra2", "übung"}, Words(Start()))
    End Sub

    <Fact>
    Sub Save_OnCE52_TypesEachWordIntoTheTextBox()
        Environment.SetEnvironmentVariable("COREDLL_CE_VERSION", "5.2")
        Dim form = Start()
        Add(form, "Mädchen", "Straße", "Zebra2")
        PointAt(form.TextBox1)
        form.speichern()
        Pump(Function() form.TextBox1.Text = "Mädchen Straße Zebra2 ")
        Assert.Equal("Mädchen Straße Zebra2 ", form.TextBox1.Text)
        Assert.Equal(DictBytes("mädchen", "straße", "zebra2"), IO.File.ReadAllBytes(Dict))
    End Sub

    <Fact>
    Sub DeleteAll_AsksFirst_ThenBacksUpEmptiesAndSaves()
        Dim form = Start("apfel", "birne")
        Answer("No")
        form.MenuItem14.PerformClick()
        Assert.Equal({"apfel", "birne"}, Words(form))
        Assert.False(IO.File.Exists(BackupFile))
        Dim asked = Answer("Yes")
        form.MenuItem14.PerformClick()
        Assert.Equal({"Wollen Sie wirklich die gesamte Liste löschen?"}, asked)
        Assert.Empty(Words(form))
        Assert.Equal("apfel" & vbCrLf & "birne" & vbCrLf, IO.File.ReadAllText(BackupFile, Ansi))
        Assert.Empty(IO.File.ReadAllBytes(Dict))
    End Sub

    <Fact>
    Sub Import_AppendsTheFilesLines_ABackupReplacesTheList_AndALargeFileIsRefused()
        Dim form = Start("apfel")
        IO.File.WriteAllText("\My Documents\words.dic", "Kiwi" & vbCrLf & "Limette" & vbCrLf, Ansi)
        Answer("/My Documents/words.dic")
        form.MenuItem6.PerformClick()
        Assert.Equal({"apfel", "Kiwi", "Limette"}, Words(form))
        Assert.True(form.ToolBarButton1.Enabled)
        IO.File.WriteAllText(BackupFile, "Mädchen" & vbCrLf, Ansi)
        Answer("/My Documents/backup.dic")
        form.MenuItem6.PerformClick()
        Assert.Equal({"Mädchen"}, Words(form))
        IO.File.WriteAllText("\My Documents\words.dic", New String("x"c, 8001), Ansi)
        Dim asked = Answer("/My Documents/words.dic", "OK")
        form.MenuItem6.PerformClick()
        Assert.Equal("Datei zu groß, bitte max 8 KB benutzen.", asked(1))
        Assert.Equal({"Mädchen"}, Words(form))
    End Sub

    <Fact>
    Sub CreateBackup_WritesOneWordALine()
        Start("apfel", "mädchen").MenuItem12.PerformClick()
        Assert.Equal("apfel" & vbCrLf & "mädchen" & vbCrLf, IO.File.ReadAllText(BackupFile, Ansi))
    End Sub

    Private Function KeyboardSettings(ByVal form As Form1) As Form2
        ' MenuItem13 opens Form2 without blocking. Last picks the newest Form2 in case an earlier
        ' one is still listed.
        form.MenuItem13.PerformClick()
        Return Application.OpenForms.OfType(Of Form2).Last()
    End Function

    ''' <summary>
    ''' The same key that the program reaches through InTheHand.Win32.Registry.CurrentUser, which
    ''' hands on to this one. CreateSubKey opens the key, or makes it when it is missing.
    ''' </summary>
    Private Shared Function Sip() As Microsoft.Win32.RegistryKey
        Return Microsoft.Win32.Registry.CurrentUser.CreateSubKey("ControlPanel\Sip")
    End Function

    <Fact>
    Sub KeyboardSettings_ShowsAndStoresTheNumberOfSuggestedWords_AndNothingForAnEmptyBox()
        Dim before = Sip().GetValue("SuggWords")
        Sip().DeleteValue("SuggWords", False)
        Try
            Dim form = Start()
            Dim settings = KeyboardSettings(form)
            Assert.Equal(Enumerable.Range(1, 12).Cast(Of Object), settings.ComboBox1.Items.Cast(Of Object))
            Assert.Equal("", settings.ComboBox1.Text)
            settings.Button1.PerformClick()
            Assert.True(settings.IsDisposed)
            Assert.Null(Sip().GetValue("SuggWords"))
            settings = KeyboardSettings(form)
            settings.ComboBox1.SelectedIndex = 6
            settings.Button1.PerformClick()
            Assert.Equal(Of Object)(7, Sip().GetValue("SuggWords"))
            Assert.Equal(Microsoft.Win32.RegistryValueKind.DWord, Sip().GetValueKind("SuggWords"))
            settings = KeyboardSettings(form)
            Assert.Equal("7", settings.ComboBox1.Text)
            settings.ComboBox1.SelectedIndex = 2
            settings.Button2.PerformClick()
            Assert.Equal(Of Object)(7, Sip().GetValue("SuggWords"))
        Finally
            Sip().DeleteValue("SuggWords", False)
            If before IsNot Nothing Then Sip().SetValue("SuggWords", before)
        End Try
    End Sub

    <Fact>
    Sub KeyboardButton_StartsTheControlPanelsKeyboardPage()
        KeyboardSettings(Start()).Button3.PerformClick()
        Assert.Contains("CreateProcess(""ctlpnl.exe"", ""cplmain.cpl,8,1"")", Logged())
    End Sub

    <Fact>
    Sub Hints_ShowsTheHelpWindowEachTime()
        Dim form = Start()
        For i = 1 To 2
            form.MenuItem10.PerformClick()
            Assert.True(msgbox_bas.mb.Visible)
            Assert.StartsWith("ABC Editor - Wortvervollständigung", msgbox_bas.mb.TextBox1.Text)
            msgbox_bas.mb.Button1.PerformClick()
        Next
    End Sub

    <Fact>
    Sub Info_ShowsTheProgramsNameAndVersion()
        Dim form = Start()
        Dim asked = Answer("OK")
        form.MenuItem11.PerformClick()
        Assert.Equal({"ABC Editor.Net" & vbCrLf & "Version 2.1"}, asked)
    End Sub

    <Fact>
    Sub MailAndInternet_StartTheDevicesMailProgramAndBrowser()
        Dim form = Start()
        form.MenuItem15.PerformClick()
        form.MenuItem16.PerformClick()
        Assert.Contains("CreateProcess(""tmail.exe"", ""-to info@torvirel.de"")", Logged())
        Assert.Contains("CreateProcess(""iexplore.exe"", ""http://www.torvirel.de"")", Logged())
    End Sub

    <Fact>
    Sub Exit_OnCE421_AsksToSaveAndToReset_OnCE52_ClosesAtOnce()
        Dim form = Start()
        Add(form, "apfel")
        Dim asked = Answer("Yes", "Yes")
        form.MenuItem2.PerformClick()
        Assert.Equal(2, asked.Count)
        Assert.Equal("Wollen Sie die Änderungen speichern?", asked(0))
        Assert.StartsWith("Die Änderungen werden nach einem Softreset wirksam.", asked(1))
        Assert.Equal(DictBytes("apfel"), IO.File.ReadAllBytes(Dict))
        Assert.Contains("KernelIoControl(0x0101003C)", Logged())
        Environment.SetEnvironmentVariable("COREDLL_CE_VERSION", "5.2")
        form = Start()
        Add(form, "birne")
        asked = Answer("No")
        form.MenuItem2.PerformClick()
        Assert.Empty(asked)
        Assert.True(form.IsDisposed)
    End Sub

    <Fact>
    Sub Softreset_AsksFirst_ThenOffersToSave_ThenResets()
        Dim form = Start()
        Add(form, "apfel")
        Answer("No")
        form.MenuItem5.PerformClick()
        Assert.Equal("", Logged())
        Dim asked = Answer("Yes", "Yes")
        form.MenuItem5.PerformClick()
        Assert.Equal({"Wollen Sie jetzt einen Softrese durchführen?", "Wollen Sie die Änderungen speichern?"}, asked)
        Assert.Equal(DictBytes("apfel"), IO.File.ReadAllBytes(Dict))
        Assert.Contains("KernelIoControl(0x0101003C)", Logged())
    End Sub

    <Fact>
    Sub ExitWindows_SwitchesTheDeviceOff()
        Start().MenuItem17.PerformClick()
        Assert.Contains("SetSystemPowerState("""", 0x00020000, 0x00001000)", Logged())
    End Sub

    <Fact>
    Sub Texts_AreGermanUnderADeLocale_AndEnglishUnderEn()
        Dim form = Start()
        Dim settings = KeyboardSettings(form)
        Assert.Equal({"Datei", "Hinzuf.", "Tastatur", "Abbrechen"}, {form.MenuItem1.Text, form.Button1.Text, settings.Text, settings.Button2.Text})
        Environment.SetEnvironmentVariable("LC_ALL", "en_US.ISO-8859-1")
        form = Start()
        settings = KeyboardSettings(form)
        Assert.Equal({"File", "Add", "Keyboard...", "Cancel"}, {form.MenuItem1.Text, form.Button1.Text, settings.Text, settings.Button2.Text})
    End Sub

    <Fact>
    Sub Resizing_FitsTheListAndTheTextBoxToTheWidth()
        Dim form = Start()
        form.Width = 600
        Assert.Equal(600 - 8, form.ListView1.Width)
        Assert.Equal(600 - 8 - form.Button1.Width - 4 - form.Button4.Width - 4, form.TextBox1.Width)
    End Sub

    <Fact>
    Sub TextBoxFocus_TurnsTheInputPanelOnAndOff()
        Dim form = Start()
        form.Activate()
        form.TextBox1.Focus()
        Pump(Function() form.InputPanel1.Enabled, 1000)
        Assert.True(form.InputPanel1.Enabled)
        form.Button1.Focus()
        Pump(Function() Not form.InputPanel1.Enabled, 1000)
        Assert.False(form.InputPanel1.Enabled)
    End Sub
End Class
