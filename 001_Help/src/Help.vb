Module msgbox_bas
    Public mb As New msgboxX
    Public mbTitel, mbIcon, mbText, mbOK

    Function MsgBoxB(ByVal Titel, ByVal Icon, ByVal Text)
        mbTitel = Titel
        mbIcon = Icon
        mbText = Text
        mbOK = 3
        ' A closed window is disposed, so each call after the first shows a new one.
        If mb.IsDisposed Then mb = New msgboxX
        mb.Show()
        Return mbOK
    End Function
End Module

Module cerun402
    Public Power, Pfad, Sprache, app, exe, ver, buy0, buy1, Share
    Public nn, tb1
    Public Declare Function GetUserDefaultLangID Lib "Coredll" () As Integer
    Public Declare Function GetVersionEx Lib "Coredll" (ByVal lpVersionInformation As Byte()) As Integer
    Public Declare Function KernelIoControl Lib "Coredll" (ByVal dwIoControlCode As Integer, ByVal lpInBuf As IntPtr, ByVal nInBufSize As Integer, ByVal lpOutBuf As IntPtr, ByVal nOutBufSize As Integer, ByVal lpBytesReturned As IntPtr) As Integer
    Public Declare Function SetSystemPowerState Lib "Coredll" (ByVal psState As IntPtr, ByVal StateFlags As Integer, ByVal Options As Integer) As Integer
    Public Declare Function CreateProcess Lib "Coredll" (ByVal pszImageName As String, ByVal pszCmdLine As String, ByVal psaProcess As IntPtr, ByVal psaThread As IntPtr, ByVal fInheritHandles As Integer, ByVal fdwCreate As Integer, ByVal pvEnvironment As IntPtr, ByVal pszCurDir As IntPtr, ByVal psiStartInfo As IntPtr, ByVal pProcInfo As Byte()) As Integer
    Sub readSprache()
        Dim spr
        ' The low byte is the primary language: 7, German in any region, gives Sprache 0, and
        ' every other language gets English (1).
        spr = GetUserDefaultLangID() And 255
        If spr = 7 Then
            Sprache = 0
        Else
            Sprache = 1
        End If
    End Sub  'readSprache
    Public Function apath()
        Dim pf
        pf = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
        ' Adds a trailing backslash only when missing, so file names can be appended directly.
        If Mid(pf, Len(pf)) = "\" Then
            apath = pf
        Else
            apath = pf & "\"
        End If
    End Function

    Sub mouse(ByVal n)
        ' 11 is the wait cursor and 0 the normal one, the codes of VB's MousePointer.
        If n = 11 Then
            Cursor.Current = Cursors.WaitCursor
        Else
            Cursor.Current = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The Windows Mobile generation as a year, from the Windows CE version: below 5.0 gives 2003,
    ''' 5.0 and 5.1 give 2005, 5.2 and later 2006.
    ''' </summary>
    Function VersionOS()
        Dim vi(275) As Byte
        Dim major, minor
        ' OSVERSIONINFO: its size (276 bytes), then the major and the minor version.
        BitConverter.GetBytes(276).CopyTo(vi, 0)
        GetVersionEx(vi)
        major = BitConverter.ToInt32(vi, 4)
        minor = BitConverter.ToInt32(vi, 8)
        If major < 5 Then
            VersionOS = 2003
        ElseIf major = 5 And minor < 2 Then
            VersionOS = 2005
        Else
            VersionOS = 2006
        End If
    End Function

    Sub SoftReset()
        ' &H101003C is IOCTL_HAL_REBOOT.
        KernelIoControl(&H101003C, IntPtr.Zero, 0, IntPtr.Zero, 0, IntPtr.Zero)
    End Sub

    Sub BeendenXP()
        ' &H20000 is POWER_STATE_OFF, &H1000 POWER_FORCE.
        SetSystemPowerState(IntPtr.Zero, &H20000, &H1000)
    End Sub

    Sub Starten(ByVal Programm, ByVal Parameter)
        ' PROCESS_INFORMATION takes the new process's handles and ids.
        Dim pi(15) As Byte
        CreateProcess(Programm, Parameter, IntPtr.Zero, IntPtr.Zero, 0, 0, IntPtr.Zero, IntPtr.Zero, IntPtr.Zero, pi)
    End Sub

    Sub ControlPanel(ByVal applet, ByVal seite)
        Starten("ctlpnl.exe", "cplmain.cpl," & applet & "," & seite)
    End Sub

    Sub Programminfo2()
        MsgBox(app & vbCrLf & "Version " & ver, MsgBoxStyle.Information, "Info")
    End Sub

    Sub mailTorvirel()
        Starten("tmail.exe", "-to info@torvirel.de")
    End Sub

    Sub wwwTorvirel()
        Starten("iexplore.exe", "http://www.torvirel.de")
    End Sub
End Module
