Module Systemsql

    Public LsnPassword As String
    Public CON1 As SqlClient.SqlConnection
    Public DATABASE1 As String
    Public FIRMA1 As Integer
    Public DONEM1 As Integer

    Function sqltirnak(ByVal value As Object) As String
        Return CStr(value).Replace("'", "''")
    End Function

    Function sifrecoz(ByVal value As Object) As String
        ' Decoding the hidden texts is not part of these sources, so nothing is decoded here.
        Return ""
    End Function

End Module
