''' <summary>
''' Types a string into a TextBox by sending synthetic key presses through keybd_event, after first
''' clearing the box. SendKeysEx reads the text one character at a time. A brace starts a named key
''' such as {ENTER} or {F5}, and +, % and ^ press Shift, Alt and Ctrl. Four German letters map to
''' fixed key codes, and every other character is looked up with VkKeyScan, which also tells whether
''' Shift must be held. Each key goes down and then up, with focus put on the box first, and a space
''' is typed after the whole text.
''' </summary>
Module keyboard
    ''' <summary>
    ''' dwFlags 0 sends a key press and KEYEVENTF_KEYUP sends the release. Every call here passes 0
    ''' as the scan code and extra info.
    ''' </summary>
    Declare Sub keybd_event Lib "Coredll" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
    ''' <summary>
    ''' The character argument is a Byte, so callers passing Integer or Long values are narrowed at
    ''' the call, and a value outside 0 to 255 throws OverflowException.
    ''' </summary>
    Declare Function VkKeyScan Lib "coredll" Alias "VkKeyScanA" (ByVal cCharx As Byte) As Integer

    Public Const KEYEVENTF_KEYUP = &H2 ' Key up
    Public Const VK_1 = &H33
    Public Const VK_V = &H56
    ''' <summary>
    ''' SendKeysEx uses this to type one space after every string.
    ''' </summary>
    Public Const VK_SPACE = &H20

#Region "Declarations"

    ''' <summary>
    ''' The S suffix makes each literal a Short, but the enum keeps the default Integer type. Values
    ''' are narrowed to Byte when they reach keybd_event.
    ''' </summary>
    Private Enum eVirtualKeyCode
        VK_BAK = &H8S
        VK_TAB = &H9S
        VK_CLEAR = &HCS
        VK_RETURN = &HDS
        VK_SHIFT = &H10S
        VK_CONTROL = &H11S
        VK_MENU = &H12S
        VK_PAUSE = &H13S
        VK_CAPITAL = &H14S
        VK_ESCAPE = &H1BS
        VK_PRIOR = &H21S
        VK_NEXT = &H22S
        VK_END = &H23S
        VK_HOME = &H24S
        VK_LEFT = &H25S
        VK_UP = &H26S
        VK_RIGHT = &H27S
        VK_DOWN = &H28S
        VK_SELECT = &H29S
        VK_SNAPSHOT = &H2CS
        VK_INSERT = &H2DS
        VK_DELETE = &H2ES
        VK_HELP = &H2FS
        VK_F1 = &H70S
        VK_F2 = &H71S
        VK_F3 = &H72S
        VK_F4 = &H73S
        VK_F5 = &H74S
        VK_F6 = &H75S
        VK_F7 = &H76S
        VK_F8 = &H77S
        VK_F9 = &H78S
        VK_F10 = &H79S
        VK_F11 = &H7AS
        VK_F12 = &H7BS
        VK_F13 = &H7CS
        VK_F14 = &H7DS
        VK_F15 = &H7ES
        VK_F16 = &H7FS
        VK_NUMLOCK = &H90S
        VK_SCROLL = &H91S
        VK_WIN = &H5BS
        VK_APPS = &H5DS
    End Enum

    Private Enum IntegerType
        i = 0
    End Enum

    Private Enum HiLowByteType As Byte
        LowByte
        HiByte
    End Enum
#End Region

    ''' <summary>
    ''' Returns only the low byte of the VkKeyScan result, so the Shift bit is dropped. ShiftState
    ''' is never read, and with no As clause the result is an Object. Example: "A" scans to
    ''' &amp;H141, and &amp;H141 And 255 gives &amp;H41.
    ''' </summary>
    Public Function GetKeyCodeFromAscii(ByVal KeyAscii As Long, ByVal ShiftState As Long)
        Dim virtKey As Integer
        virtKey = VkKeyScan(KeyAscii)
        GetKeyCodeFromAscii = virtKey And 255
    End Function

    ''' <summary>
    ''' An empty sText still clears the box and types the trailing space.
    ''' </summary>
    Public Sub SendKeysEx(ByVal sText As String, ByVal tBox As TextBox)
        'Clear the textbox
        Dim strChar As String = ""
        tBox.Text = ""
        'loop through each character and send appropriate keystroke
        Dim intLoop, intKey As Integer
        Dim enumVirtKey As eVirtualKeyCode
        Dim bShift As Boolean
        ' The upper bound is read once, so moving intLoop past the end simply ends the loop. Mid
        ' past the end returns a shorter or empty string, so the lookahead compares below never
        ' throw.
        For intLoop = 1 To Len(sText)
            strChar = Mid(sText, intLoop, 1)
            bShift = False
            If strChar = "{" Then
                ' Each branch compares a fixed-length slice after the brace and then moves intLoop
                ' onto the character that closes the name, and Next steps past it. Example:
                ' "{ENTER}" starting at 1 gives 1 + 6 = 7, the "}". That closing character is
                ' skipped without being checked, and the brace itself is never typed.
                If UCase(Mid(sText, intLoop + 1, 9)) = "BACKSPACE" Then
                    enumVirtKey = eVirtualKeyCode.VK_BAK
                    intLoop = intLoop + 10
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "BS" Then
                    enumVirtKey = eVirtualKeyCode.VK_BAK
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "BKSP" Then
                    enumVirtKey = eVirtualKeyCode.VK_BAK
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 5)) = "BREAK" Then
                    enumVirtKey = eVirtualKeyCode.VK_PAUSE
                    intLoop = intLoop + 6
                ElseIf UCase(Mid(sText, intLoop + 1, 8)) = "CAPSLOCK" Then
                    enumVirtKey = eVirtualKeyCode.VK_CAPITAL
                    intLoop = intLoop + 9
                ElseIf UCase(Mid(sText, intLoop + 1, 6)) = "DELETE" Then
                    enumVirtKey = eVirtualKeyCode.VK_DELETE
                    intLoop = intLoop + 7
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "DEL" Then
                    enumVirtKey = eVirtualKeyCode.VK_DELETE
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "DOWN" Then
                    enumVirtKey = eVirtualKeyCode.VK_DOWN
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "UP" Then
                    enumVirtKey = eVirtualKeyCode.VK_UP
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "LEFT" Then
                    enumVirtKey = eVirtualKeyCode.VK_LEFT
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 5)) = "RIGHT" Then
                    enumVirtKey = eVirtualKeyCode.VK_RIGHT
                    intLoop = intLoop + 6
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "END" Then
                    enumVirtKey = eVirtualKeyCode.VK_END
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 5)) = "ENTER" Then
                    enumVirtKey = eVirtualKeyCode.VK_RETURN
                    intLoop = intLoop + 6
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "HOME" Then
                    enumVirtKey = eVirtualKeyCode.VK_HOME
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "ESC" Then
                    enumVirtKey = eVirtualKeyCode.VK_ESCAPE
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "HELP" Then
                    enumVirtKey = eVirtualKeyCode.VK_HELP
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 6)) = "INSERT" Then
                    enumVirtKey = eVirtualKeyCode.VK_INSERT
                    intLoop = intLoop + 7
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "INS" Then
                    enumVirtKey = eVirtualKeyCode.VK_INSERT
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 7)) = "NUMLOCK" Then
                    enumVirtKey = eVirtualKeyCode.VK_NUMLOCK
                    intLoop = intLoop + 8
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "PGUP" Then
                    enumVirtKey = eVirtualKeyCode.VK_PRIOR
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "PGDN" Then
                    enumVirtKey = eVirtualKeyCode.VK_NEXT
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 10)) = "SCROLLLOCK" Then
                    enumVirtKey = eVirtualKeyCode.VK_SCROLL
                    intLoop = intLoop + 11
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "TAB" Then
                    enumVirtKey = eVirtualKeyCode.VK_TAB
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F1}" Then
                    enumVirtKey = eVirtualKeyCode.VK_F1
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F2" Then
                    enumVirtKey = eVirtualKeyCode.VK_F2
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F3" Then
                    enumVirtKey = eVirtualKeyCode.VK_F3
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F4" Then
                    enumVirtKey = eVirtualKeyCode.VK_F4
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F5" Then
                    enumVirtKey = eVirtualKeyCode.VK_F5
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F6" Then
                    enumVirtKey = eVirtualKeyCode.VK_F6
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F7" Then
                    enumVirtKey = eVirtualKeyCode.VK_F7
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F8" Then
                    enumVirtKey = eVirtualKeyCode.VK_F8
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 2)) = "F9" Then
                    enumVirtKey = eVirtualKeyCode.VK_F9
                    intLoop = intLoop + 3
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F10" Then
                    enumVirtKey = eVirtualKeyCode.VK_F10
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F11" Then
                    enumVirtKey = eVirtualKeyCode.VK_F11
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F12" Then
                    enumVirtKey = eVirtualKeyCode.VK_F12
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F13" Then
                    enumVirtKey = eVirtualKeyCode.VK_F13
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F14" Then
                    enumVirtKey = eVirtualKeyCode.VK_F14
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F15" Then
                    enumVirtKey = eVirtualKeyCode.VK_F15
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "F16" Then
                    enumVirtKey = eVirtualKeyCode.VK_F16
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 3)) = "WIN" Then
                    enumVirtKey = eVirtualKeyCode.VK_WIN
                    intLoop = intLoop + 4
                ElseIf UCase(Mid(sText, intLoop + 1, 4)) = "APPS" Then
                    enumVirtKey = eVirtualKeyCode.VK_APPS
                    intLoop = intLoop + 5
                ElseIf UCase(Mid(sText, intLoop + 1, 5)) = "PRINT" Then
                    enumVirtKey = eVirtualKeyCode.VK_SNAPSHOT
                    intLoop = intLoop + 6
                Else
                    ' A brace with no known name sends no key; what follows is typed as it stands.
                    Continue For
                End If
            ElseIf strChar = "+" Then
                ' The modifier goes down and up at once, like any other key, before the next
                ' character is handled.
                enumVirtKey = eVirtualKeyCode.VK_SHIFT
            ElseIf strChar = "%" Then
                enumVirtKey = eVirtualKeyCode.VK_MENU
            ElseIf strChar = "^" Then
                enumVirtKey = eVirtualKeyCode.VK_CONTROL
            ElseIf strChar = "ä" Then
                ' Only lowercase letters match these branches, and they are sent as fixed codes
                ' with no Shift. Uppercase forms go to the VkKeyScan branch below.
                enumVirtKey = &HDE
            ElseIf strChar = "ö" Then
                enumVirtKey = &HC0
            ElseIf strChar = "ü" Then
                enumVirtKey = &HBA
            ElseIf strChar = "ß" Then
                enumVirtKey = &HDB
            Else
                'Get here for normal alpha and numeric characters etc.
                ' VkKeyScan gives the key in the low byte and Shift (&H100) in the high byte, e.g.
                ' "A" gives &H141 and "." &HBE.
                intKey = VkKeyScan(Asc(strChar))
                'Detect whether to send virtual shift
                bShift = (intKey And &H100) <> 0
                'send virtual shift
                If bShift Then
                    'send a virtual shift (&H10)
                    keybd_event(eVirtualKeyCode.VK_SHIFT, 0, 0, 0)
                End If
                'And assign the virtual key code constant
                enumVirtKey = intKey And 255
            End If
            'sendkeys - "calculate" VbKey
            tBox.Focus()
            ' Focus is set again before every key because keybd_event goes to whichever window has
            ' focus.
            keybd_event(enumVirtKey, 0, 0, 0)
            ' The key is released right after its press, so no key other than the optional Shift
            ' stays held between characters.
            keybd_event(enumVirtKey, 0, KEYEVENTF_KEYUP, 0)

            'if shift was sent, send virtual shift keyup to release it
            If bShift Then
                ' Shift is released only after the character's own key-up, so the character is
                ' typed while Shift is down.
                keybd_event(eVirtualKeyCode.VK_SHIFT, 0, KEYEVENTF_KEYUP, 0)
            End If
        Next
        ' This space comes after the whole text, even when sText is empty.
        keybd_event(VK_SPACE, 0, 0, 0)
        keybd_event(VK_SPACE, 0, KEYEVENTF_KEYUP, 0)
    End Sub
End Module
