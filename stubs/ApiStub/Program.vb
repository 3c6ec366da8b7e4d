' ApiStub: a stand-in for the league-statistics web service, so that galroNia can be tried and
' tested on one machine. It answers the GET routes that the program calls from one data file of
' leagues, seasons, teams, players, games, stat lines and per-game records, read again on every
' request, so the game can be changed while the program polls. Anything else is a 404.
'
' Usage: ApiStub.exe [listen prefix] [data file]
' Defaults: http://127.0.0.1:5080/ (the program's default base address) and data.json beside it.
Imports System.IO
Imports System.Net
Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Xml

Module Program

    Private ReadOnly Routes As String() = {
        "public/leagues",
        "public/leagues/*/teams",
        "public/leagues/*/seasons",
        "public/games",
        "public/teams/*/players",
        "public/games/*/lineup",
        "public/games/*/boxScore",
        "games/*/latest-score/internal",
        "player-stats/*/stat-line"}

    Sub Main(args As String())
        Dim prefix = If(args.Length > 0, args(0), "http://127.0.0.1:5080/")
        Dim dataFile = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.json"))

        Dim listener As New HttpListener()
        listener.Prefixes.Add(prefix)
        listener.Start()
        Console.WriteLine($"ApiStub listening on {prefix}, data from {dataFile}")

        Do
            Dim context = listener.GetContext()
            Dim status = 200
            Dim reply As XElement
            Try
                reply = Answer(context.Request, ReadJson(File.ReadAllBytes(dataFile)))
                If reply Is Nothing Then
                    status = 404
                    reply = ErrorReply("Not found: " & context.Request.Url.PathAndQuery)
                End If
            Catch ex As Exception
                status = 500
                reply = ErrorReply(ex.Message)
            End Try
            Console.WriteLine($"{context.Request.HttpMethod} {context.Request.Url.PathAndQuery} -> {status}")

            Dim body = WriteJson(reply)
            context.Response.StatusCode = status
            context.Response.ContentType = "application/json; charset=utf-8"
            context.Response.ContentLength64 = body.Length
            context.Response.OutputStream.Write(body, 0, body.Length)
            context.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' The reply for one request, picked from the data by the ids in the URL, or Nothing for a
    ''' route or an id that the data does not hold.
    ''' </summary>
    Private Function Answer(request As HttpListenerRequest, data As XElement) As XElement
        If request.HttpMethod <> "GET" Then Return Nothing
        Dim parts = request.Url.AbsolutePath.Trim("/"c).Split("/"c)
        Dim route = Routes.FirstOrDefault(Function(r) Matches(r.Split("/"c), parts))
        If route Is Nothing Then Return Nothing
        Dim star = Array.IndexOf(route.Split("/"c), "*")
        Dim id = If(star >= 0, parts(star), Nothing)

        Select Case route
            Case "public/leagues"
                Return List(Items(data, "leagues"))
            Case "public/leagues/*/teams", "public/leagues/*/seasons"
                If Not Holds(data, "leagues", id) Then Return Nothing
                Return List(Items(data, parts(3)).Where(Function(e) Field(e, "leagueId") = id))
            Case "public/games"
                Dim leagueId = request.QueryString("leagueId")
                Dim teamIds = If(request.QueryString("teamIds"), "").Split(","c)
                If Not Holds(data, "leagues", leagueId) Then Return Nothing
                Return List(Items(data, "games").Where(
                    Function(g) Field(g, "leagueId") = leagueId AndAlso
                                (teamIds.Contains(g.Element("homeTeam")?.Element("id")?.Value) OrElse
                                 teamIds.Contains(g.Element("awayTeam")?.Element("id")?.Value))))
            Case "public/teams/*/players"
                If Not Holds(data, "teams", id) Then Return Nothing
                Return List(Items(data, "players").Where(
                    Function(p) p.Element("teams").Elements().Any(Function(t) Field(t, "guid") = id)))
            Case "player-stats/*/stat-line"
                Return AsRoot(Items(data, "statLines").FirstOrDefault(Function(s) Field(s, "playerId") = id)?.Element("stats"))
            Case Else
                Dim game = Items(data, "gameData").FirstOrDefault(Function(g) Field(g, "gameGuid") = id)
                Dim record = If(route.EndsWith("/internal"), "latest", parts(3))
                Return AsRoot(game?.Element(record))
        End Select
    End Function

    Private Function Matches(route As String(), parts As String()) As Boolean
        If route.Length <> parts.Length Then Return False
        For i = 0 To route.Length - 1
            If route(i) <> "*" AndAlso route(i) <> parts(i) Then Return False
            If route(i) = "*" AndAlso parts(i).Length = 0 Then Return False
        Next
        Return True
    End Function

    Private Function Items(data As XElement, name As String) As IEnumerable(Of XElement)
        Return If(data.Element(name)?.Elements(), Enumerable.Empty(Of XElement)())
    End Function

    Private Function Holds(data As XElement, name As String, guid As String) As Boolean
        Return Items(data, name).Any(Function(e) Field(e, "guid") = guid)
    End Function

    Private Function Field(e As XElement, name As String) As String
        Return e.Element(name)?.Value
    End Function

    Private Function List(items As IEnumerable(Of XElement)) As XElement
        Return New XElement("root", New XAttribute("type", "array"), items)
    End Function

    Private Function AsRoot(e As XElement) As XElement
        If e Is Nothing Then Return Nothing
        Return New XElement("root", e.Attributes(), e.Nodes())
    End Function

    Private Function ErrorReply(message As String) As XElement
        Return New XElement("root", New XAttribute("type", "object"),
                            New XElement("error", New XAttribute("type", "string"), message))
    End Function

    ' JSON is read and written through the framework's JSON-to-XML mapping.
    Private Function ReadJson(bytes As Byte()) As XElement
        Using reader = JsonReaderWriterFactory.CreateJsonReader(bytes, XmlDictionaryReaderQuotas.Max)
            Return XElement.Load(reader)
        End Using
    End Function

    Private Function WriteJson(root As XElement) As Byte()
        Using ms As New MemoryStream()
            Using writer = JsonReaderWriterFactory.CreateJsonWriter(ms, New UTF8Encoding(False))
                root.WriteTo(writer)
            End Using
            Return ms.ToArray()
        End Using
    End Function

End Module
