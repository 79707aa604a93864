Module msgbox_bas
    Public mb As New msgboxX
    Public mbTitel, mbIcon, mbText, mbOK

    Function MsgBoxB(ByVal Titel, ByVal Icon, ByVal Text)
        mbTitel = Titel
        mbIcon = Icon
        mbText = Text
        mbOK = 3
        mb.Show()
        Return mbOK
    End Function
End Module

Module cerun402
    Public Power, Pfad, Sprache, app, exe, ver, buy0, buy1, Share
    Public Declare Function GetUserDefaultLangID Lib "Coredll" () As Integer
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
        pf = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().GetName().CodeBase)
        ' Adds a trailing backslash only when missing, so file names can be appended directly.
        If (Mid(pf, Len(pf)) = "\") <> 0 Then
            apath = pf
        Else
            apath = (pf & "\")
        End If
    End Function
End Module
