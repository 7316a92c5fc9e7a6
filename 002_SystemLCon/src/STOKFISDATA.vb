''' <summary>
''' Holds slip data as a DataSet whose nested table types each build their columns from a
''' comma-separated name list, with every column typed String. Because columns keep the list order,
''' callers fill a table positionally with Rows.Add, so each value must sit at its column's
''' position. STOKFIS and MUHFIS are header tables, and STOKDETAY and MUHDETAY hold their lines. The
''' default indexer on every table returns a row by its position.
''' </summary>
Public Class STOKFISDATA
    Inherits DataSet

    Public MustInherit Class SlipTable
        Inherits DataTable

        Protected Sub New(ByVal name As String, ByVal columns As String)
            MyBase.New(name)
            ' Split does not trim, so a space after a comma would become part of the column name.
            ' A repeated name makes Columns.Add throw.
            For Each column As String In columns.Split(","c)
                ' Numbers and dates are kept as text, so an integer such as Today.Month is stored
                ' as its string form.
                Me.Columns.Add(column, GetType(String))
            Next
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataRow
            Get
                ' An index past the last row throws instead of returning Nothing.
                Return Rows(index)
            End Get
        End Property
    End Class

    Public Class STOKFISDataTable
        Inherits SlipTable
        Public Sub New()
            MyBase.New("STOKFIS", "FISNO,TARIH,SAAT,BELGENO,OZELKOD,YETKIKODU,AMBAR,MALIYETGRUPAMBR,ISYERI,TUTAR,ACIKLAMA1,ACIKLAMA2,ACIKLAMA3,ACIKLAMA4,KULLANICI,DOKUMANIZLEMENO,EKVERGI")
        End Sub
    End Class

    Public Class STOKDETAYDataTable
        Inherits SlipTable
        Public Sub New()
            MyBase.New("STOKDETAY", "STOKREF,TARIHAY,TARIHYIL,TARIH,SAAT,AMBAR,MALIYETGRUPAMBR,MIKTAR,BIRIMFIYAT,TUTAR,BIRIMREF,BIRIMSETREF,UINFO1,UINFO2,EKACIKLAMA,UTREF")
        End Sub
    End Class

    Public Class MUHFISDataTable
        Inherits SlipTable
        Public Sub New()
            MyBase.New("MUHFIS", "FISNO,TARIH,BELGENO,OZELKOD,YETKIKODU,ISYERI,DETBILGI,TUTAR,KULLANICI")
        End Sub
    End Class

    Public Class MUHDETAYDataTable
        Inherits SlipTable
        Public Sub New()
            MyBase.New("MUHDETAY", "TARIHAY,TARIHYIL,TARIH,TTIP,HESAPREF,ISYERI,HESAPKOD,TUTAR,ACIKLAMA,MIKTAR,MASRAFMERKEZ,OZELKOD,ENDEKS,ENFLASYONDISI,HESAPLAMADISI,FATURANO,CHUNVANI,VERGIKIMLIKNO,BAVEBSDEKULLAN")
        End Sub
    End Class

End Class
