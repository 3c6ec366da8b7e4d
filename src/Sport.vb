' Data contract for the sport object nested inside each league record.
Imports System.Runtime.Serialization

<DataContract>
Public Class Sport
    <DataMember(Name:="id")> Public Property Id As Integer
    <DataMember(Name:="name")> Public Property Name As String
End Class
