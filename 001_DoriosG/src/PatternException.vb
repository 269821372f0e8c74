''' <summary>
''' Carries only a message, so callers tell it apart by type.
''' </summary>
Public Class PatternException
    Inherits System.ApplicationException

    Public Sub New(ByVal Message As String)
        MyBase.New(Message)
    End Sub

End Class
