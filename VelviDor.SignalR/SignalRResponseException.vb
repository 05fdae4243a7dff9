' An HTTP status the preview server answered instead of opening the hub link (401 when the user is refused).
Public Class SignalRResponseException
    Inherits Exception

    Public ReadOnly Property StatusCode As HttpStatusCode

    Public Sub New(ByVal StatusCode As HttpStatusCode, ByVal InnerException As Exception)
        MyBase.New(String.Format("Il server di anteprima ha risposto {0} ({1})", CInt(StatusCode), StatusCode), InnerException)
        Me.StatusCode = StatusCode
    End Sub
End Class
