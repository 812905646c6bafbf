' Stand-in for the phone's registry (InTheHand.Win32), handed on to Mono's Microsoft.Win32.Registry.
Namespace InTheHand.Win32

    Public Enum RegistryValueKind
        DWord = 4
    End Enum

    Public NotInheritable Class Registry
        Public Shared ReadOnly CurrentUser As New RegistryKey(Microsoft.Win32.Registry.CurrentUser)
        Public Shared ReadOnly LocalMachine As New RegistryKey(Microsoft.Win32.Registry.LocalMachine)
    End Class

    Public Class RegistryKey
        Private ReadOnly key As Microsoft.Win32.RegistryKey

        Friend Sub New(ByVal key As Microsoft.Win32.RegistryKey)
            Me.key = key
        End Sub

        ' The phone accepts a key name with a leading backslash; Mono does not.
        Public Function OpenSubKey(ByVal name As String, ByVal writable As Boolean) As RegistryKey
            Dim subKey = key.OpenSubKey(name.TrimStart("\"c), writable)
            If subKey Is Nothing Then Return Nothing
            Return New RegistryKey(subKey)
        End Function

        Public Function GetValue(ByVal name As String, ByVal defaultValue As Object) As Object
            Return key.GetValue(name, defaultValue)
        End Function

        Public Sub SetValue(ByVal name As String, ByVal value As Object, ByVal valueKind As RegistryValueKind)
            key.SetValue(name, CInt(value), CType(valueKind, Microsoft.Win32.RegistryValueKind))
        End Sub

        Public Sub Close()
            key.Close()
        End Sub
    End Class

End Namespace
