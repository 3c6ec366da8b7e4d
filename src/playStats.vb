''' <summary>
''' Maps a player's statistics JSON onto data-contract classes and parses it. PlayerStats.Parse
''' passes the whole text to DataContractJsonSerializer, which expects one object whose batting,
''' running, fielding and pitching keys each hold a section object. Every section keeps its totals
''' under an overall key. BattingOverall holds the batting counters as integers plus a nested RATES
''' object. Only members marked with DataMember take part, and the JSON key that must match is the
''' Name on each attribute, not the property name. Unlike the roster parsers, Parse returns Nothing
''' for null or empty text rather than an empty object.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class PlayerStats

    ''' <summary>
    ''' Each section reference stays Nothing when its key is missing from the JSON, because the
    ''' serializer assigns only the members it finds. Callers must check it before reaching into
    ''' Overall.
    ''' </summary>
    Private _Batting As BattingSection
    <System.Runtime.Serialization.DataMemberAttribute(Name:="batting")> _
    Public Property Batting() As BattingSection
        Get
            Return Me._Batting
        End Get
        Set(value As BattingSection)
            Me._Batting = value
        End Set
    End Property

    Private _Running As RunningSection
    <System.Runtime.Serialization.DataMemberAttribute(Name:="running")> _
    Public Property Running() As RunningSection
        Get
            Return Me._Running
        End Get
        Set(value As RunningSection)
            Me._Running = value
        End Set
    End Property

    Private _Fielding As FieldingSection
    <System.Runtime.Serialization.DataMemberAttribute(Name:="fielding")> _
    Public Property Fielding() As FieldingSection
        Get
            Return Me._Fielding
        End Get
        Set(value As FieldingSection)
            Me._Fielding = value
        End Set
    End Property

    Private _Pitching As PitchingSection
    <System.Runtime.Serialization.DataMemberAttribute(Name:="pitching")> _
    Public Property Pitching() As PitchingSection
        Get
            Return Me._Pitching
        End Get
        Set(value As PitchingSection)
            Me._Pitching = value
        End Set
    End Property

    ''' <summary>
    ''' Deserializes one complete stats object from JSON text. Keys the contract does not declare
    ''' are skipped. Malformed text makes ReadObject throw, and nothing here catches the exception.
    ''' </summary>
    Public Shared Function Parse(ByVal json As String) As PlayerStats

        ' Only Nothing and the empty string return early, so text that is only whitespace still
        ' reaches the serializer.
        If String.IsNullOrEmpty(json) Then
            Return Nothing
        End If

        ' The serializer reads from a stream rather than a string, so the text is first encoded as
        ' UTF-8 bytes. ReadObject builds the whole object before the Return, so disposing the
        ' stream on the way out does not affect the result.
        Using ms As New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(json))
            ' A new serializer is built on each call and typed to PlayerStats, so the root is read
            ' as that contract and nested objects follow the property types declared below.
            Dim ser As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(PlayerStats))
            ' ReadObject returns Object, and DirectCast restores the declared type, which matches
            ' because the serializer was built for PlayerStats.
            Return DirectCast(ser.ReadObject(ms), PlayerStats)
        End Using

    End Function

End Class

''' <summary>
''' Wraps the batting totals, which the JSON nests one level deeper under overall. The same
''' single-member shape repeats for the running, fielding and pitching sections.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class BattingSection

    Private _Overall As BattingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="overall")> _
    Public Property Overall() As BattingOverall
        Get
            Return Me._Overall
        End Get
        Set(value As BattingOverall)
            Me._Overall = value
        End Set
    End Property

End Class

''' <summary>
''' Holds the running totals found under overall, or Nothing if that key is missing.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class RunningSection

    Private _Overall As RunningOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="overall")> _
    Public Property Overall() As RunningOverall
        Get
            Return Me._Overall
        End Get
        Set(value As RunningOverall)
            Me._Overall = value
        End Set
    End Property

End Class

''' <summary>
''' Holds the fielding totals found under overall, or Nothing if that key is missing.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class FieldingSection

    Private _Overall As FieldingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="overall")> _
    Public Property Overall() As FieldingOverall
        Get
            Return Me._Overall
        End Get
        Set(value As FieldingOverall)
            Me._Overall = value
        End Set
    End Property

