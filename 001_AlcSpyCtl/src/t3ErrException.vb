''' <summary>
''' Exception subclass adding a public Message field; its constructor sets nothing.
''' </summary>
Public Class t3ErrException
    Inherits System.Exception

    Public Message As String

    Public Sub New()

    End Sub

End Class
