''' <summary>
''' Tests the voucher record against LG_001_01_EMFICHE. NewVoucher inserts an empty voucher and
''' returns its id, and rows pointing at it are added in REFLECTASGN, EMFLNINFCOEF, GUARANTOR,
''' ACCFCASGN and EBOOKDETAILDOC. MUHASEBEFISKALDIR must then remove the voucher along with every
''' one of those rows. A voucher that has an EMFLINE row is refused and kept. MUHASEBE_MAHSUP_FISYAZ
''' returns 1 with an error and adds no EMFICHE row.
''' </summary>
Public Class VoucherTests

    Private Shared Function NewVoucher() As Long
        ' Insert and SCOPE_IDENTITY run in one batch, so the id is the row just inserted. Its
        ' decimal value is converted to Long.
        Return Query("INSERT INTO LG_001_01_EMFICHE DEFAULT VALUES; SELECT SCOPE_IDENTITY() AS ID").Rows(0)("ID")
    End Function

    <Fact>
    Public Sub Remove_takes_a_voucher_without_lines_and_keeps_one_with_lines()
        Connected()
        Dim voucher = NewVoucher()
        Query("INSERT INTO LG_001_01_REFLECTASGN (ACCFICHEREF) VALUES (@p0)", voucher)
        Query("INSERT INTO LG_001_01_EMFLNINFCOEF (FICHEREF) VALUES (@p0)", voucher)
        Query("INSERT INTO LG_001_01_GUARANTOR (FICHEREF, FICHETYPE) VALUES (@p0, 2)", voucher)
        Query("INSERT INTO LG_001_01_ACCFCASGN (ACCFCREF) VALUES (@p0)", voucher)
        Query("INSERT INTO LG_001_01_EBOOKDETAILDOC (EMFICHEREF) VALUES (@p0)", voucher)
        Dim record As New LOBJECT.MUHASEBEFISRECORD

        Assert.Equal(0, record.MUHASEBEFISKALDIR(voucher.ToString))
        Assert.Equal(0L, Count("EMFICHE", "LOGICALREF = @p0", voucher))
        Assert.Equal(0L, Count("REFLECTASGN", "ACCFICHEREF = @p0", voucher))
        Assert.Equal(0L, Count("EMFLNINFCOEF", "FICHEREF = @p0", voucher))
        Assert.Equal(0L, Count("GUARANTOR", "FICHEREF = @p0", voucher))
        Assert.Equal(0L, Count("ACCFCASGN", "ACCFCREF = @p0", voucher))
        Assert.Equal(0L, Count("EBOOKDETAILDOC", "EMFICHEREF = @p0", voucher))

        Dim withLines = NewVoucher()
        Query("INSERT INTO LG_001_01_EMFLINE (ACCFICHEREF) VALUES (@p0)", withLines)
        ' A voucher with a line returns 1 with the removal error, and its EMFICHE row remains.
        Assert.Equal(1, record.MUHASEBEFISKALDIR(withLines.ToString))
        Assert.Contains("Muhasebe Fişi Çıkartma", record.ERRORTEX)
        Assert.Equal(1L, Count("EMFICHE", "LOGICALREF = @p0", withLines))
    End Sub

    <Fact>
    Public Sub Writer_ends_in_its_error_path_while_its_sql_is_hidden()
        Connected()
        Dim record As New LOBJECT.MUHASEBEFISRECORD
        ' The values follow MUHFIS order, with FISNO M1, BELGENO B1 and TUTAR 100.
        record.MUHFISDATATABLO.Rows.Add("M1", "15.12.2026", "B1", "", "", "0", "0", "100", "1")
        ' Every EMFICHE row is counted so that any row the failing writer added would change the
        ' total.
        Dim before = Count("EMFICHE", "1 = 1")
        Assert.Equal(1, record.MUHASEBE_MAHSUP_FISYAZ())
        Assert.Contains("Muhasebe Fişi", record.ERRORTEX)
        Assert.Equal(before, Count("EMFICHE", "1 = 1"))
    End Sub

End Class
