' Stand-in for My.Computer.Registry.GetValue as Windows answers it: Nothing where the key does not
' exist (Mono gives the default there), else the value or, where it is missing, the default.
' The program reads HKEY_LOCAL_MACHINE alone. Compiled in only when not built on Windows.
Namespace My

    Partial Friend Class MyComputer
        Public Shadows ReadOnly Property Registry As New RegistryStandIn
    End Class

    Friend Class RegistryStandIn
        Public Function GetValue(ByVal keyName As String, ByVal valueName As String, ByVal defaultValue As Object) As Object
            Using key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(keyName.Substring(keyName.IndexOf("\"c) + 1))
                If key Is Nothing Then Return Nothing
                Return key.GetValue(valueName, defaultValue)
            End Using
        End Function
    End Class
End Namespace
