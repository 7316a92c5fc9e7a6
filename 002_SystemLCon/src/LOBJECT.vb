Imports System.Data.SqlClient
Imports SystemLCon.Systemsql

''' <summary>
''' Holds the connection set-up and the licence check, plus two nested record classes that do the
''' SQL work. The nested classes never reach this object's fields; they use shared variables that
''' are not fields of this class (CON1, DATABASE1, FIRMA1, DONEM1, LsnPassword). The working order
''' is therefore lisans, then LOGOSQLCONNECT returning 0, then any number of FISYAZ or KALDIR calls
''' on record objects.
''' </summary>
Public Class LOBJECT


    ''' <summary>
    ''' Connection owned by this object and used only on the new-connection path. LOGOSQLCONNECT
    ''' closes it if it is open and reopens it with a rebuilt connection string on each such call,
    ''' so one LOBJECT holds at most one open connection of its own.
    ''' </summary>
    Public logocon As New SqlClient.SqlConnection
    ''' <summary>
    ''' Collects the reasons for the last LOGOSQLCONNECT failure. It is reset to empty at the start
    ''' of each call, and every message is prefixed with a line break, so a non-empty value always
    ''' starts with CR LF.
    ''' </summary>
    Public ERRORTEX As String


    ''' <summary>
    ''' Selects the path in LOGOSQLCONNECT. Only MEVCUTBAGLANTI is tested there, so YENIBAGLANTI and
    ''' any other integer cast to this type both take the path that opens logocon.
    ''' </summary>
    Public Enum BAGLANTI
        YENIBAGLANTI = 1
        MEVCUTBAGLANTI = 2
    End Enum

    ''' <summary>
    ''' Sets the shared LsnPassword that every other entry point checks before doing any work. The
    ''' decoded key must equal the local year, month and day joined as unpadded numbers, followed by
    ''' a fixed suffix. Month 3, day 5 contributes "35" after the year digits, while month 12, day 5
    ''' contributes "125", so a key matches only on the day it was made for.
    ''' </summary>
    Sub lisans(ByVal Key As Object)


        If sifrecoz(Key) = Now.Year & Now.Month & Now.Day & "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
            LsnPassword = "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs"
            Exit Sub
        End If

        ' Reached for every non-matching key, so a wrong key passed after a valid one disables the
        ' library again.
        LsnPassword = ""

    End Sub


    ''' <summary>
    ''' Prepares the shared state that the record classes use. It stores DATABASE, FIRMA and DONEM
    ''' in DATABASE1, FIRMA1 and DONEM1 and points CON1 at either the caller's connection or
    ''' logocon. It returns 0 on success, or 1 on failure with ERRORTEX filled. The record classes
    ''' build table names as LG_, then FIRMA as at least three digits, an underscore, and DONEM as
    ''' at least two, so FIRMA 5 and DONEM 1 give LG_005_01.
    ''' </summary>
    Public Function LOGOSQLCONNECT(ByVal BAGLANTI As BAGLANTI, ByVal MEVCUTCONNECTION As SqlConnection, ByVal SQLSERVER As String, ByVal DATABASE As String, ByVal USERID As String, ByVal PASSWORD As String, ByVal FIRMA As Integer, ByVal DONEM As Integer) As Integer
        Dim KOMUT As New SqlCommand
        Dim CONTR As Integer = 0
        ERRORTEX = ""

        ' These three assignments happen before the licence check, so even a call that returns 1
        ' for a missing licence replaces the values the record classes will use.
        DATABASE1 = DATABASE

        FIRMA1 = FIRMA

        DONEM1 = DONEM
        ' Without a successful lisans call for today's key nothing else runs, and CON1 keeps its
        ' previous value.
        If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
            ERRORTEX = ERRORTEX & vbCrLf & "Dll kullanma İzni Bulunamadı"
            CONTR = 1
            Return CONTR
        End If


        ' On the existing-connection path, CON1 takes the caller's connection as it is and the
        ' function returns without touching logocon. Only the Closed state is rejected. The dmy
        ' date format is not set on this path, so the session keeps whatever date format the
        ' caller's connection already has.
        If BAGLANTI = LOBJECT.BAGLANTI.MEVCUTBAGLANTI Then
            CON1 = MEVCUTCONNECTION
            If CON1.State = ConnectionState.Closed Then
                ERRORTEX = ERRORTEX & vbCrLf & "Mevcut Bağlantı Bağlı Değil"
                CONTR = 1
                Return CONTR
            End If
            CONTR = 0
            Return CONTR
        End If

        ' CON1 is pointed at logocon before any validation, so a failed attempt still leaves the
        ' record classes bound to this object's connection, which is then closed.
        CON1 = logocon
        ' ADO.NET allows the connection string to change only while the connection is closed, so
        ' an open logocon from a previous call is closed first.
        If logocon.State = ConnectionState.Open Then logocon.Close()

        Try
            ' The connection string is built by plain concatenation with SQL authentication
            ' fields. The empty checks come after this assignment, so an empty server or database
            ' still replaces the stored connection string but returns 1 before Open is attempted.
            logocon.ConnectionString = "Server=" & SQLSERVER & ";Database=" & DATABASE & ";User ID=" & USERID & ";Password=" & PASSWORD
            If DATABASE = "" Then
                ERRORTEX = ERRORTEX & vbCrLf & "Database Bulunamadı"
                CONTR = 1
                Return CONTR
            End If
            If SQLSERVER = "" Then
                ERRORTEX = ERRORTEX & vbCrLf & "Sql Server Bulunamadı"
                CONTR = 1
                Return CONTR
            End If
            ' Open throws on an unreachable server or a rejected login; the Catch below turns that
            ' into return code 1 with the error description appended.
            logocon.Open()
            If logocon.State = ConnectionState.Open Then
                KOMUT.Connection = logocon
                ' Sets the session to read date strings in day, month, year order. The setting
                ' lasts for the whole session on logocon, so any date text the record classes send
                ' later on this connection is parsed with it.
                KOMUT.CommandText = "Set DateFormat dmy"
                ' The reader is closed straight away because SET returns no rows, and an open
                ' reader on the connection would block the next command the record classes send.
                Dim VERIOKU0 As SqlDataReader = KOMUT.ExecuteReader
                VERIOKU0.Close()

                CONTR = 0
                Return CONTR
            Else
                ERRORTEX = ERRORTEX & vbCrLf & "Sql Bağlanmadı" & vbCrLf & Err.Description
                CONTR = 1
                Return CONTR
            End If

        Catch
            ' Inside this parameterless Catch, Err.Description holds the message of the caught
            ' exception, for example the one raised by a failed Open.
            ERRORTEX = ERRORTEX & vbCrLf & "Sql Bağlanmadı" & vbCrLf & Err.Description
            CONTR = 1
            Return CONTR
        End Try

    End Function

    ''' <summary>
    ''' Writes and removes stock slips. A caller fills row 0 of STOKFISDATATABLO with the header and
    ''' one STOKDETAYDATATABLO row per line, calls one of the FISYAZ functions, then reads FISID,
    ''' ERRORTEX and STLINEREFDATA. All SQL runs on the shared CON1 with the company and period from
    ''' the most recent LOGOSQLCONNECT call, not on any particular LOBJECT instance.
    ''' </summary>
    Public Class STOKFISRECORD

        ''' <summary>
        ''' Maps each input line's UTREF to the reference returned by that line's insert. Every
        ''' FISYAZ call rebuilds it from scratch, and only lines whose insert succeeded get a row.
        ''' Both columns are strings, because Columns.Add with only a name uses the default String
        ''' type.
        ''' </summary>
        Public STLINEREFDATA As New DataTable
        ''' <summary>
        ''' Reference of the header row inserted by the last FISYAZ call, or 0 when no header
        ''' reference was read. It is assigned on every exit after the licence check, failures
        ''' included.
        ''' </summary>
        Public FISID As Integer
        ''' <summary>
        ''' Error text for this object, separate from LOBJECT.ERRORTEX. Each FISYAZ or KALDIR call
        ''' resets it, and each failing line appends its own entry, so several failed lines can be
        ''' reported by one call.
        ''' </summary>
        Public ERRORTEX As String
        Public STOKFISDATATABLO As New STOKFISDATA.STOKFISDataTable
        Public STOKDETAYDATATABLO As New STOKFISDATA.STOKDETAYDataTable

        ''' <summary>
        ''' Returns the folder of the assembly file that contains this code rather than the process
        ''' working directory, so the log file sits next to the library.
        ''' </summary>
        Function ApplicationPath() As String

            Return IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)

        End Function
        ''' <summary>
        ''' Appends one time-stamped line to Log_Server.txt beside the assembly. When the file has
        ''' reached 5,000,000 bytes it is emptied first, so the log starts again from zero instead
        ''' of being rotated. Both steps swallow every exception, so logging never raises an error
        ''' to the caller.
        ''' </summary>
        Public Sub Log_ConServer(ByVal hatatex As String)
            Try
                ' FileInfo.Length throws when the file does not exist yet. That exception lands in
                ' the first Catch, and the append below then creates the file.
                Dim FI As New System.IO.FileInfo(ApplicationPath() & "\Log_Server.txt")
                If FI.Length >= 5000000 Then
                    System.IO.File.WriteAllText(ApplicationPath() & "\Log_Server.txt", "")
                End If

            Catch ex As Exception


            End Try
            Try
                ' Now is turned into text with the current culture's date and time format.
                IO.File.AppendAllText(ApplicationPath() & "\Log_Server.txt", Now & ": " & hatatex & vbNewLine)
            Catch
            End Try
        End Sub
        ''' <summary>
        ''' Inserts one stock slip with STOKFISTIPI 12 and IOKOD 3 for the header, then one line per
        ''' STOKDETAYDATATABLO row with IOKOD 4. It returns 0 when everything was written. It
        ''' returns 1 when the licence is missing or the header stage failed, in which case no line
        ''' is tried. It returns 2 when the header was written but at least one line failed; the
        ''' header stays in place in that case.
        ''' </summary>
        Function SARF_FISYAZ() As Integer
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                ' The licence failure shows a modal message box and returns before ERRORTEX is
                ' reset or FISID is set, so both keep their values from any previous call.
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Return 1
            End If
            ' Rows and columns are both cleared before the columns are re-added, so STLINEREFDATA
            ' only ever reflects the current call, even if a caller added columns of their own.
            STLINEREFDATA.Columns.Clear()
            STLINEREFDATA.Rows.Clear()
            STLINEREFDATA.Columns.Add("UTREF")
            STLINEREFDATA.Columns.Add("STLINEREF")
            Dim KOMUT As New SqlCommand
            ' The header and line SQL come from resource text containing placeholder tokens. Each
            ' Replace below substitutes every occurrence of its token, and CompareMethod.Binary is
            ' case-sensitive, so the tokens must match the resource text exactly.
            Dim STOKFIS As String = My.Resources.stokfis215
            Dim STOKDETAY As String = My.Resources.stokdetay215
            ' CON1 is whichever connection the last LOGOSQLCONNECT chose. If it is closed, the
            ' first ExecuteReader below fails inside the first Try and the call returns 1 with the
            ' 1- message.
            KOMUT.Connection = CON1
            Dim IOKOD As Integer = 3
            Dim IOKOD1 As Integer = 4
            Dim STOKFISTIPI As String = "12"
            Dim CONTR As Integer = 0

            ERRORTEX = ""
            Dim VERIOKU0 As SqlDataReader
            Try


                ' NO_BROWSETABLE is switched on for the session before the inserts, and the SIL
                ' block turns it off again on every path that reaches it, including the GoTo jumps
                ' from failed stages.
                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                ' The rows read here are discarded; the statement only has to run. A missing or
                ' misnamed LG_ table for the current FIRMA1 and DONEM1 therefore fails inside this
                ' Try and is reported with the 1- prefix before any insert is attempted.
                KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_STFICHE WHERE LOGICALREF ='0'"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

            Catch
                ERRORTEX = ERRORTEX & vbCrLf & "1-Sarf Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try

            ' These header substitutions are outside any Try. An empty STOKFISDATATABLO (Item(0)
            ' with no rows) or a column value that cannot be converted to a string throws straight
            ' to the caller, without ERRORTEX being set.
            STOKFIS = Replace(STOKFIS, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "STOKFISTIPI", STOKFISTIPI, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "IOKOD", IOKOD, , , CompareMethod.Binary)
            ' Text fields pass through sqltirnak before substitution, while numeric and date
            ' fields go in as their plain string form.
            STOKFIS = Replace(STOKFIS, "FISNO", sqltirnak(STOKFISDATATABLO.Item(0).Item("FISNO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "TARIH", STOKFISDATATABLO.Item(0).Item("TARIH"), , , CompareMethod.Binary)
            ' The hour part of the header time comes from the caller's SAAT column, whereas the
            ' minutes and seconds below are taken from the local clock at the moment the text is
            ' built.
            STOKFIS = Replace(STOKFIS, "SAAT", STOKFISDATATABLO.Item(0).Item("SAAT"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "BELGENO", sqltirnak(STOKFISDATATABLO.Item(0).Item("BELGENO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "OZELKOD", sqltirnak(STOKFISDATATABLO.Item(0).Item("OZELKOD")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "YETKIKODU", sqltirnak(STOKFISDATATABLO.Item(0).Item("YETKIKODU")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "AMBAR", STOKFISDATATABLO.Item(0).Item("AMBAR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "MALIYETGRUPAMBR", STOKFISDATATABLO.Item(0).Item("MALIYETGRUPAMBR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ISYERI", STOKFISDATATABLO.Item(0).Item("ISYERI"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "TUTAR", STOKFISDATATABLO.Item(0).Item("TUTAR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA1", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA1")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA2", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA2")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA3", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA3")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA4", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA4")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "KULLANICI", STOKFISDATATABLO.Item(0).Item("KULLANICI"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "DAKIKA", Now.Minute, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "SANIYE", Now.Second, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "DOKUMANIZLEMENO", sqltirnak(STOKFISDATATABLO.Item(0).Item("DOKUMANIZLEMENO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "EKVERGI", STOKFISDATATABLO.Item(0).Item("EKVERGI"), , , CompareMethod.Binary)
            Dim STOKFISREF As Integer = 0

            ' The header template must return a result row with a SCOPE_ID_COLUMN field. If it
            ' returns no row, the indexer throws, which becomes a 2- failure with CONTR 1 and no
            ' lines written.
            Try
                KOMUT.CommandText = STOKFIS
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                STOKFISREF = VERIOKU0("SCOPE_ID_COLUMN")
                VERIOKU0.Close()

                ' The setting is switched off before historyyaz runs and switched back on
                ' afterwards for the line inserts.
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
                ' historyyaz swallows its own errors, so a failed history insert never changes the
                ' return code.
                historyyaz(STOKFISREF, STOKFISDATATABLO.Item(0).Item("KULLANICI"))

            Catch
                ' If ExecuteReader itself threw, VERIOKU0 still refers to the earlier reader,
                ' which is already closed, so this Close is applied to a closed reader.
                VERIOKU0.Close()
                ERRORTEX = ERRORTEX & vbCrLf & "2-Sarf Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try


            ' These statements are outside a Try. If switching the setting on fails here, the
            ' exception leaves the function with the header already inserted.
            KOMUT.CommandText = "SET NO_BROWSETABLE ON"
            VERIOKU0 = KOMUT.ExecuteReader
            VERIOKU0.Read()
            VERIOKU0.Close()
            ' The variable is declared as String, so the 0 assigned at the start of each line is
            ' stored as "0". FIRE_FISYAZ and URETIMDEN_GIRIS_FISYAZ reset it to an empty string
            ' instead. A line whose insert returns no row is therefore recorded with STLINEREF "0"
            ' here and an empty string there.
            Dim STFICHECALISLINEREF As String = ""

            Dim STOKFISSATIRNO As Integer = 0

            Dim STOKFISDETAYI As String = ""
            ' Line numbers start at 1 and advance for every input row, even after a failed line.
            ' With three rows where the second fails, the lines written carry numbers 1 and 3.
            For I = 0 To STOKDETAYDATATABLO.Rows.Count - 1
                STFICHECALISLINEREF = 0
                STOKFISSATIRNO = STOKFISSATIRNO + 1
                ' Each line starts from a fresh copy of the unmodified template, so no token value
                ' from one line carries over to the next.
                STOKFISDETAYI = STOKDETAY
                STOKFISDETAYI = Replace(STOKFISDETAYI, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKREF", STOKDETAYDATATABLO.Item(I).Item("STOKREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISTIPI", STOKFISTIPI, , , CompareMethod.Binary)
                ' TARIHAY and TARIHYIL are replaced before TARIH because TARIH is a prefix of
                ' both. Replacing TARIH first would turn TARIHAY into the date text followed by
                ' AY, and the month token would never be filled.
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIHAY", STOKDETAYDATATABLO.Item(I).Item("TARIHAY"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIHYIL", STOKDETAYDATATABLO.Item(I).Item("TARIHYIL"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIH", STOKDETAYDATATABLO.Item(I).Item("TARIH"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "SAAT", STOKDETAYDATATABLO.Item(I).Item("SAAT"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "AMBAR", STOKDETAYDATATABLO.Item(I).Item("AMBAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "MALIYETGRUPAMBR", STOKDETAYDATATABLO.Item(I).Item("MALIYETGRUPAMBR"), , , CompareMethod.Binary)
                ' IOKOD1 is used here instead of IOKOD, so the lines get 4 while the header got 3.
                STOKFISDETAYI = Replace(STOKFISDETAYI, "IOKOD", IOKOD1, , , CompareMethod.Binary)
                ' Every line is tied to its header through the reference read back from the header
                ' insert.
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISREF", STOKFISREF, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISSATIRNO", STOKFISSATIRNO, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "MIKTAR", STOKDETAYDATATABLO.Item(I).Item("MIKTAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMFIYAT", STOKDETAYDATATABLO.Item(I).Item("BIRIMFIYAT"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TUTAR", STOKDETAYDATATABLO.Item(I).Item("TUTAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMREF", STOKDETAYDATATABLO.Item(I).Item("BIRIMREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMSETREF", STOKDETAYDATATABLO.Item(I).Item("BIRIMSETREF"), , , CompareMethod.Binary)
                ' The template tokens BIRIMUINFO1 and BIRIMUINFO2 are filled from the UINFO1 and
                ' UINFO2 columns; the names differ between the template and the table.
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMUINFO1", STOKDETAYDATATABLO.Item(I).Item("UINFO1"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMUINFO2", STOKDETAYDATATABLO.Item(I).Item("UINFO2"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "EKACIKLAMA", sqltirnak(STOKDETAYDATATABLO.Item(I).Item("EKACIKLAMA")), , , CompareMethod.Binary)

                ' Each line has its own Try. A failing line sets CONTR to 2 and appends to
                ' ERRORTEX, and the loop carries on with the next row.
                Try
                    Dim STR As DataRow
                    ' Runs before every line insert and its rows are discarded, like the check on
                    ' the header table.
                    KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_STLINE WHERE LOGICALREF = '0'"
                    VERIOKU0 = KOMUT.ExecuteReader
                    VERIOKU0.Read()
                    VERIOKU0.Close()

                    KOMUT.CommandText = STOKFISDETAYI
                    VERIOKU0 = KOMUT.ExecuteReader
                    ' The loop keeps the value from the last row returned. If the template yields
                    ' several result rows, only the final SCOPE_ID_COLUMN survives; if it yields
                    ' none, the reset value stays.
                    While VERIOKU0.Read
                        STFICHECALISLINEREF = VERIOKU0("SCOPE_ID_COLUMN")

                    End While

                    VERIOKU0.Close()
                    ' The mapping row is added only after the insert's reader is closed. A failure
                    ' anywhere above skips it, so STLINEREFDATA can end up with fewer rows than
                    ' STOKDETAYDATATABLO.
                    STR = STLINEREFDATA.NewRow
                    STR("UTREF") = STOKDETAYDATATABLO.Item(I).Item("UTREF")
                    STR("STLINEREF") = STFICHECALISLINEREF
                    STLINEREFDATA.Rows.Add(STR)
                Catch

                    VERIOKU0.Close()
                    ERRORTEX = ERRORTEX & vbCrLf & "3-Sarf Fişi Satırları" & vbCrLf & Err.Description
                    CONTR = 2
                End Try
            Next
' This block is reached both after the loop and by GoTo from the header stages. Its own errors are
' ignored, so the return code reflects only the slip work.
SIL:
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
            End Try
            ' FISID is 0 when the header stage failed before a reference was read.
            FISID = STOKFISREF
            Return CONTR
        End Function

        ''' <summary>
        ''' Follows the same flow as SARF_FISYAZ, with STOKFISTIPI 11 and the same IOKOD pair of 3
        ''' for the header and 4 for the lines. The error texts name Fire instead of Sarf, and the
        ''' return codes 0, 1 and 2 mean the same things.
        ''' </summary>
        Function FIRE_FISYAZ() As Integer
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Return 1
            End If
            STLINEREFDATA.Columns.Clear()
            STLINEREFDATA.Rows.Clear()
            STLINEREFDATA.Columns.Add("UTREF")
            STLINEREFDATA.Columns.Add("STLINEREF")
            Dim KOMUT As New SqlCommand
            Dim STOKFIS As String = My.Resources.stokfis215
            Dim STOKDETAY As String = My.Resources.stokdetay215
            KOMUT.Connection = CON1
            Dim IOKOD As Integer = 3
            Dim IOKOD1 As Integer = 4
            Dim STOKFISTIPI As String = "11"
            Dim CONTR As Integer = 0

            ERRORTEX = ""
            Dim VERIOKU0 As SqlDataReader
            ' Same session setting and table check as the Sarf variant. A failure here is reported
            ' with the 1- prefix and jumps to SIL with CONTR 1.
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()


                KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_STFICHE WHERE LOGICALREF = 0"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

            Catch
                ERRORTEX = ERRORTEX & vbCrLf & "1-Fire Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try

            ' EKVERGI is taken from the caller's header row here, unlike URETIMDEN_GIRIS_FISYAZ,
            ' which always writes 0.
            STOKFIS = Replace(STOKFIS, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "STOKFISTIPI", STOKFISTIPI, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "IOKOD", IOKOD, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "FISNO", sqltirnak(STOKFISDATATABLO.Item(0).Item("FISNO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "TARIH", STOKFISDATATABLO.Item(0).Item("TARIH"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "SAAT", STOKFISDATATABLO.Item(0).Item("SAAT"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "BELGENO", sqltirnak(STOKFISDATATABLO.Item(0).Item("BELGENO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "OZELKOD", sqltirnak(STOKFISDATATABLO.Item(0).Item("OZELKOD")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "YETKIKODU", sqltirnak(STOKFISDATATABLO.Item(0).Item("YETKIKODU")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "AMBAR", STOKFISDATATABLO.Item(0).Item("AMBAR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "MALIYETGRUPAMBR", STOKFISDATATABLO.Item(0).Item("MALIYETGRUPAMBR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ISYERI", STOKFISDATATABLO.Item(0).Item("ISYERI"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "TUTAR", STOKFISDATATABLO.Item(0).Item("TUTAR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA1", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA1")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA2", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA2")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA3", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA3")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA4", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA4")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "KULLANICI", STOKFISDATATABLO.Item(0).Item("KULLANICI"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "DAKIKA", Now.Minute, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "SANIYE", Now.Second, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "DOKUMANIZLEMENO", sqltirnak(STOKFISDATATABLO.Item(0).Item("DOKUMANIZLEMENO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "EKVERGI", STOKFISDATATABLO.Item(0).Item("EKVERGI"), , , CompareMethod.Binary)
            ' A value still at 0 after the Try below means the header insert reported no
            ' reference, so FISID will also be 0.
            Dim STOKFISREF As Integer = 0
            Try
                KOMUT.CommandText = STOKFIS
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                STOKFISREF = VERIOKU0("SCOPE_ID_COLUMN")
                VERIOKU0.Close()

                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
                historyyaz(STOKFISREF, STOKFISDATATABLO.Item(0).Item("KULLANICI"))
            Catch
                VERIOKU0.Close()
                ERRORTEX = ERRORTEX & vbCrLf & "2-Fire Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try
            ' The line stage begins outside any Try, so a failure while switching the setting on
            ' here escapes to the caller with the header already written.
            KOMUT.CommandText = "SET NO_BROWSETABLE ON"
            VERIOKU0 = KOMUT.ExecuteReader
            VERIOKU0.Read()
            VERIOKU0.Close()
            Dim STFICHECALISLINEREF As String = ""

            Dim STOKFISSATIRNO As Integer = 0

            Dim STOKFISDETAYI As String = ""
            For I = 0 To STOKDETAYDATATABLO.Rows.Count - 1
                ' Reset to an empty string for each line, so a line insert that returns no result
                ' row records STLINEREF as an empty string.
                STFICHECALISLINEREF = ""
                STOKFISSATIRNO = STOKFISSATIRNO + 1
                STOKFISDETAYI = STOKDETAY
                STOKFISDETAYI = Replace(STOKFISDETAYI, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKREF", STOKDETAYDATATABLO.Item(I).Item("STOKREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISTIPI", STOKFISTIPI, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIHAY", STOKDETAYDATATABLO.Item(I).Item("TARIHAY"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIHYIL", STOKDETAYDATATABLO.Item(I).Item("TARIHYIL"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIH", STOKDETAYDATATABLO.Item(I).Item("TARIH"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "SAAT", STOKDETAYDATATABLO.Item(I).Item("SAAT"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "AMBAR", STOKDETAYDATATABLO.Item(I).Item("AMBAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "MALIYETGRUPAMBR", STOKDETAYDATATABLO.Item(I).Item("MALIYETGRUPAMBR"), , , CompareMethod.Binary)
                ' The lines get IOKOD1 (4) while the header got IOKOD (3).
                STOKFISDETAYI = Replace(STOKFISDETAYI, "IOKOD", IOKOD1, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISREF", STOKFISREF, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISSATIRNO", STOKFISSATIRNO, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "MIKTAR", STOKDETAYDATATABLO.Item(I).Item("MIKTAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMFIYAT", STOKDETAYDATATABLO.Item(I).Item("BIRIMFIYAT"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TUTAR", STOKDETAYDATATABLO.Item(I).Item("TUTAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMREF", STOKDETAYDATATABLO.Item(I).Item("BIRIMREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMSETREF", STOKDETAYDATATABLO.Item(I).Item("BIRIMSETREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMUINFO1", STOKDETAYDATATABLO.Item(I).Item("UINFO1"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMUINFO2", STOKDETAYDATATABLO.Item(I).Item("UINFO2"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "EKACIKLAMA", sqltirnak(STOKDETAYDATATABLO.Item(I).Item("EKACIKLAMA")), , , CompareMethod.Binary)


                ' Per-line Try: one failed line sets CONTR to 2 without stopping the remaining
                ' rows.
                Try
                    Dim STR As DataRow
                    KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_STLINE WHERE LOGICALREF = '0'"
                    VERIOKU0 = KOMUT.ExecuteReader
                    VERIOKU0.Read()
                    VERIOKU0.Close()

                    KOMUT.CommandText = STOKFISDETAYI
                    VERIOKU0 = KOMUT.ExecuteReader
                    While VERIOKU0.Read
                        STFICHECALISLINEREF = VERIOKU0("SCOPE_ID_COLUMN")

                    End While

                    VERIOKU0.Close()
                    STR = STLINEREFDATA.NewRow
                    STR("UTREF") = STOKDETAYDATATABLO.Item(I).Item("UTREF")
                    STR("STLINEREF") = STFICHECALISLINEREF
                    STLINEREFDATA.Rows.Add(STR)
                Catch

                    VERIOKU0.Close()
                    ERRORTEX = ERRORTEX & vbCrLf & "3-Fire Fişi Satırları " & vbCrLf & Err.Description
                    CONTR = 2
                End Try
            Next
' Always switches the session setting off, whichever stage was reached.
SIL:
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
            End Try
            FISID = STOKFISREF
            Return CONTR
        End Function

        ''' <summary>
        ''' Follows the same flow as the other two writers, with STOKFISTIPI 13 and IOKOD 1 for both
        ''' the header and the lines. EKVERGI is fixed to 0 instead of being taken from the caller's
        ''' header row.
        ''' </summary>
        Function URETIMDEN_GIRIS_FISYAZ() As Integer
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Return 1
            End If
            STLINEREFDATA.Columns.Clear()
            STLINEREFDATA.Rows.Clear()
            STLINEREFDATA.Columns.Add("UTREF")
            STLINEREFDATA.Columns.Add("STLINEREF")
            Dim KOMUT As New SqlCommand
            Dim STOKFIS As String = My.Resources.stokfis215
            Dim STOKDETAY As String = My.Resources.stokdetay215
            KOMUT.Connection = CON1
            ' Both values are 1 here, unlike the 3 and 4 pair used by SARF_FISYAZ and FIRE_FISYAZ.
            Dim IOKOD As Integer = 1
            Dim IOKOD1 As Integer = 1
            Dim STOKFISTIPI As String = "13"
            Dim CONTR As Integer = 0

            ERRORTEX = ""
            Dim VERIOKU0 As SqlDataReader
            Try


                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_STFICHE WHERE LOGICALREF = 0"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

            Catch
                ERRORTEX = ERRORTEX & vbCrLf & "1-Üretimden Giriş Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try

            STOKFIS = Replace(STOKFIS, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "STOKFISTIPI", STOKFISTIPI, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "IOKOD", IOKOD, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "FISNO", sqltirnak(STOKFISDATATABLO.Item(0).Item("FISNO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "TARIH", STOKFISDATATABLO.Item(0).Item("TARIH"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "SAAT", STOKFISDATATABLO.Item(0).Item("SAAT"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "BELGENO", sqltirnak(STOKFISDATATABLO.Item(0).Item("BELGENO")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "OZELKOD", sqltirnak(STOKFISDATATABLO.Item(0).Item("OZELKOD")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "YETKIKODU", sqltirnak(STOKFISDATATABLO.Item(0).Item("YETKIKODU")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "AMBAR", STOKFISDATATABLO.Item(0).Item("AMBAR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "MALIYETGRUPAMBR", STOKFISDATATABLO.Item(0).Item("MALIYETGRUPAMBR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ISYERI", STOKFISDATATABLO.Item(0).Item("ISYERI"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "TUTAR", STOKFISDATATABLO.Item(0).Item("TUTAR"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA1", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA1")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA2", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA2")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA3", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA3")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "ACIKLAMA4", sqltirnak(STOKFISDATATABLO.Item(0).Item("ACIKLAMA4")), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "KULLANICI", STOKFISDATATABLO.Item(0).Item("KULLANICI"), , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "DAKIKA", Now.Minute, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "SANIYE", Now.Second, , , CompareMethod.Binary)
            STOKFIS = Replace(STOKFIS, "DOKUMANIZLEMENO", sqltirnak(STOKFISDATATABLO.Item(0).Item("DOKUMANIZLEMENO")), , , CompareMethod.Binary)
            ' Written as the literal 0, so any EKVERGI value in the header row is ignored.
            STOKFIS = Replace(STOKFIS, "EKVERGI", "0", , , CompareMethod.Binary)
            Dim STOKFISREF As Integer = 0

            Try
                KOMUT.CommandText = STOKFIS
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                STOKFISREF = VERIOKU0("SCOPE_ID_COLUMN")
                VERIOKU0.Close()

                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                ' History is written only after the header insert has returned its reference. Any
                ' error inside historyyaz stays inside it.
                historyyaz(STOKFISREF, STOKFISDATATABLO.Item(0).Item("KULLANICI"))

            Catch
                VERIOKU0.Close()
                ERRORTEX = ERRORTEX & vbCrLf & "2-Üretimden Giriş Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try
            KOMUT.CommandText = "SET NO_BROWSETABLE ON"
            VERIOKU0 = KOMUT.ExecuteReader
            VERIOKU0.Read()
            VERIOKU0.Close()
            Dim STFICHECALISLINEREF As String = ""

            Dim STOKFISSATIRNO As Integer = 0

            Dim STOKFISDETAYI As String = ""
            For I = 0 To STOKDETAYDATATABLO.Rows.Count - 1
                STFICHECALISLINEREF = ""
                STOKFISSATIRNO = STOKFISSATIRNO + 1
                STOKFISDETAYI = STOKDETAY
                STOKFISDETAYI = Replace(STOKFISDETAYI, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKREF", STOKDETAYDATATABLO.Item(I).Item("STOKREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISTIPI", STOKFISTIPI, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIHAY", STOKDETAYDATATABLO.Item(I).Item("TARIHAY"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIHYIL", STOKDETAYDATATABLO.Item(I).Item("TARIHYIL"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TARIH", STOKDETAYDATATABLO.Item(I).Item("TARIH"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "SAAT", STOKDETAYDATATABLO.Item(I).Item("SAAT"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "AMBAR", STOKDETAYDATATABLO.Item(I).Item("AMBAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "MALIYETGRUPAMBR", STOKDETAYDATATABLO.Item(I).Item("MALIYETGRUPAMBR"), , , CompareMethod.Binary)
                ' IOKOD1 equals IOKOD here, so the lines and the header get the same value, 1.
                STOKFISDETAYI = Replace(STOKFISDETAYI, "IOKOD", IOKOD1, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISREF", STOKFISREF, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "STOKFISSATIRNO", STOKFISSATIRNO, , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "MIKTAR", STOKDETAYDATATABLO.Item(I).Item("MIKTAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMFIYAT", STOKDETAYDATATABLO.Item(I).Item("BIRIMFIYAT"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "TUTAR", STOKDETAYDATATABLO.Item(I).Item("TUTAR"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMREF", STOKDETAYDATATABLO.Item(I).Item("BIRIMREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMSETREF", STOKDETAYDATATABLO.Item(I).Item("BIRIMSETREF"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMUINFO1", STOKDETAYDATATABLO.Item(I).Item("UINFO1"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "BIRIMUINFO2", STOKDETAYDATATABLO.Item(I).Item("UINFO2"), , , CompareMethod.Binary)
                STOKFISDETAYI = Replace(STOKFISDETAYI, "EKACIKLAMA", sqltirnak(STOKDETAYDATATABLO.Item(I).Item("EKACIKLAMA")), , , CompareMethod.Binary)

                ' As in the other writers, the line's discarded table read and its insert share
                ' one Try, so either failing marks only this line.
                Try
                    Dim STR As DataRow
                    KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_STLINE WHERE LOGICALREF = '0'"
                    VERIOKU0 = KOMUT.ExecuteReader
                    VERIOKU0.Read()
                    VERIOKU0.Close()

                    KOMUT.CommandText = STOKFISDETAYI
                    VERIOKU0 = KOMUT.ExecuteReader
                    While VERIOKU0.Read
                        STFICHECALISLINEREF = VERIOKU0("SCOPE_ID_COLUMN")

                    End While

                    VERIOKU0.Close()
                    STR = STLINEREFDATA.NewRow
                    STR("UTREF") = STOKDETAYDATATABLO.Item(I).Item("UTREF")
                    STR("STLINEREF") = STFICHECALISLINEREF
                    STLINEREFDATA.Rows.Add(STR)
                Catch

                    VERIOKU0.Close()

                    ' Each failed line adds its own 3- entry, so ERRORTEX can list several lines
                    ' from one call.
                    ERRORTEX = ERRORTEX & vbCrLf & "3-Üretimden Giriş Fişi Satırları " & vbCrLf & Err.Description
                    CONTR = 2
                End Try
            Next
SIL:
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
            End Try
            ' FISID is set even when CONTR is 1, so a caller must check the return code before
            ' trusting it.
            FISID = STOKFISREF
            Return CONTR
        End Function

        ''' <summary>
        ''' Deletes a stock slip. It first collects the LOGICALREF of every line whose STFICHEREF is
        ''' FISREF, then deletes each line row and its linked rows in other tables. After that it
        ''' deletes the slip's ACCFCASGN rows with TYP 4 and finally the header. It returns 0 on
        ''' success or when FISREF is empty, and 1 on any failure. The statements run one by one
        ''' with no transaction, so a failure partway leaves the earlier deletes applied.
        ''' </summary>
        Function STOKFISKALDIR(ByVal TIP As Integer, ByVal FISREF As String) As Integer
            ' An empty reference counts as nothing to delete and returns 0 before the licence
            ' check, without touching ERRORTEX.
            If FISREF = "" Or FISREF = "" Then
                Return 0
            End If
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Return 1
            End If
            Dim KOMUT As New SqlCommand
            Dim VERIOKU0 As SqlDataReader
            Dim FIRMADONEM As String = "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00")

            KOMUT.Connection = CON1
            Dim CONTR As Integer = 0
            ERRORTEX = ""
            Dim REF00 As New DataTable
            REF00.Columns.Add("REF")
            Try
                ' Long.Parse both validates and normalises the reference before it is concatenated
                ' into SQL. " 0042" becomes "42", while text such as "12A" throws, lands in the
                ' Catch and returns 1 with nothing deleted.
                FISREF = Long.Parse(FISREF).ToString()

                ' All line references are read into REF00 and the reader is closed before any
                ' delete, because each delete below opens its own reader on the same connection.
                KOMUT.CommandText = "SELECT LOGICALREF FROM " & FIRMADONEM & "_STLINE WHERE STFICHEREF='" & FISREF & "'"
                VERIOKU0 = KOMUT.ExecuteReader
                While VERIOKU0.Read
                    REF00.Rows.Add(New Object() {VERIOKU0("LOGICALREF")})
                End While
                VERIOKU0.Close()

                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                ' If the slip has no lines, the loop does nothing and only the ACCFCASGN rows and
                ' the header are deleted.
                For II = 0 To REF00.Rows.Count - 1

                    ' TIP 1 and TIP 2 run the same set of deletes, and TIP 3 adds the STLINECOST
                    ' rows. Any other TIP value skips every line-level delete, yet the header
                    ' below is still removed, so with TIP 4 the STLINE rows stay in place.
                    If TIP = 1 Or TIP = 2 Then


                        ' The line row goes first, followed by rows in other tables keyed by the
                        ' same line reference through STTRANSREF, OWNERREF, OUTSTTRREF, INSTTRREF
                        ' or PREVLINEREF.
                        KOMUT.CommandText = "DELETE FROM  " & FIRMADONEM & "_STLINE WHERE LOGICALREF = '" & REF00.Rows(II).Item("REF") & "'"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_SLQCASGN WHERE (ASGNTYPE = 1) AND (STTRANSREF = '" & REF00.Rows(II).Item("REF") & "')"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        ' This delete is also filtered by the slip reference as PARENTREF, while
                        ' the next DEFNFLDSTRANV delete uses PARENTREF 0 with a different
                        ' MODULENR.
                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_DEFNFLDSTRANV WHERE (MODULENR = 2) AND (PARENTREF = '" & FISREF & "') AND (OWNERREF = '" & REF00.Rows(II).Item("REF") & "') AND (LEVEL_ = 1)"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_DEFNFLDSTRANV WHERE (MODULENR = 14) AND (PARENTREF = 0) AND (OWNERREF = '" & REF00.Rows(II).Item("REF") & "') AND (LEVEL_ = 1)"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()


                        ' A row is removed when the line sits on either side of the link, which is
                        ' why both OUTSTTRREF and INSTTRREF are tested.
                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_STLNIOPEGGING WHERE ((OUTSTTRREF = '" & REF00.Rows(II).Item("REF") & "') OR (INSTTRREF = '" & REF00.Rows(II).Item("REF") & "'))"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_PREACCDISTDETLINE WHERE FICHEREF = 0 AND MODULNR = 1 AND PREVLINEREF = '" & REF00.Rows(II).Item("REF") & "'"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                    End If
                    If TIP = 3 Then
                        KOMUT.CommandText = "DELETE FROM  " & FIRMADONEM & "_STLINE WHERE LOGICALREF = '" & REF00.Rows(II).Item("REF") & "'"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_SLQCASGN WHERE (ASGNTYPE = 1) AND (STTRANSREF = '" & REF00.Rows(II).Item("REF") & "')"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_DEFNFLDSTRANV WHERE (MODULENR = 2) AND (PARENTREF = '" & FISREF & "') AND (OWNERREF = '" & REF00.Rows(II).Item("REF") & "') AND (LEVEL_ = 1)"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_DEFNFLDSTRANV WHERE (MODULENR = 14) AND (PARENTREF = 0) AND (OWNERREF = '" & REF00.Rows(II).Item("REF") & "') AND (LEVEL_ = 1)"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        ' Only TIP 3 removes the STLINECOST rows for the line.
                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_STLINECOST WHERE (STTRANSREF = '" & REF00.Rows(II).Item("REF") & "')"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()



                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_STLNIOPEGGING WHERE ((OUTSTTRREF = '" & REF00.Rows(II).Item("REF") & "') OR (INSTTRREF = '" & REF00.Rows(II).Item("REF") & "'))"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                        KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_PREACCDISTDETLINE WHERE FICHEREF = 0 AND MODULNR = 1 AND PREVLINEREF = '" & REF00.Rows(II).Item("REF") & "'"
                        VERIOKU0 = KOMUT.ExecuteReader
                        VERIOKU0.Read()
                        VERIOKU0.Close()

                    End If
                Next
                ' The setting is switched off and straight back on between the line deletes and
                ' the slip-level deletes. Both statements sit in the same Try, so a failure here
                ' also returns 1.
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()


                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()


                ' TYP 4 limits this to one kind of ACCFCASGN row for the slip, whereas
                ' MUHASEBEFISKALDIR deletes by ACCFCREF without a type filter.
                KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_ACCFCASGN WHERE ((FCREF = '" & FISREF & "') AND (TYP = 4))"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                ' The header delete passes the reference to sp_executesql as an int parameter,
                ' with the number appended as literal text. A value Long.Parse accepts but that
                ' exceeds the int range, such as 3000000000, fails on the server and returns 1
                ' after the line deletes have already run.
                KOMUT.CommandText = "exec sp_executesql N'DELETE FROM " & FIRMADONEM & "_STFICHE WHERE LOGICALREF = @P1',N'@P1 int'," & FISREF
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

            Catch
                ERRORTEX = ERRORTEX & vbCrLf & "Stok Fişleri Çıkartma " & vbCrLf & Err.Description
                CONTR = 1
            End Try
            ' Runs after success and after failure alike, so the session setting ends switched
            ' off; its own errors are ignored.
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
            End Try
            Return CONTR
        End Function

        ''' <summary>
        ''' Inserts one history record for the slip just written, from a resource template passed
        ''' through sifrecoz, with TABLEREF fixed to 8. Exceptions from the substitutions and the
        ''' insert are swallowed, so callers get no signal when it fails. Without a licence it shows
        ''' a message box and returns.
        ''' </summary>
        Sub historyyaz(ByVal FISNO As Object, ByVal LGUSER As Object)
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Exit Sub
            End If
            Dim KOMUT00 As New SqlCommand
            Dim VERIOKU00 As SqlDataReader
            KOMUT00.Connection = CON1
            Dim FIRMADONEM0 As String = "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00")
            Dim history As String = sifrecoz(My.Resources.history)
            Try

                history = Replace(history, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                history = Replace(history, "FIRMADONEM", FIRMADONEM0, , , CompareMethod.Binary)
                history = Replace(history, "TABLEREF", "8", , , CompareMethod.Binary)
                ' FISNO here receives the reference returned by the header insert, not the slip
                ' number from the caller's table.
                history = Replace(history, "FISNO", FISNO, , , CompareMethod.Binary)
                history = Replace(history, "KULLANICI", LGUSER, , , CompareMethod.Binary)
                ' TARIH receives the full current date and time as text in the current culture,
                ' while SAAT, DAKIKA and SANIYE receive the hour, minute and second as plain
                ' numbers.
                history = Replace(history, "TARIH", Now(), , , CompareMethod.Binary)
                history = Replace(history, "SAAT", Now.Hour, , , CompareMethod.Binary)
                history = Replace(history, "DAKIKA", Now.Minute, , , CompareMethod.Binary)
                history = Replace(history, "SANIYE", Now.Second, , , CompareMethod.Binary)

                KOMUT00.CommandText = history
                VERIOKU00 = KOMUT00.ExecuteReader
                VERIOKU00.Read()
                VERIOKU00.Close()

            Catch
            End Try
        End Sub

    End Class

    ''' <summary>
    ''' Writes and removes accounting slips the way STOKFISRECORD handles stock slips. The caller
    ''' fills row 0 of MUHFISDATATABLO and the MUHDETAYDATATABLO lines, calls
    ''' MUHASEBE_MAHSUP_FISYAZ, and reads FISID and ERRORTEX afterwards. No per-line reference table
    ''' is kept here.
    ''' </summary>
    Public Class MUHASEBEFISRECORD
        Public FISID As Integer
        Public ERRORTEX As String
        Public MUHFISDATATABLO As New STOKFISDATA.MUHFISDataTable
        Public MUHDETAYDATATABLO As New STOKFISDATA.MUHDETAYDataTable


        ''' <summary>
        ''' Inserts one accounting slip with MUHFISTIPI 4, then one line per MUHDETAYDATATABLO row.
        ''' The return codes match the stock writers: 0 when all rows are written, 1 for a licence
        ''' or header failure with no lines tried, 2 when the header was written but some lines
        ''' failed. Unlike the stock writers, both templates pass through sifrecoz before use.
        ''' </summary>
        Function MUHASEBE_MAHSUP_FISYAZ() As Integer
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Return 1
            End If
            Dim KOMUT As New SqlCommand

            Dim MUHFIS As String = sifrecoz(My.Resources.muhfis215)
            Dim MUHDETAY As String = sifrecoz(My.Resources.muhdetay215)
            KOMUT.Connection = CON1

            Dim MUHFISTIPI As String = "4"

            Dim CONTR As Integer = 0

            ERRORTEX = ""
            Dim VERIOKU0 As SqlDataReader
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                ' The rows are discarded; a missing EMFICHE table for the current company and
                ' period fails here, before any insert is attempted.
                KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_EMFICHE WHERE LOGICALREF = 0"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
                ERRORTEX = ERRORTEX & vbCrLf & "Muhasebe Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try

            MUHFIS = Replace(MUHFIS, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "MUHFISTIPI", MUHFISTIPI, , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "FISNO", sqltirnak(MUHFISDATATABLO.Item(0).Item("FISNO")), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "TARIH", MUHFISDATATABLO.Item(0).Item("TARIH"), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "BELGENO", sqltirnak(MUHFISDATATABLO.Item(0).Item("BELGENO")), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "OZELKOD", sqltirnak(MUHFISDATATABLO.Item(0).Item("OZELKOD")), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "YETKIKODU", sqltirnak(MUHFISDATATABLO.Item(0).Item("YETKIKODU")), , , CompareMethod.Binary)
            ' DETBILGI goes in as plain text without sqltirnak, the same as ISYERI and TUTAR.
            MUHFIS = Replace(MUHFIS, "ISYERI", MUHFISDATATABLO.Item(0).Item("ISYERI"), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "DETBILGI", MUHFISDATATABLO.Item(0).Item("DETBILGI"), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "TUTAR", MUHFISDATATABLO.Item(0).Item("TUTAR"), , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "KULLANICI", MUHFISDATATABLO.Item(0).Item("KULLANICI"), , , CompareMethod.Binary)
            ' The hour and minute come from the local clock, not from the caller's row. The minute
            ' token is spelled DADIKA, and with binary comparison it is filled only where the
            ' template uses exactly that spelling.
            MUHFIS = Replace(MUHFIS, "SAAT", Now.Hour, , , CompareMethod.Binary)
            MUHFIS = Replace(MUHFIS, "DADIKA", Now.Minute, , , CompareMethod.Binary)

            Dim MUHFISREF As Integer = 0

            Try
                KOMUT.CommandText = MUHFIS
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                ' The header template must yield a row with SCOPE_ID_COLUMN; with no row, the
                ' indexer throws and the call returns 1 before any line is written.
                MUHFISREF = VERIOKU0("SCOPE_ID_COLUMN")
                VERIOKU0.Close()

                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
                ' History for accounting slips is written by this class's own historyyaz, which
                ' uses TABLEREF 28.
                historyyaz(MUHFISREF, MUHFISDATATABLO.Item(0).Item("KULLANICI"))
            Catch
                VERIOKU0.Close()
                ERRORTEX = ERRORTEX & vbCrLf & "Muhasebe Fişi " & vbCrLf & Err.Description
                CONTR = 1
                GoTo SIL
            End Try


            ' Outside any Try: if switching the setting on fails, the exception leaves the
            ' function with the header already inserted.
            KOMUT.CommandText = "SET NO_BROWSETABLE ON"
            VERIOKU0 = KOMUT.ExecuteReader
            VERIOKU0.Read()
            VERIOKU0.Close()


            Dim MUHFISSATIRNO As Integer = 0

            Dim MUHFISDETAYI As String = ""
            For I = 0 To MUHDETAYDATATABLO.Rows.Count - 1
                ' Line numbers start at 1 and advance even past failed lines, so a failure leaves
                ' a gap in the numbering of the lines written.
                MUHFISSATIRNO = MUHFISSATIRNO + 1
                MUHFISDETAYI = MUHDETAY
                MUHFISDETAYI = Replace(MUHFISDETAYI, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "FIRMADONEM", "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "TARIHAY", MUHDETAYDATATABLO.Item(I).Item("TARIHAY"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "TARIHYIL", MUHDETAYDATATABLO.Item(I).Item("TARIHYIL"), , , CompareMethod.Binary)
                ' TARIH comes after TARIHAY and TARIHYIL because it is a prefix of both and would
                ' otherwise corrupt those tokens.
                MUHFISDETAYI = Replace(MUHFISDETAYI, "TARIH", MUHDETAYDATATABLO.Item(I).Item("TARIH"), , , CompareMethod.Binary)
                ' TTIP is substituted into the text first and then also decides below which of
                ' BORC and ALACAK receives the amount.
                MUHFISDETAYI = Replace(MUHFISDETAYI, "TTIP", MUHDETAYDATATABLO.Item(I).Item("TTIP"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "HESAPREF", MUHDETAYDATATABLO.Item(I).Item("HESAPREF"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "MUHFISREF", MUHFISREF, , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "MUHFISTIPI", MUHFISTIPI, , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "ISYERI", MUHDETAYDATATABLO.Item(I).Item("ISYERI"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "HESAPKOD", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("HESAPKOD")), , , CompareMethod.Binary)

                ' A TTIP of "0" puts TUTAR into BORC and 0 into ALACAK, and "1" does the reverse,
                ' so TTIP 1 with TUTAR 150 gives BORC 0 and ALACAK 150. Any other TTIP value
                ' leaves both tokens unreplaced in the SQL text.
                If MUHDETAYDATATABLO.Item(I).Item("TTIP") = "0" Then
                    MUHFISDETAYI = Replace(MUHFISDETAYI, "BORC", MUHDETAYDATATABLO.Item(I).Item("TUTAR"), , , CompareMethod.Binary)
                    MUHFISDETAYI = Replace(MUHFISDETAYI, "ALACAK", "0", , , CompareMethod.Binary)
                End If
                If MUHDETAYDATATABLO.Item(I).Item("TTIP") = "1" Then
                    MUHFISDETAYI = Replace(MUHFISDETAYI, "BORC", "0", , , CompareMethod.Binary)
                    MUHFISDETAYI = Replace(MUHFISDETAYI, "ALACAK", MUHDETAYDATATABLO.Item(I).Item("TUTAR"), , , CompareMethod.Binary)
                End If
                MUHFISDETAYI = Replace(MUHFISDETAYI, "MUHFISSATIRNO", MUHFISSATIRNO, , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "ACIKLAMA", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("ACIKLAMA")), , , CompareMethod.Binary)
                ' TUTAR is also replaced on its own after the BORC and ALACAK choice, for any
                ' place where the template uses the amount directly.
                MUHFISDETAYI = Replace(MUHFISDETAYI, "TUTAR", MUHDETAYDATATABLO.Item(I).Item("TUTAR"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "MIKTAR", MUHDETAYDATATABLO.Item(I).Item("MIKTAR"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "MASRAFMERKEZ", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("MASRAFMERKEZ")), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "OZELKOD", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("OZELKOD")), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "ENDEKS", MUHDETAYDATATABLO.Item(I).Item("ENDEKS"), , , CompareMethod.Binary)
                ' ENDEKS, ENFLASYONDISI, HESAPLAMADISI and BAVEBSDEKULLAN go in without sqltirnak,
                ' while the text fields around them are passed through it.
                MUHFISDETAYI = Replace(MUHFISDETAYI, "ENFLASYONDISI", MUHDETAYDATATABLO.Item(I).Item("ENFLASYONDISI"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "HESAPLAMADISI", MUHDETAYDATATABLO.Item(I).Item("HESAPLAMADISI"), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "FATURANO", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("FATURANO")), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "CHUNVANI", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("CHUNVANI")), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "VERGIKIMLIKNO", sqltirnak(MUHDETAYDATATABLO.Item(I).Item("VERGIKIMLIKNO")), , , CompareMethod.Binary)
                MUHFISDETAYI = Replace(MUHFISDETAYI, "BAVEBSDEKULLAN", MUHDETAYDATATABLO.Item(I).Item("BAVEBSDEKULLAN"), , , CompareMethod.Binary)

                ' Each line has its own Try. Unlike the stock writers, the line insert's result
                ' row is read once and discarded, so no line references are kept.
                Try
                    KOMUT.CommandText = "SELECT * FROM LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00") & "_EMFLINE WHERE LOGICALREF = '0'"
                    VERIOKU0 = KOMUT.ExecuteReader
                    VERIOKU0.Read()
                    VERIOKU0.Close()

                    KOMUT.CommandText = MUHFISDETAYI
                    VERIOKU0 = KOMUT.ExecuteReader
                    VERIOKU0.Read()
                    VERIOKU0.Close()

                Catch
                    VERIOKU0.Close()
                    ERRORTEX = ERRORTEX & vbCrLf & "Muhasebe Fişi Satırları" & vbCrLf & Err.Description
                    CONTR = 2
                End Try
            Next
' Reached after the loop and by GoTo from either header stage; errors while switching the setting
' off are ignored.
SIL:
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
            End Try

            ' MUHFISREF is 0 when the header stage failed before a reference was read.
            FISID = MUHFISREF
            Return CONTR
        End Function

        ''' <summary>
        ''' Deletes an accounting slip. It reads the LOGICALREF of every EMFLINE row whose
        ''' ACCFICHEREF is FISREF and runs the decoded muhdetaysil template once per line, with
        ''' MUHREFNO set to that reference. It then deletes the slip's rows from several related
        ''' tables and finally the EMFICHE header. It returns 0 on success and 1 on any failure;
        ''' with no transaction, statements that already ran stay applied.
        ''' </summary>
        Function MUHASEBEFISKALDIR(ByVal FISREF As String) As Integer
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Return 1
            End If
            Dim KOMUT As New SqlCommand
            Dim VERIOKU0 As SqlDataReader

            Dim FIRMADONEM As String = "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00")
            KOMUT.Connection = CON1
            Dim CONTR As Integer = 0
            ERRORTEX = ""

            Dim muhdetaysil As String = sifrecoz(My.Resources.muhdetaysil)

            Dim REF00 As New DataTable
            REF00.Columns.Add("REF")
            Try
                ' There is no early return for an empty FISREF here. Long.Parse("") throws, so an
                ' empty reference returns 1 with an entry in ERRORTEX, whereas STOKFISKALDIR
                ' returns 0.
                FISREF = Long.Parse(FISREF).ToString()

                KOMUT.CommandText = "SELECT LOGICALREF FROM " & FIRMADONEM & "_EMFLINE WHERE ACCFICHEREF='" & FISREF & "'"
                ' References are collected into REF00 first and the reader is closed, so the
                ' per-line templates can then run on the same connection.
                VERIOKU0 = KOMUT.ExecuteReader
                While VERIOKU0.Read
                    REF00.Rows.Add(New Object() {VERIOKU0("LOGICALREF")})
                End While
                VERIOKU0.Close()
                KOMUT.CommandText = "SET NO_BROWSETABLE ON"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()


                Dim MUHREFLINE As String = ""
                For II = 0 To REF00.Rows.Count - 1
                    MUHREFLINE = muhdetaysil
                    MUHREFLINE = Replace(MUHREFLINE, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                    MUHREFLINE = Replace(MUHREFLINE, "FIRMADONEM", FIRMADONEM, , , CompareMethod.Binary)
                    ' MUHREFNO is the only row-specific token; VERITABANI and FIRMADONEM are the
                    ' same for every line.
                    MUHREFLINE = Replace(MUHREFLINE, "MUHREFNO", REF00.Rows(II).Item("REF"), , , CompareMethod.Binary)

                    KOMUT.CommandText = MUHREFLINE
                    VERIOKU0 = KOMUT.ExecuteReader
                    VERIOKU0.Read()
                    VERIOKU0.Close()
                Next

                ' The slip-level deletes run only after every line template has succeeded. The
                ' first exception skips everything that follows, the header delete included.
                KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_REFLECTASGN WHERE (ACCFICHEREF = '" & FISREF & "')"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
                KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_EMFLNINFCOEF WHERE (FICHEREF = '" & FISREF & "')"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
                KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_GUARANTOR WHERE ((FICHEREF = '" & FISREF & "') AND (FICHETYPE = 2))"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
                KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_ACCFCASGN WHERE (ACCFCREF = '" & FISREF & "')"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                KOMUT.CommandText = "DELETE FROM " & FIRMADONEM & "_EBOOKDETAILDOC WHERE (EMFICHEREF = '" & FISREF & "')"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()

                ' Uses the same int parameter form as the stock header delete, with the same limit
                ' on how large the reference can be.
                KOMUT.CommandText = "exec sp_executesql N'DELETE FROM  " & FIRMADONEM & "_EMFICHE WHERE LOGICALREF = @P1',N'@P1 int'," & FISREF
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()


            Catch
                ERRORTEX = ERRORTEX & vbCrLf & " Muhasebe Fişi Çıkartma " & vbCrLf & Err.Description
                CONTR = 1
            End Try
            ' Always switches the session setting off, after success or failure, and ignores its
            ' own errors.
            Try
                KOMUT.CommandText = "SET NO_BROWSETABLE OFF"
                VERIOKU0 = KOMUT.ExecuteReader
                VERIOKU0.Read()
                VERIOKU0.Close()
            Catch
            End Try

            Return CONTR
        End Function

        ''' <summary>
        ''' Accounting-slip copy of historyyaz; it differs only in setting TABLEREF to 28 instead of
        ''' 8, and it swallows its errors the same way.
        ''' </summary>
        Sub historyyaz(ByVal FISNO As Object, ByVal LGUSER As Object)
            If LsnPassword <> "VLRSWmDHMxzF01n7/9cMmi6hRTOUuTQwOs" Then
                MsgBox("Dll kullanma İzni Bulunamadı", MsgBoxStyle.Critical, "Hata")
                Exit Sub
            End If
            Dim KOMUT00 As New SqlCommand
            Dim VERIOKU00 As SqlDataReader
            KOMUT00.Connection = CON1
            Dim FIRMADONEM0 As String = "LG_" & FIRMA1.ToString("000") & "_" & DONEM1.ToString("00")
            Dim history As String = sifrecoz(My.Resources.history)
            Try

                history = Replace(history, "VERITABANI", DATABASE1, , , CompareMethod.Binary)
                history = Replace(history, "FIRMADONEM", FIRMADONEM0, , , CompareMethod.Binary)
                history = Replace(history, "TABLEREF", "28", , , CompareMethod.Binary)
                history = Replace(history, "FISNO", FISNO, , , CompareMethod.Binary)
                history = Replace(history, "KULLANICI", LGUSER, , , CompareMethod.Binary)
                history = Replace(history, "TARIH", Now(), , , CompareMethod.Binary)
                history = Replace(history, "SAAT", Now.Hour, , , CompareMethod.Binary)
                history = Replace(history, "DAKIKA", Now.Minute, , , CompareMethod.Binary)
                history = Replace(history, "SANIYE", Now.Second, , , CompareMethod.Binary)

                KOMUT00.CommandText = history
                VERIOKU00 = KOMUT00.ExecuteReader
                VERIOKU00.Read()
                VERIOKU00.Close()

            Catch
            End Try
        End Sub

    End Class

End Class
