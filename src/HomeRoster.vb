''' <summary>
''' Builds a HomeRoster list from a JSON array of player objects in the same steps as the away
''' roster. Null or empty text gives an empty list, and bad JSON throws.
''' </summary>
Public Class HomeRoster
    Inherits List(Of Player)

    Public Shared Function Parse(ByVal json As String) As HomeRoster

        Dim oRet As New HomeRoster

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
