' Defines data-contract types for a game export (game, teams, latest player stats) and turns an
' ExportData graph into JSON or XML text. Serialize runs the JSON serializer, then rewrites bare
' numeric slash-line values as quoted strings. SerializeXml runs the DataContract XML serializer
' and reloads the output as an XDocument. It then rebuilds the tree through CleanElement with
' lowercase, namespace-free names and reformats slash-line fields under seasonalBattingStats/RATES
' before writing indented UTF-8. Both paths share FormatSlashLine and _slashLineFields, so a value
' is rendered the same way in either format.
Imports System
Imports System.Runtime.Serialization
Imports System.Net.Http
Imports System.Text
Imports System.Collections.Generic

''' <summary>
''' Represents a player with current-game and season stats
''' </summary>
<DataContract()>
Public Class LatestPlayer
    <DataMember(Name:="playerId")>
    Public Property PlayerId As String
    <DataMember(Name:="firstName")>
    Public Property FirstName As String
    <DataMember(Name:="lastName")>
    Public Property LastName As String
    <DataMember(Name:="jerseyNumber")>
    Public Property JerseyNumber As Integer
    <DataMember(Name:="throwsHand")>
    Public Property ThrowsHand As String
    <DataMember(Name:="bats")>
    Public Property Bats As String
    <DataMember(Name:="position")>
    Public Property Position As String
    <DataMember(Name:="notes")>
    Public Property Notes As String

    ''' <summary>
    ''' Roster identifier matching the convention "First Last [PlayerIdPrefix]",
    ''' where the prefix is the part of PlayerId before the first dash.
    ''' </summary>
    <DataMember(Name:="rosterId", EmitDefaultValue:=False)>
    Public Property RosterID As String
        Get
            ' Null names interpolate as empty, and Trim removes the spare space when one is
            ' missing, so only LastName "Ruiz" gives "Ruiz".
            Dim name As String = $"{FirstName} {LastName}".Trim()
            Dim pid As String = If(PlayerId, "")
            Dim dash As Integer = pid.IndexOf("-"c)
            ' The test is dash > 0 rather than >= 0, so an id that starts with a dash, or has
            ' none, is used whole. For example, FirstName "Ana", LastName "Ruiz" and PlayerId
            ' "AR12-7" give "Ana Ruiz [AR12]", and a null PlayerId gives "Ana Ruiz []".
            Dim [alias] As String = If(dash > 0, pid.Substring(0, dash), pid)
            Return $"{name} [{[alias]}]"
        End Get
        Set(value As String)
            ' No backing store; value is ignored, property is derived.
        End Set
    End Property

    ''' <summary>
    ''' EmitDefaultValue False leaves a stat block out of the output when it is Nothing, so a player
    ''' with only batting stats has no pitcherStats member.
    ''' </summary>
    <DataMember(Name:="batterStats", EmitDefaultValue:=False)>
    Public Property BatterStats As LatestBatterStats

    <DataMember(Name:="pitcherStats", EmitDefaultValue:=False)>
    Public Property PitcherStats As LatestPitcherStats
End Class

<DataContract()>
Public Class LatestBatterStats
    ''' <summary>
    ''' Current-game and season figures share one line type, so a field added to
    ''' LatestBatterStatLine appears in both.
    ''' </summary>
    <DataMember(Name:="currentGame")>
    Public Property CurrentGame As LatestBatterStatLine
    <DataMember(Name:="season")>
    Public Property Season As LatestBatterStatLine
End Class

<DataContract()>
Public Class LatestBatterStatLine
    ''' <summary>
    ''' Rate stats are held as strings and counting stats as integers, so rates are written exactly
    ''' as supplied unless the slash-line passes reformat them.
    ''' </summary>
    <DataMember(Name:="avg")>
    Public Property Avg As String
    <DataMember(Name:="obp")>
    Public Property Obp As String
    <DataMember(Name:="ops")>
    Public Property Ops As String
    <DataMember(Name:="slg")>
    Public Property Slg As String
    <DataMember(Name:="hr")>
    Public Property Hr As Integer
    <DataMember(Name:="rbi")>
    Public Property Rbi As Integer
End Class

<DataContract()>
Public Class LatestPitcherStats
    <DataMember(Name:="currentGame")>
    Public Property CurrentGame As LatestPitcherStatLine
    <DataMember(Name:="season")>
    Public Property Season As LatestPitcherStatLine
End Class

<DataContract()>
Public Class LatestPitcherStatLine
    <DataMember(Name:="era")>
    Public Property Era As String
    <DataMember(Name:="ip")>
    Public Property Ip As String
    <DataMember(Name:="k")>
    Public Property K As Integer
    <DataMember(Name:="bb")>
    Public Property Bb As Integer
    <DataMember(Name:="sv")>
    Public Property Sv As Integer
    <DataMember(Name:="whip")>
    Public Property Whip As String
    <DataMember(Name:="w")>
    Public Property W As Integer
    <DataMember(Name:="l")>
    Public Property L As Integer
End Class

''' <summary>
''' Root format for file export.
''' </summary>
<DataContract()>
Public Class ExportData
    <DataMember(Name:="game", EmitDefaultValue:=False)>
    Public Property Game As ExportGame

    ''' <summary>
    ''' Serializes ExportData to JSON, formatting numeric slash-line values.
    ''' </summary>
    Public Shared Function Serialize(data As ExportData) As String
        Dim json As String
        Using ms As New System.IO.MemoryStream()
            ' The serializer writes UTF-8 bytes to the stream, and those bytes are decoded back to
            ' a string before the regex pass.
            Dim serializer As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(ExportData))
            serializer.WriteObject(ms, data)
            json = Encoding.UTF8.GetString(ms.ToArray())
        End Using
        Return FormatSlashLineJson(json)
    End Function

    ' Numeric slash-line values become quoted strings with the same ".000" formatting as XML.
    Private Shared ReadOnly _slashLineFields As String() = {"AVG", "OBP", "SLG"}

    Private Shared Function FormatSlashLineJson(json As String) As String
        For Each field In _slashLineFields
            ' The pattern matches a quoted key followed by an unquoted, optionally signed number,
            ' and the match is case-sensitive. Values that are already quoted don't match, so
            ' running the pass twice changes nothing. For example, "AVG":0.318 becomes
            ' "AVG":".318".
            Dim pattern As String = """" & field & """:\s*(-?\d+(?:\.\d+)?)"
            json = Text.RegularExpressions.Regex.Replace(json,
                pattern,
                Function(m) """" & field & """:""" & FormatSlashLine(m.Groups(1).Value) & """")
        Next
        Return json
    End Function

    Private Shared Sub FormatSeasonalBattingRates(root As System.Xml.Linq.XElement)
        ' seasonalBattingStats/RATES carry the slash line values in standard baseball decimal notation.
        If root Is Nothing Then Exit Sub
        ' NameIs must compare without regard to case, because CleanElement has already lowercased
        ' every name, so the element written as RATES is now rates.
        Dim seasonalRates = root.Descendants() _
            .Where(Function(e) NameIs(e, "RATES") AndAlso e.Parent IsNot Nothing AndAlso NameIs(e.Parent, "seasonalBattingStats")) _
            .ToList()
        For Each rates In seasonalRates
            For Each field In rates.Elements()
                ' Empty values are skipped, and unparseable ones pass through unchanged via
                ' FormatSlashLine.
                If _slashLineFields.Any(Function(n) NameIs(field, n)) AndAlso Not String.IsNullOrEmpty(field.Value) Then
                    field.Value = FormatSlashLine(field.Value)
                End If
            Next
        Next
    End Sub

    Private Shared Function NameIs(e As System.Xml.Linq.XElement, localName As String) As Boolean
        Return String.Equals(e.Name.LocalName, localName, StringComparison.OrdinalIgnoreCase)
    End Function

    Private Shared Function FormatSlashLine(raw As String) As String
        ' Drop the leading zero here: consumers of exported slash lines expect values to look like ".318".
        Dim value As Double
        If Double.TryParse(raw, System.Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, value) Then
            ' The ".000" custom format rounds to three decimals and drops the integer zero: 0.25
            ' gives ".250", 1 gives "1.000" and -0.5 gives "-.500". Invariant culture keeps the
            ' dot separator whatever the machine's locale.
            Return value.ToString(".000", Globalization.CultureInfo.InvariantCulture)
        End If
        ' Text that isn't a number, such as "---", is returned as is.
        Return raw
    End Function

    ''' <summary>
    ''' Serializes ExportData to clean XML so file output avoids DataContract debris.
    ''' </summary>
    Public Shared Function SerializeXml(data As ExportData) As String
        Dim exportDoc As System.Xml.Linq.XDocument
        Using rawStream As New System.IO.MemoryStream()
            Using rawWriter As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(rawStream)
                Dim serializer As New System.Runtime.Serialization.DataContractSerializer(GetType(ExportData))
                serializer.WriteObject(rawWriter, data)
            End Using
            ' The inner Using disposes the writer first, which flushes it into the stream. Only
            ' after that is the position rewound so Load reads from the start.
            rawStream.Position = 0
            exportDoc = System.Xml.Linq.XDocument.Load(rawStream)
        End Using

        Dim cleanDoc = New System.Xml.Linq.XDocument(
            New System.Xml.Linq.XDeclaration("1.0", "utf-8", Nothing),
            CleanElement(exportDoc.Root))
        FormatSeasonalBattingRates(cleanDoc.Root)

        Dim xmlSettings As New System.Xml.XmlWriterSettings() With {
            .Indent = True,
            .Encoding = New System.Text.UTF8Encoding(False)
        }
        Using ms As New System.IO.MemoryStream()
            Using writer As System.Xml.XmlWriter = System.Xml.XmlWriter.Create(ms, xmlSettings)
                cleanDoc.Save(writer)
            End Using
            Return System.Text.Encoding.UTF8.GetString(ms.ToArray())
        End Using
    End Function

    Private Shared Function CleanElement(source As System.Xml.Linq.XElement) As System.Xml.Linq.XElement
        ' Elements carrying namespaced attributes, such as nil markers, are dropped.
        For Each attr In source.Attributes()
            ' Any namespaced attribute, such as the i:nil marker DataContractSerializer writes for
            ' null members, drops this element and its whole subtree. The caller skips the Nothing
            ' that comes back.
            If Not attr.IsNamespaceDeclaration AndAlso attr.Name.Namespace <> System.Xml.Linq.XNamespace.None Then
                Return Nothing
            End If
        Next

        ' Only the lowercased local name is kept, so the serializer's namespace never reaches the
        ' output.
        Dim element As New System.Xml.Linq.XElement(source.Name.LocalName.ToLowerInvariant())
        For Each attr In source.Attributes()
            If Not attr.IsNamespaceDeclaration AndAlso attr.Name.Namespace = System.Xml.Linq.XNamespace.None Then
                ' Attribute names are lowercased too, so two attributes that differ only in case
                ' would collide and Add would throw.
                element.Add(New System.Xml.Linq.XAttribute(attr.Name.LocalName.ToLowerInvariant(), attr.Value))
            End If
        Next

        If source.HasElements Then
            For Each child In source.Elements()
                Dim cleanChild = CleanElement(child)
                If cleanChild IsNot Nothing Then element.Add(cleanChild)
            Next
        Else
            ' A leaf element copies its text. An element with child elements keeps only those
            ' children, so any text mixed in beside them is lost.
            element.Value = source.Value
        End If

        Return element
    End Function
End Class

<DataContract()>
Public Class ExportGame
    <DataMember(Name:="gameGuid")>
    Public Property GameGuid As String
    <DataMember(Name:="homeTeam", EmitDefaultValue:=False)>
    Public Property HomeTeam As ExportTeam
    <DataMember(Name:="awayTeam", EmitDefaultValue:=False)>
    Public Property AwayTeam As ExportTeam
    ''' <summary>
    ''' Latest is omitted when Nothing, and so is each team member.
    ''' </summary>
    <DataMember(Name:="latest", EmitDefaultValue:=False)>
    Public Property Latest As Latest
End Class

<DataContract()>
Public Class ExportTeam
    <DataMember(Name:="id")>
    Public Property Id As String
    <DataMember(Name:="name")>
    Public Property Name As String
    <DataMember(Name:="roster")>
    Public Property Roster As List(Of Player)
End Class
