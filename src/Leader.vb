''' <summary>
''' Declares statistics records for batting, running, fielding and pitching that are read and
''' written through .NET data-contract serialization. Only members marked DataMember take part, and
''' each wire key is fixed by its Name argument, so renaming a property leaves the key unchanged.
''' The running, fielding and pitching records each pair Integer counts with a nested RATES object
''' of Double values, giving JSON such as {"SB":3,"RATES":{"SB_PCT":0.75}}. No member computes
''' anything, so a rate agrees with its counts only if whatever filled the record made it so.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class BattingRates
    <Runtime.Serialization.DataMember(Name:="AVG")>
    Public Property AVG As Double
    <Runtime.Serialization.DataMember(Name:="OBP")>
    Public Property OBP As Double
    <Runtime.Serialization.DataMember(Name:="SLG")>
    Public Property SLG As Double
    <Runtime.Serialization.DataMember(Name:="OPS")>
    Public Property OPS As Double
    <Runtime.Serialization.DataMember(Name:="ISO")>
    Public Property ISO As Double
    <Runtime.Serialization.DataMember(Name:="BABIP")>
    Public Property BABIP As Double

    ''' <summary>
    ''' The members above and below are plain Double, so an absent value reads back as 0 and cannot
    ''' be told apart from a real zero; only BB_K_RATIO can be empty.
    ''' </summary>
    <Runtime.Serialization.DataMember(Name:="BB_PCT")>
    Public Property BB_PCT As Double
    <Runtime.Serialization.DataMember(Name:="K_PCT")>
    Public Property K_PCT As Double
    ''' <summary>
    ''' Double? lets this ratio be Nothing, and a serialized null round-trips as Nothing instead of
    ''' 0, so callers must check HasValue before doing arithmetic with it.
    ''' </summary>
    <Runtime.Serialization.DataMember(Name:="BB_K_RATIO")>
    Public Property BB_K_RATIO As Double?
End Class

''' <summary>
''' Keys such as CS or PO are resolved only against this contract's own members, so sharing a key
''' name with FieldingOverall or PitchingOverall causes no clash.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class RunningOverall
    <Runtime.Serialization.DataMember(Name:="SB")>
    Public Property SB As Integer
    <Runtime.Serialization.DataMember(Name:="CS")>
    Public Property CS As Integer
    <Runtime.Serialization.DataMember(Name:="PO")>
    Public Property PO As Integer
    <Runtime.Serialization.DataMember(Name:="POA")>
    Public Property POA As Integer
    ''' <summary>
    ''' This reference stays Nothing when the serialized record omits it, because the data-contract
    ''' serializer does not run constructors and nothing here creates a default instance; code
    ''' reading RATES.SB_PCT must check it first.
    ''' </summary>
    <Runtime.Serialization.DataMember(Name:="RATES")>
    Public Property RATES As RunningRates
End Class

''' <summary>
''' Used here only as RunningOverall.RATES, so SB_PCT appears inside that nested object rather than
''' beside SB and CS.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class RunningRates
    <Runtime.Serialization.DataMember(Name:="SB_PCT")>
    Public Property SB_PCT As Double
End Class

''' <summary>
''' PO and CS_FOR repeat key names used by other contracts; each class keeps its own copy, and a
''' value set in one is not seen by another.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class FieldingOverall
    <Runtime.Serialization.DataMember(Name:="PO")>
    Public Property PO As Integer
    <Runtime.Serialization.DataMember(Name:="A")>
    Public Property A As Integer
    <Runtime.Serialization.DataMember(Name:="E")>
    Public Property E As Integer
    <Runtime.Serialization.DataMember(Name:="DP")>
    Public Property DP As Integer
    <Runtime.Serialization.DataMember(Name:="TP")>
    Public Property TP As Integer
    <Runtime.Serialization.DataMember(Name:="PB")>
    Public Property PB As Integer
    <Runtime.Serialization.DataMember(Name:="SB_ALLOWED")>
    Public Property SB_ALLOWED As Integer
    <Runtime.Serialization.DataMember(Name:="CS_FOR")>
    Public Property CS_FOR As Integer
    ''' <summary>
    ''' The same Nothing-when-absent rule as RunningOverall.RATES applies to this nested object.
    ''' </summary>
    <Runtime.Serialization.DataMember(Name:="RATES")>
    Public Property RATES As FieldingRates
End Class

''' <summary>
''' Both values are Double and may carry fractions, unlike the Integer counts in FieldingOverall.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class FieldingRates
    <Runtime.Serialization.DataMember(Name:="CH")>
    Public Property CH As Double
    <Runtime.Serialization.DataMember(Name:="FPCT")>
    Public Property FPCT As Double
End Class


