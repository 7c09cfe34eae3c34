' Reads one named value from a subkey of HKEY_LOCAL_MACHINE, returning success as a Boolean and
' the value through the ByRef string.
Imports Microsoft.Win32

Module Module1

    Private Function GetValueFromRegistry(ByVal strKey As String, ByVal strName As String, ByRef strValue As String) As Boolean
        Try
            Dim RKey As RegistryKey
            Dim RgkLocalMachine As RegistryKey
            RgkLocalMachine = My.Computer.Registry.LocalMachine
            RKey = RgkLocalMachine.OpenSubKey(strKey)
            If RKey Is Nothing Then
                Return False
            End If
            ' If the name is absent, GetValue gives Nothing, so strValue becomes Nothing while the
            ' function still returns True.
            strValue = RKey.GetValue(strName)
            RKey.Close()
            Return True
        Catch ex As Exception
            ' Any exception, such as denied access, yields False.
            Return False
        End Try

    End Function

End Module
