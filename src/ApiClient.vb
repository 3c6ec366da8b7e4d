Imports System.Net.Http
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Xml

''' <summary>
''' GET requests to the league-statistics service. Each environment's base address is a setting
''' (DevBaseUrl, StagingBaseUrl, ProdBaseUrl).
''' </summary>
Public Class ApiClient

    ''' <summary>
    ''' Form1 casts its environment combo index to this, so the order must stay Dev, Staging, Prod.
    ''' </summary>
    Public Enum ApiEnvironment
        Dev
        Staging
        Prod
    End Enum

    Private Shared ReadOnly _http As New HttpClient()

    Public Shared Function BaseUrlFor(env As ApiEnvironment) As String
        Return CStr(My.Settings(env.ToString() & "BaseUrl")).TrimEnd("/"c)
    End Function

    ''' <summary>
    ''' Never throws: a transport failure gives StatusCode 0, its message as ReasonPhrase and the
    ''' innermost reason in Body.
    ''' </summary>
    Public Shared Async Function GetAsync(env As ApiEnvironment, path As String) As Task(Of ApiResult)
        Dim result As New ApiResult With {.Url = BaseUrlFor(env) & path}
        Dim watch = Stopwatch.StartNew()
        Try
            Using response = Await _http.GetAsync(result.Url)
                result.Body = Await response.Content.ReadAsStringAsync()
                result.StatusCode = CInt(response.StatusCode)
                result.ReasonPhrase = response.ReasonPhrase
            End Using
        Catch ex As Exception
            result.StatusCode = 0
            result.ReasonPhrase = ex.Message
            result.Body = ex.GetBaseException().Message
        End Try
        result.ElapsedMs = watch.ElapsedMilliseconds
        Return result
    End Function

    ''' <summary>
    ''' The same JSON, indented. Values are copied as their text, so strings such as ".318" stay as
    ''' they are. Text that is not JSON throws.
    ''' </summary>
    Public Shared Function PrettyJson(json As String) As String
        Dim root As XElement
        Using reader = JsonReaderWriterFactory.CreateJsonReader(Encoding.UTF8.GetBytes(json), XmlDictionaryReaderQuotas.Max)
            root = XElement.Load(reader)
        End Using
        ' A JSON null loads as an element with empty text, which the JSON writer refuses to write.
        For Each e In root.DescendantsAndSelf().Where(Function(x) CStr(x.Attribute("type")) = "null").ToList()
            e.RemoveNodes()
        Next
        Using ms As New IO.MemoryStream()
            Using writer = JsonReaderWriterFactory.CreateJsonWriter(ms, New UTF8Encoding(False), False, True, "  ")
                root.WriteTo(writer)
            End Using
            Return Encoding.UTF8.GetString(ms.ToArray())
        End Using
    End Function

End Class
