''' <summary>
''' Reads the program's settings under HKEY_LOCAL_MACHINE.
''' </summary>
Public Class RegClass

    Public ReadOnly RegPathDefault As String = "SOFTWARE\Trius\TeliMan\"

    ''' <summary>
    ''' Returns sDefault when the key or the value is missing.
    ''' </summary>
    Public Function GetKeyStringHKLM(ByVal sPath As String, ByVal sName As String, ByVal sDefault As String) As String
        Try
            Using k As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(sPath)
                If k Is Nothing Then Return sDefault
                Return CStr(k.GetValue(sName, sDefault))
            End Using
        Catch ex As Exception
            ErrLog.ErrorAction("RegClass.GetKeyStringHKLM " & ex.ToString)
            Return sDefault
        End Try
    End Function

End Class
