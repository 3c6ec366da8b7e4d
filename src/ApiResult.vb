''' <summary>
''' One reply from ApiClient.GetAsync. StatusCode 0 means no HTTP reply came back: ReasonPhrase
''' then holds the failure and Body its detail.
''' </summary>
Public Class ApiResult
    Public Property StatusCode As Integer
    Public Property ReasonPhrase As String
    Public Property ElapsedMs As Long
    Public Property Url As String
    Public Property Body As String

    Public ReadOnly Property IsSuccess As Boolean
        Get
            Return StatusCode >= 200 AndAlso StatusCode <= 299
        End Get
    End Property
End Class
