' Stand-in for the device's registry classes (InTheHand.Win32): hands on to Mono's
' Microsoft.Win32.Registry, which keeps its keys in files.
Namespace InTheHand.Win32
    Public Enum RegistryValueKind
        DWord = Microsoft.Win32.RegistryValueKind.DWord
    End Enum

    Public Class Registry
        Public Shared ReadOnly CurrentUser As New RegistryKey(Microsoft.Win32.Registry.CurrentUser)
    End Class

    Public Class RegistryKey
        Private ReadOnly key As Microsoft.Win32.RegistryKey

        Friend Sub New(ByVal key As Microsoft.Win32.RegistryKey)
            Me.key = key
        End Sub

        Public Function OpenSubKey(ByVal name As String, Optional ByVal writable As Boolean = False) As RegistryKey
            Dim subKey = key.OpenSubKey(name, writable)
            ' Every device has ControlPanel\Sip, so a writable open makes it where it is missing.
            If subKey Is Nothing AndAlso writable AndAlso String.Equals(name, "ControlPanel\Sip", StringComparison.OrdinalIgnoreCase) Then
                subKey = key.CreateSubKey(name)
            End If
            If subKey Is Nothing Then Return Nothing
            Return New RegistryKey(subKey)
        End Function

        Public Function GetValue(ByVal name As String) As Object
            Return key.GetValue(name)
        End Function

        Public Sub SetValue(ByVal name As String, ByVal value As Object, ByVal valueKind As RegistryValueKind)
            key.SetValue(name, value, CType(valueKind, Microsoft.Win32.RegistryValueKind))
        End Sub

        Public Sub Close()
            key.Close()
        End Sub
    End Class
End Namespace
