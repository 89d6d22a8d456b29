''' <summary>
''' One caller looked up in a reference phone book. NumToFind is the number searched for.
''' </summary>
Public Class RefContact

    Public NumToFind As String = ""
    Public PhoneNumber As String = ""
    Public CompletePhoneNumber As String = ""
    Public FirstName As String = ""
    Public LastName As String = ""
    Public Company As String = ""
    Public Database As String = ""

    ''' <summary>
    ''' The five list columns in header order, separated by tabs, as frmMain.AddContact splits it.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return CompletePhoneNumber & vbTab & FirstName & vbTab & LastName & vbTab & Company & vbTab & Database
    End Function

End Class
