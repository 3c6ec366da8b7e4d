''' <summary>
''' Turns a JSON array of player objects into an AwayRoster list. Null or empty text gives an empty
''' list, and malformed JSON makes the serializer throw out of Parse.
''' </summary>
Public Class AwayRoster
    Inherits List(Of Player)

    Public Shared Function Parse(ByVal json As String) As AwayRoster

        Dim oRet As New AwayRoster

        If String.IsNullOrEmpty(json) Then
            Return oRet
        End If

        Using ms As New IO.MemoryStream(System.Text.Encoding.UTF8.GetBytes(json))
            Dim ser As New System.Runtime.Serialization.Json.DataContractJsonSerializer(GetType(List(Of Player)))
            oRet.AddRange(DirectCast(ser.ReadObject(ms), List(Of Player)))
        End Using

        Return oRet

    End Function

End Class
