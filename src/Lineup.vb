' Deserializes a lineup document whose top-level HOME and AWAY keys each hold one side. Each side
' carries a payload of numbered slots, and each slot carries a player id, a position and an
' optional nested player record. Parse is the only entry point and returns the whole tree in one
' deserialization call.
Imports System.Runtime.Serialization
Imports System.IO

<DataContract>
Public Class Lineup
    ''' <summary>
    ''' The JSON keys here are upper-case, and matching is case-sensitive, so lower-case home or
    ''' away keys leave these properties Nothing.
    ''' </summary>
    <DataMember(Name:="HOME")> Public Property Home As LineupSide
    <DataMember(Name:="AWAY")> Public Property Away As LineupSide

    Public Shared Function Parse(json As String) As Lineup
        ' Unlike Game.ParseList, empty input returns Nothing, so callers must check for Nothing
        ' before reading Home or Away.
        If String.IsNullOrEmpty(json) Then Return Nothing
        Using ms As New MemoryStream(System.Text.Encoding.UTF8.GetBytes(json))
            Dim ser As New Json.DataContractJsonSerializer(GetType(Lineup))
            Return CType(ser.ReadObject(ms), Lineup)
        End Using
    End Function
End Class

<DataContract>
Public Class LineupSide
    <DataMember(Name:="gameId")> Public Property GameId As String
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="payload")> Public Property Payload As LineupPayload
    <DataMember(Name:="createdIso")> Public Property CreatedIso As String
End Class

<DataContract>
Public Class LineupPayload
    <DataMember(Name:="teamSide")> Public Property TeamSide As String
    ''' <summary>
    ''' Slots stays Nothing when the payload has no slots key.
    ''' </summary>
    <DataMember(Name:="slots")> Public Property Slots As List(Of LineupSlot)
End Class

<DataContract>
Public Class LineupSlot
    <DataMember(Name:="slot")> Public Property Slot As Integer
    ''' <summary>
    ''' This maps the snake_case key player_id, while the nested player record uses a separate
    ''' camelCase playerId key; the two are read independently.
    ''' </summary>
    <DataMember(Name:="player_id")> Public Property PlayerId As String
    <DataMember(Name:="position")> Public Property Position As String
    <DataMember(Name:="player")> Public Property Player As LineupSlotPlayer
End Class

<DataContract>
Public Class LineupSlotPlayer
    <DataMember(Name:="playerId")> Public Property PlayerId As String
    <DataMember(Name:="firstName")> Public Property FirstName As String
    <DataMember(Name:="lastName")> Public Property LastName As String
    ''' <summary>
    ''' A missing jerseyNumber becomes 0, which cannot be told apart from a real number 0.
    ''' </summary>
    <DataMember(Name:="jerseyNumber")> Public Property JerseyNumber As Integer
    <DataMember(Name:="throwsHand")> Public Property ThrowsHand As String
    <DataMember(Name:="bats")> Public Property Bats As String
    <DataMember(Name:="position")> Public Property Position As String
    <DataMember(Name:="notes")> Public Property Notes As String
    ''' <summary>
    ''' Stats are kept as Object and hold whatever value the serializer produced, with no typed
    ''' structure.
    ''' </summary>
    <DataMember(Name:="batterStats")> Public Property BatterStats As Object
    <DataMember(Name:="pitcherStats")> Public Property PitcherStats As Object
End Class