''' <summary>
''' No DataMember here sets Order, so the serializer writes these members in alphabetical order of
''' Name rather than in declared order; this matters when comparing output or hand-writing XML for
''' this contract.
''' </summary>
<Runtime.Serialization.DataContract()>
Public Class PitchingOverall
    <Runtime.Serialization.DataMember(Name:="OUTS_PITCHED")>
    Public Property OUTS_PITCHED As Integer
    <Runtime.Serialization.DataMember(Name:="BF")>
    Public Property BF As Integer
    <Runtime.Serialization.DataMember(Name:="H")>
    Public Property H As Integer
    <Runtime.Serialization.DataMember(Name:="H_1B")>
    Public Property H_1B As Integer
    <Runtime.Serialization.DataMember(Name:="H_2B")>
    Public Property H_2B As Integer
    <Runtime.Serialization.DataMember(Name:="H_3B")>
    Public Property H_3B As Integer
    <Runtime.Serialization.DataMember(Name:="R")>
    Public Property R As Integer
    <Runtime.Serialization.DataMember(Name:="ER")>
    Public Property ER As Integer
    <Runtime.Serialization.DataMember(Name:="BB")>
    Public Property BB As Integer
    <Runtime.Serialization.DataMember(Name:="IBB")>
    Public Property IBB As Integer
    <Runtime.Serialization.DataMember(Name:="HBP")>
    Public Property HBP As Integer
    <Runtime.Serialization.DataMember(Name:="SO")>
    Public Property SO As Integer
    <Runtime.Serialization.DataMember(Name:="HR")>
    Public Property HR As Integer
    <Runtime.Serialization.DataMember(Name:="HR_SOLO")>
    Public Property HR_SOLO As Integer
    <Runtime.Serialization.DataMember(Name:="HR_2RUN")>
    Public Property HR_2RUN As Integer
    <Runtime.Serialization.DataMember(Name:="HR_3RUN")>
    Public Property HR_3RUN As Integer
    <Runtime.Serialization.DataMember(Name:="HR_GRANDSLAM")>
    Public Property HR_GRANDSLAM As Integer
    <Runtime.Serialization.DataMember(Name:="WP")>
    Public Property WP As Integer
    <Runtime.Serialization.DataMember(Name:="BK")>
    Public Property BK As Integer
    <Runtime.Serialization.DataMember(Name:="PK")>
    Public Property PK As Integer
    <Runtime.Serialization.DataMember(Name:="PKA")>
    Public Property PKA As Integer
    <Runtime.Serialization.DataMember(Name:="SB_AGAINST")>
    Public Property SB_AGAINST As Integer
    <Runtime.Serialization.DataMember(Name:="CS_FOR")>
    Public Property CS_FOR As Integer
    <Runtime.Serialization.DataMember(Name:="PITCHES")>
    Public Property PITCHES As Integer
    <Runtime.Serialization.DataMember(Name:="STRIKES")>
    Public Property STRIKES As Integer
    <Runtime.Serialization.DataMember(Name:="BALLS")>
    Public Property BALLS As Integer
    <Runtime.Serialization.DataMember(Name:="GS")>
    Public Property GS As Integer
    <Runtime.Serialization.DataMember(Name:="GF")>
    Public Property GF As Integer
    <Runtime.Serialization.DataMember(Name:="SV")>
    Public Property SV As Integer
    <Runtime.Serialization.DataMember(Name:="HLD")>
    Public Property HLD As Integer
    <Runtime.Serialization.DataMember(Name:="BS")>
    Public Property BS As Integer

    ''' <summary>
    ''' It may be Nothing after deserialization if the input has no RATES entry, so check it before
    ''' reading ERA or any other rate.
    ''' </summary>
    <Runtime.Serialization.DataMember(Name:="RATES")>
    Public Property RATES As PitchingRates
End Class

<Runtime.Serialization.DataContract()>
Public Class PitchingRates
    <Runtime.Serialization.DataMember(Name:="ERA")>
    Public Property ERA As Double
    <Runtime.Serialization.DataMember(Name:="WHIP")>
    Public Property WHIP As Double
    <Runtime.Serialization.DataMember(Name:="H9")>
    Public Property H9 As Double
    <Runtime.Serialization.DataMember(Name:="BB9")>
    Public Property BB9 As Double
    <Runtime.Serialization.DataMember(Name:="K9")>
    Public Property K9 As Double
    <Runtime.Serialization.DataMember(Name:="HR9")>
    Public Property HR9 As Double
    <Runtime.Serialization.DataMember(Name:="K_PCT")>
    Public Property K_PCT As Double
    <Runtime.Serialization.DataMember(Name:="BB_PCT")>
    Public Property BB_PCT As Double
    ''' <summary>
    ''' This is the only nullable member of PitchingRates, matching BB_K_RATIO in BattingRates:
    ''' Nothing and 0 stay distinct for any reader that checks HasValue, while every other rate here
    ''' defaults to 0.
    ''' </summary>
    <Runtime.Serialization.DataMember(Name:="K_BB_RATIO")>
    Public Property K_BB_RATIO As Double?
    <Runtime.Serialization.DataMember(Name:="STRIKE_PCT")>
    Public Property STRIKE_PCT As Double
    <Runtime.Serialization.DataMember(Name:="PITCHES_PER_BF")>
    Public Property PITCHES_PER_BF As Double
End Class