End Class

''' <summary>
''' Holds the pitching totals found under overall, or Nothing if that key is missing.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class PitchingSection

    Private _Overall As PitchingOverall
    <System.Runtime.Serialization.DataMemberAttribute(Name:="overall")> _
    Public Property Overall() As PitchingOverall
        Get
            Return Me._Overall
        End Get
        Set(value As PitchingOverall)
            Me._Overall = value
        End Set
    End Property

End Class

''' <summary>
''' Receives the batting counters. Each count is a plain Integer, so a key missing from the JSON
''' leaves its field at 0. That reads the same as a real zero, and nothing here tells the two apart.
''' </summary>
<System.Runtime.Serialization.DataContractAttribute()> _
Public Class BattingOverall

    ''' <summary>
    ''' PA and AB come from independent keys. The class does not compute one from the other or from
    ''' BB, HBP, SF or SH.
    ''' </summary>
    Private _PA As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="PA")> _
    Public Property PA() As Integer
        Get
            Return Me._PA
        End Get
        Set(value As Integer)
            Me._PA = value
        End Set
    End Property

    Private _AB As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="AB")> _
    Public Property AB() As Integer
        Get
            Return Me._AB
        End Get
        Set(value As Integer)
            Me._AB = value
        End Set
    End Property

    Private _H As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="H")> _
    Public Property H() As Integer
        Get
            Return Me._H
        End Get
        Set(value As Integer)
            Me._H = value
        End Set
    End Property

    ''' <summary>
    ''' The JSON keys 1B, 2B and 3B begin with digits and are not legal VB identifiers, so the
    ''' DataMember Name maps them onto Singles, Doubles and Triples.
    ''' </summary>
    Private _Singles As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="1B")> _
    Public Property Singles() As Integer
        Get
            Return Me._Singles
        End Get
        Set(value As Integer)
            Me._Singles = value
        End Set
    End Property

    Private _Doubles As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="2B")> _
    Public Property Doubles() As Integer
        Get
            Return Me._Doubles
        End Get
        Set(value As Integer)
            Me._Doubles = value
        End Set
    End Property

    Private _Triples As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="3B")> _
    Public Property Triples() As Integer
        Get
            Return Me._Triples
        End Get
        Set(value As Integer)
            Me._Triples = value
        End Set
    End Property

    ''' <summary>
    ''' These counters are stored exactly as received and the class derives nothing from them. H
    ''' matches the sum of the hit types, and HR matches the four home-run splits below, only if the
    ''' source data agrees.
    ''' </summary>
    Private _HR As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="HR")> _
    Public Property HR() As Integer
        Get
            Return Me._HR
        End Get
        Set(value As Integer)
            Me._HR = value
        End Set
    End Property

    ''' <summary>
    ''' The home-run splits follow the same exact-name rule. A key spelled any other way in the JSON
    ''' is ignored and leaves the field at 0.
    ''' </summary>
    Private _HR_SOLO As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="HR_SOLO")> _
    Public Property HR_SOLO() As Integer
        Get
            Return Me._HR_SOLO
        End Get
        Set(value As Integer)
            Me._HR_SOLO = value
        End Set
    End Property

    Private _HR_2RUN As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="HR_2RUN")> _
    Public Property HR_2RUN() As Integer
        Get
            Return Me._HR_2RUN
        End Get
        Set(value As Integer)
            Me._HR_2RUN = value
        End Set
    End Property

    Private _HR_3RUN As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="HR_3RUN")> _
    Public Property HR_3RUN() As Integer
        Get
            Return Me._HR_3RUN
        End Get
        Set(value As Integer)
            Me._HR_3RUN = value
        End Set
    End Property

    Private _HR_GRANDSLAM As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="HR_GRANDSLAM")> _
    Public Property HR_GRANDSLAM() As Integer
        Get
            Return Me._HR_GRANDSLAM
        End Get
        Set(value As Integer)
            Me._HR_GRANDSLAM = value
        End Set
    End Property

    Private _R As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="R")> _
    Public Property R() As Integer
        Get
            Return Me._R
        End Get
        Set(value As Integer)
            Me._R = value
        End Set
    End Property

    Private _RBI As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="RBI")> _
    Public Property RBI() As Integer
        Get
            Return Me._RBI
        End Get
        Set(value As Integer)
            Me._RBI = value
        End Set
    End Property

    Private _TB As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="TB")> _
    Public Property TB() As Integer
        Get
            Return Me._TB
        End Get
        Set(value As Integer)
            Me._TB = value
        End Set
    End Property

    Private _BB As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="BB")> _
    Public Property BB() As Integer
        Get
            Return Me._BB
        End Get
        Set(value As Integer)
            Me._BB = value
        End Set
    End Property

    Private _IBB As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="IBB")> _
    Public Property IBB() As Integer
        Get
            Return Me._IBB
        End Get
        Set(value As Integer)
            Me._IBB = value
        End Set
    End Property

    Private _HBP As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="HBP")> _
    Public Property HBP() As Integer
        Get
            Return Me._HBP
        End Get
        Set(value As Integer)
            Me._HBP = value
        End Set
    End Property

    Private _SO As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="SO")> _
    Public Property SO() As Integer
        Get
            Return Me._SO
        End Get
        Set(value As Integer)
            Me._SO = value
        End Set
    End Property

    ''' <summary>
    ''' SF here and SAC_FLY below are separate keys with separate fields, and so are SH and
    ''' SAC_BUNT. Each field is filled only from its own key, and one is never copied into the
    ''' other.
    ''' </summary>
    Private _SF As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="SF")> _
    Public Property SF() As Integer
        Get
            Return Me._SF
        End Get
        Set(value As Integer)
            Me._SF = value
        End Set
    End Property

    Private _SH As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="SH")> _
    Public Property SH() As Integer
        Get
            Return Me._SH
        End Get
        Set(value As Integer)
            Me._SH = value
        End Set
    End Property

    Private _ROE As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="ROE")> _
    Public Property ROE() As Integer
        Get
            Return Me._ROE
        End Get
        Set(value As Integer)
            Me._ROE = value
        End Set
    End Property

    Private _FC As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="FC")> _
    Public Property FC() As Integer
        Get
            Return Me._FC
        End Get
        Set(value As Integer)
            Me._FC = value
        End Set
    End Property

    Private _CI_REACHED As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="CI_REACHED")> _
    Public Property CI_REACHED() As Integer
        Get
            Return Me._CI_REACHED
        End Get
        Set(value As Integer)
            Me._CI_REACHED = value
        End Set
    End Property

    Private _GIDP As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="GIDP")> _
    Public Property GIDP() As Integer
        Get
            Return Me._GIDP
        End Get
        Set(value As Integer)
            Me._GIDP = value
        End Set
    End Property

    Private _DP As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="DP")> _
    Public Property DP() As Integer
        Get
            Return Me._DP
        End Get
        Set(value As Integer)
            Me._DP = value
        End Set
    End Property

    Private _TP As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="TP")> _
    Public Property TP() As Integer
        Get
            Return Me._TP
        End Get
        Set(value As Integer)
            Me._TP = value
        End Set
    End Property

    Private _LOB As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="LOB")> _
    Public Property LOB() As Integer
        Get
            Return Me._LOB
        End Get
        Set(value As Integer)
            Me._LOB = value
        End Set
    End Property

    Private _SAC_BUNT As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="SAC_BUNT")> _
    Public Property SAC_BUNT() As Integer
        Get
            Return Me._SAC_BUNT
        End Get
        Set(value As Integer)
            Me._SAC_BUNT = value
        End Set
    End Property

    Private _SAC_FLY As Integer
    <System.Runtime.Serialization.DataMemberAttribute(Name:="SAC_FLY")> _
    Public Property SAC_FLY() As Integer
        Get
            Return Me._SAC_FLY
        End Get
        Set(value As Integer)
            Me._SAC_FLY = value
        End Set
    End Property

    ''' <summary>
    ''' RATES is a nested object rather than an integer. It stays Nothing when the JSON lacks it,
    ''' unlike the counters above, which fall back to 0.
    ''' </summary>
    Private _RATES As BattingRates
    <System.Runtime.Serialization.DataMemberAttribute(Name:="RATES")> _
    Public Property RATES() As BattingRates
        Get
            Return Me._RATES
        End Get
        Set(value As BattingRates)
            Me._RATES = value
        End Set
    End Property

End Class
