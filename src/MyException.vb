''' <summary>
''' Exception type with message-only constructors, adding no members of its own.
''' </summary>
Public Class MyException
    Inherits Exception

    Public Sub New()
        ' Call the base class constructor.
        MyBase.New()
    End Sub

    Public Sub New(ByVal message As String)
        ' Call the base class constructor with the specified message.
        MyBase.New(message)
    End Sub

End Class
