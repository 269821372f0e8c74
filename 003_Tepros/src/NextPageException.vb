''' <summary>
''' Distinct ApplicationException type with a message, catchable apart from other exceptions.
''' </summary>
Public Class NextPageException : Inherits ApplicationException
    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub
End Class
