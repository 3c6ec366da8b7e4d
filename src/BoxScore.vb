Imports System.Runtime.Serialization.Json
Imports System.Text
Imports System.Xml

''' <summary>
''' Read-only view of a GameStats JSON packet: players, lineups and team scores.
''' <para>
''' The JSON is converted to XML with the JSON reader. Player statistics are
''' read from <c>gameStatState/players</c>, lineups and team totals from
''' <c>lineups/HOME</c> and <c>lineups/AWAY</c>.
''' </para>
''' </summary>
Public Class BoxScore

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Players keyed by playerId (case-insensitive). Entries deserialize with
    ''' <c>DataContractJsonSerializer</c>.
    ''' </summary>
    Public Property Players As Dictionary(Of String, PlayerStats)

    ''' <summary>
    ''' Home-side lineup. Only occupied slots are emitted, in document order.
    ''' </summary>
    Public Property HomeLineup As List(Of BoxScoreLineupSlot)

    ''' <summary>
    ''' Away-side lineup. Mirrors <see cref="HomeLineup"/>.
    ''' </summary>
    Public Property AwayLineup As List(Of BoxScoreLineupSlot)

    ''' <summary>
    ''' Home team R / H / E / LOB.
    ''' </summary>
    Public Property HomeScore As BoxScoreTeamScore

    ''' <summary>
    ''' Away team R / H / E / LOB.
    ''' </summary>
    Public Property AwayScore As BoxScoreTeamScore

    ''' <summary>
    ''' Parses a GameStats JSON payload into a <see cref="BoxScore"/>.
    ''' Returns an empty BoxScore when the input is empty or has no root;
    ''' sections missing from the packet stay empty.
    ''' </summary>
    Public Shared Function Parse(json As String) As BoxScore
        ' Every property is set up front so each early return below hands back non-null empty
        ' collections and zero scores.
        Dim result As New BoxScore With {
            .Players = New Dictionary(Of String, PlayerStats)(StringComparer.OrdinalIgnoreCase),
            .HomeLineup = New List(Of BoxScoreLineupSlot)(),
            .AwayLineup = New List(Of BoxScoreLineupSlot)(),
            .HomeScore = New BoxScoreTeamScore(),
            .AwayScore = New BoxScoreTeamScore()}

        ' Nothing and an empty string both give the empty result. Whitespace-only text goes on
        ' to the JSON reader.
        If String.IsNullOrEmpty(json) Then Return result

        ' Malformed JSON throws out of here rather than giving an empty result.
        Dim doc As XDocument = JsonToXml(json)
        If doc Is Nothing OrElse doc.Root Is Nothing Then Return result

        Dim gameStatState As XElement = doc.Root.Element("gameStatState")

        ' ---- players --------------------------------------------------
        Dim playersEl As XElement = gameStatState?.Element("players")
        If playersEl IsNot Nothing Then
            ' Any child counts, so players may arrive as array items or as object members.
            For Each item In playersEl.Elements()
                Dim id As String = item.Element("playerId")?.Value
                If String.IsNullOrEmpty(id) Then Continue For
                Dim statsEl As XElement = item.Element("stats")
                If statsEl Is Nothing Then Continue For
                Dim s As PlayerStats = DeserializeStats(statsEl)
                ' A later entry whose id matches ignoring case replaces the earlier one.
                ' Entries whose stats read back as Nothing are left out.
                If s IsNot Nothing Then result.Players(id) = s
            Next
        End If

        ' ---- lineups (top-level) + score (per-team) -------------------
        Dim lineups As XElement = doc.Root.Element("lineups")
        ' Without a lineups block, both sides keep the empty lineups and zero scores set
        ' above, with HasValues False.
        If lineups IsNot Nothing Then
            ' A missing HOME or AWAY element gives only that side an empty lineup and a
            ' default score.
            result.HomeLineup = ParseLineupSide(lineups.Element("HOME"))
            result.AwayLineup = ParseLineupSide(lineups.Element("AWAY"))
            result.HomeScore = ParseScoreSide(lineups.Element("HOME"))
            result.AwayScore = ParseScoreSide(lineups.Element("AWAY"))
        End If

        Return result
    End Function

    Private Shared Function ParseLineupSide(sideEl As XElement) As List(Of BoxScoreLineupSlot)
        Dim result As New List(Of BoxScoreLineupSlot)()
        If sideEl Is Nothing Then Return result

        Dim slotsEl As XElement = sideEl.Element("lineup")?.Element("slots")
        If slotsEl Is Nothing Then Return result

        For Each slot As XElement In slotsEl.Elements("item")
            Dim n As Integer
            ' Slots whose number is missing or not an integer are dropped. Numbers aren't
            ' range-checked or deduplicated, so two items with the same slot both appear.
            If Integer.TryParse(slot.Element("slot")?.Value, n) = False Then Continue For

            Dim occEl As XElement = slot.Element("occupants")
            If occEl Is Nothing Then Continue For

            ' Last occupant is the current player. Skip the slot if the
            ' occupants collection is present but empty.
            Dim current As XElement = occEl.Elements("item").LastOrDefault()
            If current Is Nothing Then Continue For

            Dim pid As String = current.Element("playerId")?.Value
            ' When the last occupant has no id, the whole slot is dropped. Earlier occupants
            ' are not used instead.
            If String.IsNullOrEmpty(pid) Then Continue For

            ' A missing role leaves IsSub False, and the SUB comparison ignores case.
            Dim roleStr As String = current.Element("role")?.Value
            result.Add(New BoxScoreLineupSlot With {
                .Slot = n,
                .PlayerId = pid,
                .IsSub = String.Equals(roleStr, "SUB", StringComparison.OrdinalIgnoreCase)})
        Next

        Return result
    End Function

    Private Shared Function ParseScoreSide(sideEl As XElement) As BoxScoreTeamScore
        Dim t As New BoxScoreTeamScore()
        Dim scoreEl As XElement = sideEl?.Element("score")
        ' HasValues stays False only when the score element itself is absent.
        If scoreEl Is Nothing Then Return t
        t.Runs = ReadInt(scoreEl, "runs")
        t.Hits = ReadInt(scoreEl, "hits")
        t.Errors = ReadInt(scoreEl, "errors")
        t.Lob = ReadInt(scoreEl, "lob")
        ' This is set even when every field was missing or unparseable, so all-zero totals
        ' with HasValues True are possible.
        t.HasValues = True
        Return t
    End Function

    Private Shared Function ReadInt(parent As XElement, name As String) As Integer
        Dim v As Integer
        ' Missing, decimal or out-of-Int32-range text all read as 0, the same as a real zero.
        If Integer.TryParse(parent.Element(name)?.Value, v) Then Return v
        Return 0
    End Function

    ' JSON -> XML with the JSON reader; depth limited to 256, sizes unlimited.
    Private Shared Function JsonToXml(json As String) As XDocument
        ' Sizes are opened to Integer.MaxValue so long packets aren't rejected by the reader's
        ' much smaller default quotas. Nesting past 256 levels still throws.
        Dim quotas = New XmlDictionaryReaderQuotas With {
            .MaxDepth = 256,
            .MaxStringContentLength = Integer.MaxValue,
            .MaxArrayLength = Integer.MaxValue,
            .MaxBytesPerRead = Integer.MaxValue,
            .MaxNameTableCharCount = Integer.MaxValue}
        Using reader As XmlReader = JsonReaderWriterFactory.CreateJsonReader(System.Text.Encoding.UTF8.GetBytes(json), quotas)
            ' The document is fully loaded before the reader is disposed, so returning from
            ' inside Using is fine.
            Return XDocument.Load(reader)
        End Using
    End Function

    ' DataContractJsonSerializer: wrap the `<stats>` element's content
    ' in <root> so the serializer sees PlayerStats as the root type.
    Private Shared Function DeserializeStats(statsEl As XElement) As PlayerStats
        ' The copied attributes carry the JSON reader's type markers, which the serializer
        ' reads from the new root.
        Dim wrapped As New XElement("root", statsEl.Attributes(), statsEl.Nodes())
        Using r As XmlReader = wrapped.CreateReader()
            Dim ser As New DataContractJsonSerializer(GetType(PlayerStats))
            ' A stats value the serializer can't map to PlayerStats throws. Nothing here
            ' catches it, so the whole Parse fails.
            Return CType(ser.ReadObject(r), PlayerStats)
        End Using
    End Function
End Class

''' <summary>
''' One slot in a team's lineup, holding the slot's last occupant.
''' IsSub is True when that occupant's role is "SUB".
''' </summary>
Public Class BoxScoreLineupSlot
    Public Property Slot As Integer
    Public Property PlayerId As String
    Public Property IsSub As Boolean
End Class

''' <summary>
''' R / H / E / LOB totals for one team as reported in the lineups block of
''' the GS packet. HasValues is True when that team's score element was
''' present in the packet.
''' </summary>
Public Class BoxScoreTeamScore
    Public Property Runs As Integer
    Public Property Hits As Integer
    Public Property Errors As Integer
    Public Property Lob As Integer
    Public Property HasValues As Boolean
End Class
