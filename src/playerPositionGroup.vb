''' <summary>
''' Holds the guid and name of the position group nested under a player's positionGroup key. Both
''' are plain strings that stay Nothing when the JSON leaves them out.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class PlayerPositionGroup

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
