''' <summary>
''' Exercises the stock slip writers and the slip remover against the database, checking the rows
''' they leave in LG_001_01_ tables. Each test connects first. It then builds a slip with NewSlip,
''' writes it, and reads back STFICHE and STLINE through FISID and the STLINEREFDATA rows the writer
''' fills. The remover tests first write a slip, add rows that point at its header and lines, and
''' then expect those rows to be deleted. A final test covers how Log_ConServer appends to and
''' restarts its file.
''' </summary>
Public Class StockSlipTests

    Private Shared Function Write(ByVal slip As LOBJECT.STOKFISRECORD, ByVal trcode As Integer) As Integer
        ' Any trcode other than 12 or 11, such as 13, goes to URETIMDEN_GIRIS_FISYAZ.
        Select Case trcode
            Case 12 : Return slip.SARF_FISYAZ()
            Case 11 : Return slip.FIRE_FISYAZ()
            Case Else : Return slip.URETIMDEN_GIRIS_FISYAZ()
        End Select
    End Function

    ''' <summary>
    ''' For trcodes 12 and 11 the header must get IOCODE 3, each line IOCODE 4 and ADDTAXTOTAL 5.
    ''' For 13 the IOCODEs are 1 and ADDTAXTOTAL is 0 even though the header's EKVERGI is also 5.
    ''' </summary>
    <Theory>
    <InlineData(12, 3, 4, 5.0)>
    <InlineData(11, 3, 4, 5.0)>
    <InlineData(13, 1, 1, 0.0)>
    Public Sub Writer_lands_header_and_lines(ByVal trcode As Integer, ByVal iocode As Integer, ByVal lineIocode As Integer, ByVal ekvergi As Double)
        Connected()
        ' The apostrophe checks that a slip number with a quote is stored unchanged in FICHENO.
        Dim slip = NewSlip("O'NEIL-" & trcode, "2", "3")
        Assert.Equal(0, Write(slip, trcode))

        Dim fis = Query("SELECT TRCODE, IOCODE, FICHENO, ADDTAXTOTAL FROM LG_001_01_STFICHE WHERE LOGICALREF = @p0", slip.FISID).Rows(0)
        Assert.Equal({CLng(trcode), CLng(iocode)}, {fis("TRCODE"), fis("IOCODE")})
        Assert.Equal("O'NEIL-" & trcode, fis("FICHENO"))
        Assert.Equal(ekvergi, CDbl(fis("ADDTAXTOTAL")))

        Dim lines = Query("SELECT LOGICALREF, STFICHELNNO, AMOUNT, IOCODE FROM LG_001_01_STLINE WHERE STFICHEREF = @p0 ORDER BY STFICHELNNO", slip.FISID)
        Assert.Equal(2, lines.Rows.Count)
        For i = 0 To 1
            Assert.Equal(CLng(i + 1), lines.Rows(i)("STFICHELNNO"))
            ' Line i carries amount i + 2, taken from the "2" and "3" passed to NewSlip.
            Assert.Equal(CDbl(i + 2), CDbl(lines.Rows(i)("AMOUNT")))
            Assert.Equal(CLng(lineIocode), lines.Rows(i)("IOCODE"))
            Assert.Equal("U" & (i + 2), slip.STLINEREFDATA.Rows(i)("UTREF"))
            ' Row i of STLINEREFDATA pairs the caller's UTREF with the LOGICALREF of the STLINE
            ' row written for that detail row.
            Assert.Equal(lines.Rows(i)("LOGICALREF").ToString, slip.STLINEREFDATA.Rows(i)("STLINEREF"))
        Next
    End Sub

    <Fact>
    Public Sub Writer_reports_a_refused_line_and_a_missing_firm()
        Connected()
        Dim slip = NewSlip("HALF", "2", "x")
        ' The amount "x" is refused on the second line. The result is 2, with a line error
        ' message, while the header and first line stay written.
        Assert.Equal(2, slip.SARF_FISYAZ())
        Assert.Contains("3-Sarf Fişi Satırları", slip.ERRORTEX)
        Assert.Equal(1L, Count("STLINE", "STFICHEREF = @p0", slip.FISID))

        ' The same calls under firm 9 return 1 with the header error, and no STFICHE row with that
        ' number exists.
        Connected(9)
        slip = NewSlip("NOFIRM", "2")
        Assert.Equal(1, slip.SARF_FISYAZ())
        Assert.Contains("1-Sarf Fişi", slip.ERRORTEX)
        Assert.Equal(0L, Count("STFICHE", "FICHENO = @p0", "NOFIRM"))
    End Sub

    ''' <summary>
    ''' Removal type 1 leaves each line's STLINECOST row in place, while type 3 deletes it.
    ''' </summary>
    <Theory>
    <InlineData(1, 1L)>
    <InlineData(3, 0L)>
    Public Sub Remove_takes_the_slip_its_lines_and_their_assignments(ByVal tip As Integer, ByVal costRowsLeft As Long)
        Connected()
        Dim slip = NewSlip("REMOVE", "2", "3")
        Assert.Equal(0, slip.SARF_FISYAZ())
        Dim fis = slip.FISID
        For Each row As DataRow In slip.STLINEREFDATA.Rows
            Dim line = CLng(row("STLINEREF"))
            Query("INSERT INTO LG_001_01_SLQCASGN (ASGNTYPE, STTRANSREF) VALUES (1, @p0)", line)
            ' Both rows point at the line through OWNERREF, one with MODULENR 2 and the slip as
            ' parent, the other with MODULENR 14 and parent 0. Both must be gone afterwards.
            Query("INSERT INTO LG_001_01_DEFNFLDSTRANV (MODULENR, PARENTREF, OWNERREF, LEVEL_) VALUES (2, @p0, @p1, 1), (14, 0, @p1, 1)", fis, line)
            ' Pegging rows are added on both sides, the line as the outgoing and as the incoming
            ' transaction.
            Query("INSERT INTO LG_001_01_STLNIOPEGGING (OUTSTTRREF, INSTTRREF) VALUES (@p0, 0), (0, @p0)", line)
            Query("INSERT INTO LG_001_01_PREACCDISTDETLINE (FICHEREF, MODULNR, PREVLINEREF) VALUES (0, 1, @p0)", line)
            Query("INSERT INTO LG_001_01_STLINECOST (STTRANSREF) VALUES (@p0)", line)
        Next
        Query("INSERT INTO LG_001_01_ACCFCASGN (FCREF, TYP) VALUES (@p0, 4)", fis)

        Assert.Equal(0, slip.STOKFISKALDIR(tip, fis.ToString))

        Assert.Equal(0L, Count("STFICHE", "LOGICALREF = @p0", fis))
        Assert.Equal(0L, Count("STLINE", "STFICHEREF = @p0", fis))
        For Each row As DataRow In slip.STLINEREFDATA.Rows
            Dim line = CLng(row("STLINEREF"))
            Assert.Equal(0L, Count("SLQCASGN", "STTRANSREF = @p0", line))
            Assert.Equal(0L, Count("DEFNFLDSTRANV", "OWNERREF = @p0", line))
            Assert.Equal(0L, Count("STLNIOPEGGING", "OUTSTTRREF = @p0 OR INSTTRREF = @p0", line))
            Assert.Equal(0L, Count("PREACCDISTDETLINE", "PREVLINEREF = @p0", line))
            Assert.Equal(costRowsLeft, Count("STLINECOST", "STTRANSREF = @p0", line))
        Next
        Assert.Equal(0L, Count("ACCFCASGN", "FCREF = @p0", fis))
    End Sub

    <Fact>
    Public Sub Remove_ignores_an_empty_ref_and_refuses_a_ref_that_is_no_number()
        Connected()
        Dim slip = NewSlip("KEEP", "2")
        Assert.Equal(0, slip.SARF_FISYAZ())
        ' An empty ref returns 0 without deleting anything.
        Assert.Equal(0, slip.STOKFISKALDIR(1, ""))
        ' A ref that is not a number returns 1 with the removal error, and the slip and its line
        ' stay in place.
        Assert.Equal(1, slip.STOKFISKALDIR(1, "12 OR 1=1"))
        Assert.Contains("Stok Fişleri Çıkartma", slip.ERRORTEX)
        Assert.Equal(1L, Count("STFICHE", "LOGICALREF = @p0", slip.FISID))
        Assert.Equal(1L, Count("STLINE", "STFICHEREF = @p0", slip.FISID))
    End Sub

    <Fact>
    Public Sub Log_appends_lines_and_starts_anew_past_five_million_bytes()
        Dim slip As New LOBJECT.STOKFISRECORD
        Dim file = IO.Path.Combine(slip.ApplicationPath(), "Log_Server.txt")
        ' The file is emptied first so the line count covers only this test's two entries.
        IO.File.WriteAllText(file, "")
        slip.Log_ConServer("first")
        slip.Log_ConServer("second")
        Dim lines = IO.File.ReadAllLines(file)
        Assert.Equal(2, lines.Length)
        Assert.EndsWith(": second", lines(1))

        ' The file is filled to 5,000,000 bytes with no line break before one more entry is
        ' logged. It must then hold exactly one line, ending in ": fresh".
        IO.File.WriteAllText(file, New String("x"c, 5000000))
        slip.Log_ConServer("fresh")
        lines = IO.File.ReadAllLines(file)
        Assert.Single(lines)
        Assert.EndsWith(": fresh", lines(0))
    End Sub

End Class
