' Turns a JSON array of league records into League objects using DataContractJsonSerializer,
' binding each property to the camel-case key named in its DataMember. The nested sport object
' becomes a Sport instance.
Imports System.Runtime.Serialization
Imports System.Runtime.Serialization.Json
Imports System.IO
Imports System.Text

<DataContract>
Public Class League
    <DataMember(Name:="guid")> Public Property Guid As String
    <DataMember(Name:="name")> Public Property Name As String
    <DataMember(Name:="logoUrl")> Public Property LogoUrl As String
    <DataMember(Name:="teamCount")> Public Property TeamCount As Integer
    <DataMember(Name:="sport")> Public Property Sport As Sport
    <DataMember(Name:="featured")> Public Property Featured As Object

    Public Shared Function ParseList(json As String) As List(Of League)
        ' Null or empty text gives an empty list instead of a serializer error.
        If String.IsNullOrEmpty(json) Then Return New List(Of League)()
        Using ms As New MemoryStream(Encoding.UTF8.GetBytes(json))
            Return CType(New DataContractJsonSerializer(GetType(List(Of League))).ReadObject(ms), List(Of League))
        End Using
    End Function
End Class
