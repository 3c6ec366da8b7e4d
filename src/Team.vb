' Turns a JSON array of team records into Team objects through DataContractJsonSerializer, binding
' each property to the camel-case key named in its DataMember.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.IO
Imports System.Text

<DataContract>
Public Class Team
    <DataMember(Name:="guid")> Public Property Guid As String
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="color")> Public Property Color As String
    <DataMember(Name:="shortName")> Public Property ShortName As String
    <DataMember(Name:="managerName")> Public Property ManagerName As String
    <DataMember(Name:="playerCount")> Public Property PlayerCount As Integer

    Public Shared Function ParseList(json As String) As List(Of Team)
        ' Null or empty text returns an empty list.
        If String.IsNullOrEmpty(json) Then Return New List(Of Team)()
        Using ms As New MemoryStream(Encoding.UTF8.GetBytes(json))
            ' Malformed JSON makes ReadObject throw, and that exception reaches the caller
            ' uncaught.
            Return CType(New DataContractJsonSerializer(GetType(List(Of Team))).ReadObject(ms), List(Of Team))
        End Using
    End Function
End Class
