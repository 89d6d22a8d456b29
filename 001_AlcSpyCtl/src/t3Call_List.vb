''' <summary>
''' Hashtable subclass that only adds a constructor calling the base one.
''' </summary>
Public Class t3Call_List
    Inherits System.Collections.Hashtable
    Public Sub New()
        MyBase.New()
    End Sub
End Class
