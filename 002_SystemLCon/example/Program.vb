' Writes a consumption slip of two lines: SystemLCon.Example SERVER DATABASE USER PASSWORD [KEY]
Module Program

    ''' <summary>
    ''' Returns the process exit code: 2 when fewer than four arguments are given, 1 when the
    ''' connection is refused, otherwise whatever SARF_FISYAZ returned.
    ''' </summary>
    Function Main(ByVal args() As String) As Integer
        If args.Length < 4 Then
            Console.WriteLine("usage: SystemLCon.Example.exe SERVER DATABASE USER PASSWORD [KEY]")
            Return 2
        End If
        Dim lobj As New LOBJECT
        lobj.lisans(If(args.Length > 4, args(4), ""))
        ' Asks for a new connection with no existing SqlConnection and firm and period both 1; any
        ' nonzero result is a refusal whose reason is in ERRORTEX.
        If lobj.LOGOSQLCONNECT(LOBJECT.BAGLANTI.YENIBAGLANTI, Nothing, args(0), args(1), args(2), args(3), 1, 1) <> 0 Then
            Console.WriteLine("LOGOSQLCONNECT refused:" & lobj.ERRORTEX)
            Return 1
        End If

        Dim slip As New LOBJECT.STOKFISRECORD
        ' The 17 values follow the STOKFIS column order: today's date as dd.MM.yyyy, SAAT 10,
        ' TUTAR 75, ACIKLAMA1 Example, KULLANICI 1, EKVERGI 0.
        slip.STOKFISDATATABLO.Rows.Add("SARF-0001", Today.ToString("dd.MM.yyyy"), "10", "", "", "", "0", "0", "0", "75", "Example", "", "", "", "1", "", "0")
        ' Line amounts times unit price give 2 × 25 = 50 and 1 × 25 = 25, which add up to the
        ' header's 75.
        slip.STOKDETAYDATATABLO.Rows.Add("1", Today.Month, Today.Year, Today.ToString("dd.MM.yyyy"), "10", "0", "0", "2", "25", "50", "1", "1", "1", "1", "first line", "L1")
        slip.STOKDETAYDATATABLO.Rows.Add("2", Today.Month, Today.Year, Today.ToString("dd.MM.yyyy"), "10", "0", "0", "1", "25", "25", "1", "1", "1", "1", "second line", "L2")
        Dim result = slip.SARF_FISYAZ()
        Console.WriteLine("SARF_FISYAZ returned " & result & ", FISID " & slip.FISID & slip.ERRORTEX)
        Return result
    End Function

End Module
