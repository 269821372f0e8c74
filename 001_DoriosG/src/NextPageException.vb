''' <summary>
''' Holds only a message; its type alone sets it apart.
''' </summary>
Public Class NextPageException
    Inherits System.ApplicationException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
