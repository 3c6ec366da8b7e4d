' Turns a JSON array of season records into Season objects with DataContractJsonSerializer,
' binding each property to the camel-case key named in its DataMember.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.IO
Imports System.Text

<DataContract>
Public Class Season
    <DataMember(Name:="guid")> Public Property Guid As String
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="seasonTypeGuid")> Public Property SeasonTypeGuid As String
    <DataMember(Name:="seasonTypeName")> Public Property SeasonTypeName As String
    ''' <summary>
    ''' This is kept as the raw JSON string and is never parsed here, so callers must convert it to
    ''' a date themselves.
    ''' </summary>
    <DataMember(Name:="startDate")> Public Property StartDate As String
    <DataMember(Name:="alignmentGuid")> Public Property AlignmentGuid As String
    <DataMember(Name:="alignmentName")> Public Property AlignmentName As String
    <DataMember(Name:="gameSettingId")> Public Property GameSettingId As String
    <DataMember(Name:="active")> Public Property Active As Boolean

    Public Shared Function ParseList(json As String) As List(Of Season)
        ' Null or empty text yields an empty list instead of a serializer exception.
        If String.IsNullOrEmpty(json) Then Return New List(Of Season)()
        Using ms As New MemoryStream(Encoding.UTF8.GetBytes(json))
            Return CType(New DataContractJsonSerializer(GetType(List(Of Season))).ReadObject(ms), List(Of Season))
        End Using
    End Function
End Class
