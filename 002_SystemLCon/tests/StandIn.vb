' Reaches the SQL Server stand-in (stubs/SqlServer) that the build-and-test command starts.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Friend Module StandIn

    ''' <summary>
    ''' The port comes from SQLSERVER_STUB_PORT and is joined after a comma, the SqlClient form for
    ''' host and port.
    ''' </summary>
    Friend ReadOnly SERVER As String = "127.0.0.1," & Environment.GetEnvironmentVariable("SQLSERVER_STUB_PORT")
    Friend Const DATABASE As String = "COMPANYDB"
    Friend Const USER As String = "sa"
    Friend Const PASSWORD As String = "stand-in"

    ''' <summary>
    ''' Fails the calling test unless the new connection returns 0. The firm number can be changed,
    ''' as StockSlipTests does with 9.
    ''' </summary>
    Friend Function Connected(Optional ByVal firma As Integer = 1) As LOBJECT
        Systemsql.LsnPassword = "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs"
        Dim lobj As New LOBJECT
        Assert.Equal(0, lobj.LOGOSQLCONNECT(LOBJECT.BAGLANTI.YENIBAGLANTI, Nothing, SERVER, DATABASE, USER, PASSWORD, firma, 1))
        Return lobj
    End Function

    ''' <summary>
    ''' Each call opens its own connection, and the caller must dispose of it.
    ''' </summary>
    Friend Function OpenConnection() As SqlConnection
        Dim con As New SqlConnection("Server=" & SERVER & ";Database=" & DATABASE & ";User ID=" & USER & ";Password=" & PASSWORD)
        con.Open()
        Return con
    End Function

    ' Runs a parameterized query (@p0, @p1, ...) and returns its rows.
    Friend Function Query(ByVal sql As String, ByVal ParamArray values() As Object) As DataTable
        Using con = OpenConnection(), cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                ' Parameters are named by position, so values(0) binds @p0 and values(1) binds
                ' @p1.
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim rows As New DataTable
            ' Load reads the whole result set before Using disposes of the connection. A statement
            ' that returns no rows leaves an empty table, which is how callers run inserts.
            rows.Load(cmd.ExecuteReader())
            Return rows
        End Using
    End Function

    Friend Function Count(ByVal table As String, ByVal where As String, ByVal ParamArray values() As Object) As Long
        ' Table and where are joined into the SQL text, while only the values are bound. For
        ' example, "STLINE" queries LG_001_01_STLINE. The N column of the single result row is
        ' converted to Long.
        Return Query("SELECT COUNT(*) AS N FROM LG_001_01_" & table & " WHERE " & where, values).Rows(0)("N")
    End Function

    ' A slip of row 0 header and one line per amount, as a caller fills it.
    Friend Function NewSlip(ByVal fisno As String, ByVal ParamArray miktar() As String) As LOBJECT.STOKFISRECORD
        Dim slip As New LOBJECT.STOKFISRECORD
        ' The header has FISNO fisno, date 15.12.2026, TUTAR 150 and EKVERGI 5, and the writer
        ' tests expect that EKVERGI value back as ADDTAXTOTAL.
        slip.STOKFISDATATABLO.Rows.Add(fisno, "15.12.2026", "10", "B1", "OK", "YK", "0", "0", "0", "150", "A1", "A2", "A3", "A4", "1", "D1", "5")
        For Each m In miktar
            ' Every line gets STOKREF 101, BIRIMFIYAT 25 and TUTAR 50 whatever its amount. Its
            ' UTREF is "U" plus the amount, so line "3" gets U3, which lets tests match
            ' STLINEREFDATA rows back to lines.
            slip.STOKDETAYDATATABLO.Rows.Add("101", "12", "2026", "15.12.2026", "10", "0", "0", m, "25", "50", "1", "1", "1", "1", "line", "U" & m)
        Next
        Return slip
    End Function

End Module
