' Helpers of the tests: the device's files, the message loop, and the user's answers to dialogs.
Module Device
    Public Const Dict = "\windows\dyncompdict.dat"
    Public Const BackupFile = "\My Documents\backup.dic"
    Public ReadOnly Ansi As Text.Encoding = Text.Encoding.GetEncoding(1252)

    ''' <summary>Pumps the message loop until done() holds or ms have passed.</summary>
    Sub Pump(ByVal done As Func(Of Boolean), Optional ByVal ms As Integer = 3000)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        Do
            Application.DoEvents()
            If done() Then Exit Sub
            Threading.Thread.Sleep(10)
        Loop While watch.ElapsedMilliseconds < ms
    End Sub

    ''' <summary>
    ''' Puts the mouse pointer on the control, so that the display's keys go to its window. Mono 6.8
    ''' reads the pointer that XSetLocaleModifiers returns as a one-byte Boolean, so about one start in
    ''' 16 opens no input method and drops typed umlauts; its setup is repeated until one is open.
    ''' </summary>
    Sub PointAt(ByVal target As Control)
        Const Hidden = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static
        Dim keyboard = GetType(Form).Assembly.GetType("System.Windows.Forms.XplatUIX11").GetField("Keyboard", Hidden).GetValue(Nothing)
        For tries = 1 To 20
            If CType(keyboard.GetType().GetField("xim", Hidden).GetValue(keyboard), IntPtr) <> IntPtr.Zero Then Exit For
            keyboard.GetType().GetMethod("SetupXIM", Hidden).Invoke(keyboard, Nothing)
        Next
        Cursor.Position = target.PointToScreen(New Drawing.Point(2, 2))
        Pump(Function() False, 200)
    End Sub

    Private ReadOnly answering As New List(Of Timer)

    ''' <summary>Stops answering, at the end of a test.</summary>
    Sub StopAnswering()
        answering.ForEach(Sub(timer) timer.Dispose())
        answering.Clear()
    End Sub

    ''' <summary>
    ''' Answers the modal dialogs that come up, in order, as a user would: with a button's text, or
    ''' with a path typed into a file dialog before Open. Each message box's text is added to the list.
    ''' </summary>
    Function Answer(ParamArray answers() As String) As List(Of String)
        Dim asked As New List(Of String)
        Dim timer As New Timer With {.Interval = 100}
        answering.Add(timer)
        Dim watch = Diagnostics.Stopwatch.StartNew()
        AddHandler timer.Tick,
            Sub()
                ' A dialog that the answers do not fit is closed after 10 s, so the test fails and goes on.
                If watch.ElapsedMilliseconds > 10000 Then
                    timer.Stop()
                    Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList().ForEach(Sub(f) f.Close())
                End If
                If asked.Count = answers.Length Then Exit Sub
                For Each dialog As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList()
                    Dim controls = All(dialog)
                    Dim reply = answers(asked.Count)
                    Dim fileName = controls.OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                    If fileName IsNot Nothing Then fileName.Text = reply : reply = "Open"
                    Dim button = controls.OfType(Of Button).FirstOrDefault(Function(b) b.Text.Replace("&", "") = reply)
                    If button Is Nothing Then Continue For
                    Dim text = dialog.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                    asked.Add(If(text Is Nothing, answers(asked.Count), text.GetValue(dialog)))
                    button.PerformClick()
                    Exit For
                Next
            End Sub
        timer.Start()
        Return asked
    End Function

    Private Function All(ByVal parent As Control) As List(Of Control)
        Dim found As New List(Of Control)
        For Each child As Control In parent.Controls
            found.Add(child)
            found.AddRange(All(child))
        Next
        Return found
    End Function

    ''' <summary>The dictionary file's bytes for these words: Chr(3) word Chr(0) each.</summary>
    Function DictBytes(ParamArray words() As String) As Byte()
        Return Ansi.GetBytes(String.Concat(words.Select(Function(w) Chr(3) & w & Chr(0))))
    End Function
End Module
