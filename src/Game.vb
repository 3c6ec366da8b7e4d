' Maps JSON game records onto objects and turns a JSON array of them into a list. ParseList
' deserializes the whole array with DataContractJsonSerializer, and the serializer fills the
' nested GameTeamRef, GameSeasonRef and GameInfo objects from the keys named in each DataMember
' attribute. HomeTeamId and AwayTeamId read through the nested team objects and return Nothing
' when a team is absent. The ToString overrides give display text and fall back to an empty
' string.
Imports System.Runtime.Serialization
Imports System.IO

<DataContract>
Public Class Game
    ''' <summary>
    ''' The serializer matches on each DataMember Name, which must equal the JSON key exactly, case
    ''' included; the property name itself plays no part in matching.
    ''' </summary>
    <DataMember(Name:="gameGuid")> Public Property GameGuid As String
    <DataMember(Name:="homeTeam")> Public Property HomeTeam As GameTeamRef
    <DataMember(Name:="awayTeam")> Public Property AwayTeam As GameTeamRef
    <DataMember(Name:="season")> Public Property Season As GameSeasonRef
    <DataMember(Name:="scheduledDate")> Public Property ScheduledDate As String
    ''' <summary>
    ''' A missing sportId key leaves the Integer default of 0.
    ''' </summary>
    <DataMember(Name:="sportId")> Public Property SportId As Integer
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="gameInfo")> Public Property GameInfo As GameInfo
    <DataMember(Name:="leagueId")> Public Property LeagueId As String
    <DataMember(Name:="leagueName")> Public Property LeagueName As String
    <DataMember(Name:="gameStatusId")> Public Property GameStatusId As Integer
    <DataMember(Name:="innings")> Public Property Innings As Integer

    ''' <summary>
    ''' Returns Nothing instead of throwing when the JSON had no homeTeam object.
    ''' </summary>
    Public ReadOnly Property HomeTeamId As String
        Get
            If HomeTeam Is Nothing Then Return Nothing
            Return HomeTeam.Id
        End Get
    End Property

    Public ReadOnly Property AwayTeamId As String
        Get
            If AwayTeam Is Nothing Then Return Nothing
            Return AwayTeam.Id
        End Get
    End Property

    ''' <summary>
    ''' Null or empty input yields an empty list rather than Nothing, so callers can loop over the
    ''' result directly; malformed JSON makes ReadObject throw.
    ''' </summary>
    Public Shared Function ParseList(json As String) As List(Of Game)
        If String.IsNullOrEmpty(json) Then Return New List(Of Game)()
        ' The string is encoded as UTF-8 bytes because the serializer reads from a stream; the
        ' Using block disposes the stream after the return value is produced.
        Using ms As New MemoryStream(System.Text.Encoding.UTF8.GetBytes(json))
            Dim ser As New Json.DataContractJsonSerializer(GetType(List(Of Game)))
            Return CType(ser.ReadObject(ms), List(Of Game))
        End Using
    End Function
End Class

<DataContract>
Public Class GameTeamRef
    <DataMember(Name:="id")> Public Property Id As String
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="teamColor")> Public Property TeamColor As String

    Public Overrides Function ToString() As String
        ' A missing name gives an empty string, so a control displaying the object shows a blank
        ' entry.
        Return If(Name, "")
    End Function
End Class

<DataContract>
Public Class GameSeasonRef
    <DataMember(Name:="id")> Public Property Id As String
    <DataMember(Name:="name")> Public Property Name As String

    Public Overrides Function ToString() As String
        Return If(Name, "")
    End Function
End Class

<DataContract>
Public Class GameInfo
    <DataMember(Name:="homePlateUmpire")> Public Property HomePlateUmpire As String
    <DataMember(Name:="firstBaseUmpire")> Public Property FirstBaseUmpire As String
    <DataMember(Name:="secondBaseUmpire")> Public Property SecondBaseUmpire As String
    <DataMember(Name:="thirdBaseUmpire")> Public Property ThirdBaseUmpire As String
    <DataMember(Name:="crewChief")> Public Property CrewChief As String
    <DataMember(Name:="location")> Public Property Location As String
    <DataMember(Name:="officialScorer")> Public Property OfficialScorer As String
    <DataMember(Name:="notes")> Public Property Notes As String
    <DataMember(Name:="temperature")> Public Property Temperature As String
    <DataMember(Name:="wind")> Public Property Wind As String
    ''' <summary>
    ''' Declared as Object, so callers must check the runtime type of whatever value the serializer
    ''' produced before using it.
    ''' </summary>
    <DataMember(Name:="weatherId")> Public Property WeatherId As Object

    Public Overrides Function ToString() As String
        Return If(Location, "")
    End Function
End Class
