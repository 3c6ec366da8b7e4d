Imports System.IO
Imports System.Text
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json

''' <summary>
''' Live in-game snapshot: the HOME/AWAY-keyed team objects, the live count
''' (balls/strikes/outs/inning), the base-occupancy booleans, the current
''' batter / pitcher, and the linescore.
''' </summary>
<DataContract>
Public Class Latest
    ''' <summary>
    ''' Each nested object is Nothing when its key is absent or null, so callers must check it
    ''' before reaching into it.
    ''' </summary>
    <DataMember(Name:="teams")> Public Property Teams As LatestTeams
    <DataMember(Name:="baseState")> Public Property BaseState As LatestBaseState
    <DataMember(Name:="gameStatus")> Public Property GameStatus As LatestGameStatus
    <DataMember(Name:="linescore")> Public Property Linescore As LatestLinescore
    <DataMember(Name:="batter")> Public Property Batter As LatestPlayer
    <DataMember(Name:="pitcher")> Public Property Pitcher As LatestPlayer
    ''' <summary>
    ''' Name of the on-deck batter. Absent from the wire when
    ''' null (<c>EmitDefaultValue = False</c>), so callers can treat a
    ''' missing key as null.
    ''' </summary>
    <DataMember(Name:="onDeck", EmitDefaultValue:=False)> Public Property OnDeck As String
    ''' <summary>
    ''' Id of the on-deck batter. Absent from the wire when
    ''' null (<c>EmitDefaultValue = False</c>), so callers can treat a
    ''' missing key as null.
    ''' </summary>
    <DataMember(Name:="onDeckId", EmitDefaultValue:=False)> Public Property OnDeckId As String
    <DataMember(Name:="status")> Public Property Status As String

    ''' <summary>
    ''' DataContractJsonSerializer creates instances without running this constructor, so
    ''' defaults set here would not reach parsed objects.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Parses a latest-snapshot JSON blob with the built-in .NET
    ''' DataContractJsonSerializer. Returns Nothing for empty input.
    ''' </summary>
    Public Shared Function Parse(json As String) As Latest
        ' Unlike BoxScore.Parse, empty input gives Nothing here rather than an empty object.
        If String.IsNullOrEmpty(json) Then Return Nothing
        Using ms As New MemoryStream(System.Text.Encoding.UTF8.GetBytes(json))
            Dim ser As New DataContractJsonSerializer(GetType(Latest))
            ' Malformed JSON throws. Keys with no matching DataMember are ignored.
            Return CType(ser.ReadObject(ms), Latest)
        End Using
    End Function
End Class

''' <summary>
''' HOME / AWAY team summaries. The wire keys are "AWAY" and "HOME" in
''' upper case, so DataMember names are pinned explicitly rather than
''' derived from the property name.
''' </summary>
<DataContract>
Public Class LatestTeams
    <DataMember(Name:="AWAY")> Public Property Away As LatestTeam
    <DataMember(Name:="HOME")> Public Property Home As LatestTeam
End Class

<DataContract>
Public Class LatestTeam
    <DataMember(Name:="id")> Public Property Id As String
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="shortName")> Public Property ShortName As String
    ''' <summary>
    ''' An absent total reads as 0, the same as a real zero. Only LatestRunsByInning keeps
    ''' absence apart.
    ''' </summary>
    <DataMember(Name:="runs")> Public Property Runs As Integer
    <DataMember(Name:="hits")> Public Property Hits As Integer
    <DataMember(Name:="errors")> Public Property Errors As Integer
    <DataMember(Name:="lob")> Public Property Lob As Integer
End Class

''' <summary>
''' Base occupancy for first, second and third base.
''' </summary>
<DataContract>
Public Class LatestBaseState
    ''' <summary>
    ''' An absent base reads as False, the same as an empty base.
    ''' </summary>
    <DataMember(Name:="B1")> Public Property B1 As Boolean
    <DataMember(Name:="B2")> Public Property B2 As Boolean
    <DataMember(Name:="B3")> Public Property B3 As Boolean
End Class

<DataContract>
Public Class LatestGameStatus
    ''' <summary>
    ''' Values are taken as sent, with no range check on balls, strikes or outs.
    ''' </summary>
    <DataMember(Name:="balls")> Public Property Balls As Integer
    <DataMember(Name:="strikes")> Public Property Strikes As Integer
    <DataMember(Name:="outs")> Public Property Outs As Integer
    <DataMember(Name:="currentInning")> Public Property CurrentInning As Integer
    <DataMember(Name:="inningHalf")> Public Property InningHalf As String
End Class

<DataContract>
Public Class LatestLinescore
    <DataMember(Name:="AWAY")> Public Property Away As LatestLinescoreSide
    <DataMember(Name:="HOME")> Public Property Home As LatestLinescoreSide
End Class

<DataContract>
Public Class LatestLinescoreSide
    <DataMember(Name:="runsByInning")> Public Property RunsByInning As LatestRunsByInning
    ''' <summary>
    ''' Total and FinalScore are read as sent and are not computed from the inning runs.
    ''' </summary>
    <DataMember(Name:="total")> Public Property Total As Integer
    <DataMember(Name:="finalScore")> Public Property FinalScore As Integer
End Class

<DataContract>
Public Class LatestRunsByInning
    ' Nullable so the JSON deserializer leaves the inning Nothing when the
    ' upstream didn't populate (or nulled) it, keeping "absent" distinct
    ' from "present but 0".
    <DataMember(Name:="I1")> Public Property Inning1 As Integer?
    <DataMember(Name:="I2")> Public Property Inning2 As Integer?
    <DataMember(Name:="I3")> Public Property Inning3 As Integer?
    <DataMember(Name:="I4")> Public Property Inning4 As Integer?
    <DataMember(Name:="I5")> Public Property Inning5 As Integer?
    <DataMember(Name:="I6")> Public Property Inning6 As Integer?
    <DataMember(Name:="I7")> Public Property Inning7 As Integer?
    <DataMember(Name:="I8")> Public Property Inning8 As Integer?
    ''' <summary>
    ''' Only innings 1 to 9 are mapped. Keys for later innings, such as I10, are dropped on
    ''' read.
    ''' </summary>
    <DataMember(Name:="I9")> Public Property Inning9 As Integer?
End Class
