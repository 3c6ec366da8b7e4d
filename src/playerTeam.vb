''' <summary>
''' Holds the guid and name of one entry in a player's teams array. The serializer fills one
''' instance per element, and an omitted key leaves that string as Nothing.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class PlayerTeam

    Private _Guid As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="guid")> _
    Public Property Guid() As String
        Get
            Return Me._Guid
        End Get
        Set(value As String)
            Me._Guid = value
        End Set
    End Property

    Private _Name As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="name")> _
    Public Property Name() As String
        Get
            Return Me._Name
        End Get
        Set(value As String)
            Me._Name = value
        End Set
    End Property

End Class
