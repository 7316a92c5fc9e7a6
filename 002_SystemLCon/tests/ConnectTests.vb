''' <summary>
''' Checks the results of LOGOSQLCONNECT, which returns 0 when it connects and 1 when it refuses,
''' with the reason in ERRORTEX. A licence string that is not a key is refused with a licence
''' message. After a working connection, an empty database name, an empty server name or a wrong
''' password each bring their own message. With MEVCUTBAGLANTI an open SqlConnection is accepted and
''' a slip written through it lands in STFICHE, but once that connection is closed it is refused.
''' </summary>
Public Class ConnectTests

    <Fact>
    Public Sub Licence_without_a_key_keeps_the_dll_locked()
        Dim lobj As New LOBJECT
        lobj.lisans("not a key")
        Assert.Equal(1, lobj.LOGOSQLCONNECT(LOBJECT.BAGLANTI.YENIBAGLANTI, Nothing, SERVER, DATABASE, USER, PASSWORD, 1, 1))
        Assert.Contains("Dll kullanma İzni Bulunamadı", lobj.ERRORTEX)
    End Sub

    <Fact>
    Public Sub New_connection_refuses_missing_names_and_a_wrong_password()
        Dim lobj = Connected()
        Assert.Equal(ConnectionState.Open, lobj.logocon.State)
        Dim cases = {({SERVER, "", PASSWORD, "Database Bulunamadı"}), ({"", DATABASE, PASSWORD, "Sql Server Bulunamadı"}), ({SERVER, DATABASE, "wrong", "Sql Bağlanmadı"})}
        For Each c In cases
            Assert.Equal(1, lobj.LOGOSQLCONNECT(LOBJECT.BAGLANTI.YENIBAGLANTI, Nothing, c(0), c(1), USER, c(2), 1, 1))
            Assert.Contains(c(3), lobj.ERRORTEX)
        Next
    End Sub

    <Fact>
    Public Sub Existing_connection_is_used_while_open()
        Dim lobj = Connected()
        Using con = OpenConnection()
            Assert.Equal(0, lobj.LOGOSQLCONNECT(LOBJECT.BAGLANTI.MEVCUTBAGLANTI, con, "", DATABASE, "", "", 1, 1))
            Dim slip = NewSlip("EXISTING", "1")
            Assert.Equal(0, slip.SARF_FISYAZ())
            Assert.Equal(1L, Count("STFICHE", "LOGICALREF = @p0 AND FICHENO = @p1", slip.FISID, "EXISTING"))
            con.Close()
            Assert.Equal(1, lobj.LOGOSQLCONNECT(LOBJECT.BAGLANTI.MEVCUTBAGLANTI, con, "", DATABASE, "", "", 1, 1))
            Assert.Contains("Mevcut Bağlantı Bağlı Değil", lobj.ERRORTEX)
        End Using
    End Sub

End Class
