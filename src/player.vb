''' <summary>
''' Describes one player as exchanged in JSON: identity, team and position data, handedness, lineup
''' state, and two sets of statistics. The serializer fills each DataMember from the key named on
''' its attribute. Several keys differ from the property names: in-game stats arrive under
''' battingStats, runningStats, fieldingStats and pitchingStats, while season totals use the
''' seasonal-prefixed keys. Both sets reuse the Overall contracts from the stats file. RosterID and
''' HasSeasonalStats are computed from other properties rather than stored.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class Player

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

    ''' <summary>
    ''' Name may end with asterisks. RosterID strips them, while this property keeps the text as
    ''' received.
    ''' </summary>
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

    Private _PositionGroup As PlayerPositionGroup
    <System.Runtime.Serialization.DataMemberAttribute(Name:="positionGroup")> _
    Public Property PositionGroup() As PlayerPositionGroup
        Get
            Return Me._PositionGroup
        End Get
        Set(value As PlayerPositionGroup)
            Me._PositionGroup = value
        End Set
    End Property

    ''' <summary>
    ''' Teams is Nothing, not an empty list, when the teams key is missing, so code that loops over
    ''' it needs a null check.
    ''' </summary>
    Private _Teams As List(Of PlayerTeam)
    <System.Runtime.Serialization.DataMemberAttribute(Name:="teams")> _
    Public Property Teams() As List(Of PlayerTeam)
        Get
            Return Me._Teams
        End Get
        Set(value As List(Of PlayerTeam))
            Me._Teams = value
        End Set
    End Property

    Private _Number As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="number")> _
    Public Property Number() As String
        Get
            Return Me._Number
        End Get
        Set(value As String)
            Me._Number = value
        End Set
    End Property

    Private _Bats As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="bats")> _
    Public Property Bats() As String
        Get
            Return Me._Bats
        End Get
        Set(value As String)
            Me._Bats = value
        End Set
    End Property

    Private _ThrowsHand As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="throwsHand")> _
    Public Property ThrowsHand() As String
        Get
            Return Me._ThrowsHand
        End Get
        Set(value As String)
            Me._ThrowsHand = value
        End Set
    End Property

    ''' <summary>
    ''' Height and weight stay as the strings received; nothing here parses units or numbers.
    ''' </summary>
    Private _Height As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="height")> _
    Public Property Height() As String
        Get
            Return Me._Height
        End Get
        Set(value As String)
            Me._Height = value
        End Set
    End Property

    Private _Weight As String
    <System.Runtime.Serialization.DataMemberAttribute(Name:="weight")> _
    Public Property Weight() As String
        Get
            Return Me._Weight
        End Get
        Set(value As String)
            Me._Weight = value
        End Set
    End Property

    ''' <summary>
    ''' Booleans missing from the JSON, here and in AtBat, read as False, the same as an explicit
    ''' false.
    ''' </summary>
    Private _Active As Boolean
    <System.Runtime.Serialization.DataMemberAttribute(Name:="active")> _
    Public Property Active() As Boolean
        Get
            Return Me._Active
        End Get
        Set(value As Boolean)
            Me._Active = value
        End Set
    End Property

    ''' <summary>
    ''' Built from the name and the part of the guid before its first hyphen: Name "Lee**" with Guid
    ''' "ab12-cd34" gives "Lee [ab12]". If the guid has no hyphen, pos is -1, and if it starts with
    ''' one, pos is 0; in both cases the whole guid is used. The setter discards its value, so a
    ''' rosterId key in incoming JSON has no effect. EmitDefaultValue False drops only Nothing, and
    ''' this getter never returns Nothing, so serialization writes the key whenever the getter
    ''' succeeds.
    ''' </summary>
    <System.Runtime.Serialization.DataMemberAttribute(Name:="rosterId", EmitDefaultValue:=False)> _
    Public Property RosterID() As String
        Get
            ' Guid must be set before this getter runs. IndexOf on a Nothing Guid throws
            ' NullReferenceException, and that also happens during serialization.
            Dim pos As Integer = Me.Guid.IndexOf("-"c)
            Dim shortGuid As String = If(pos > 0, Me.Guid.Substring(0, pos), Me.Guid)
            ' Appending an empty string turns a Nothing Name into empty text before TrimEnd.
            ' TrimEnd removes every trailing asterisk, not just one.
            Return (Me.Name & "").TrimEnd("*"c) & " [" & shortGuid & "]"
        End Get
        Set(value As String)
            'do nothing, r/o
        End Set
    End Property

    Private _AtBat As Boolean
    <System.Runtime.Serialization.DataMemberAttribute(Name:="atBat")> _
    Public Property AtBat() As Boolean
        Get
            Return Me._AtBat
        End Get
        Set(value As Boolean)
            Me._AtBat = value
        End Set
    End Property

    ''' <summary>
    ''' Nullable, so that having no slot is told apart from slot 0. A missing lineUpSlot key leaves
    ''' it Nothing, and with EmitDefaultValue False a Nothing value is left out when serializing.
    ''' </summary>
    Private _LineUpSlot As Nullable(Of Integer)
    <System.Runtime.Serialization.DataMemberAttribute(Name:="lineUpSlot", EmitDefaultValue:=False)> _
    Public Property LineUpSlot() As Nullable(Of Integer)
        Get
            Return Me._LineUpSlot
        End Get
        Set(value As Nullable(Of Integer))
            Me._LineUpSlot = value
        End Set
    End Property

    ''' <summary>
    ''' Season totals. Each stays Nothing when its key is missing, and EmitDefaultValue False keeps
    ''' a Nothing value out of serialized JSON.
    ''' </summary>
    Private _SeasonalBattingStats As BattingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="seasonalBattingStats", EmitDefaultValue:=False)> _
    Public Property SeasonalBattingStats() As BattingOverall
        Get
            Return Me._SeasonalBattingStats
        End Get
        Set(value As BattingOverall)
            Me._SeasonalBattingStats = value
        End Set
    End Property

    Private _SeasonalRunningStats As RunningOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="seasonalRunningStats", EmitDefaultValue:=False)> _
    Public Property SeasonalRunningStats() As RunningOverall
        Get
            Return Me._SeasonalRunningStats
        End Get
        Set(value As RunningOverall)
            Me._SeasonalRunningStats = value
        End Set
    End Property

    Private _SeasonalFieldingStats As FieldingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="seasonalFieldingStats", EmitDefaultValue:=False)> _
    Public Property SeasonalFieldingStats() As FieldingOverall
        Get
            Return Me._SeasonalFieldingStats
        End Get
        Set(value As FieldingOverall)
            Me._SeasonalFieldingStats = value
        End Set
    End Property

    Private _SeasonalPitchingStats As PitchingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="seasonalPitchingStats", EmitDefaultValue:=False)> _
    Public Property SeasonalPitchingStats() As PitchingOverall
        Get
            Return Me._SeasonalPitchingStats
        End Get
        Set(value As PitchingOverall)
            Me._SeasonalPitchingStats = value
        End Set
    End Property

    ''' <summary>
    ''' True when at least one of the four seasonal objects is set, and false only when all four are
    ''' Nothing. It is not a DataMember, so it is neither read from nor written to JSON.
    ''' </summary>
    Public ReadOnly Property HasSeasonalStats() As Boolean
        Get
            Return Not (Me.SeasonalBattingStats Is Nothing AndAlso
                        Me.SeasonalRunningStats Is Nothing AndAlso
                        Me.SeasonalFieldingStats Is Nothing AndAlso
                        Me.SeasonalPitchingStats Is Nothing)
        End Get
    End Property

    ''' <summary>
    ''' In-game stats use the plain battingStats-style keys, separate from the seasonal ones, so
    ''' both sets can be present on the same player.
    ''' </summary>
    Private _InGameBattingStats As BattingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="battingStats", EmitDefaultValue:=False)> _
    Public Property InGameBattingStats() As BattingOverall
        Get
            Return Me._InGameBattingStats
        End Get
        Set(value As BattingOverall)
            Me._InGameBattingStats = value
        End Set
    End Property

    Private _InGameRunningStats As RunningOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="runningStats", EmitDefaultValue:=False)> _
    Public Property InGameRunningStats() As RunningOverall
        Get
            Return Me._InGameRunningStats
        End Get
        Set(value As RunningOverall)
            Me._InGameRunningStats = value
        End Set
    End Property

    Private _InGameFieldingStats As FieldingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="fieldingStats", EmitDefaultValue:=False)> _
    Public Property InGameFieldingStats() As FieldingOverall
        Get
            Return Me._InGameFieldingStats
        End Get
        Set(value As FieldingOverall)
            Me._InGameFieldingStats = value
        End Set
    End Property

    Private _InGamePitchingStats As PitchingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="pitchingStats", EmitDefaultValue:=False)> _
    Public Property InGamePitchingStats() As PitchingOverall
        Get
            Return Me._InGamePitchingStats
        End Get
        Set(value As PitchingOverall)
            Me._InGamePitchingStats = value
        End Set
    End Property

End Class
