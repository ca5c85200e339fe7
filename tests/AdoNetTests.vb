''' <summary>
''' The ADO.NET jobs on the Jet stand-in, on a copy of src/daten, run from its bin folder.
''' </summary>
Public Class AdoNetTests
    ''' <summary>
    ''' xUnit makes a new instance for each test, so each test gets its own fresh copy of the data
    ''' and the previous copy is deleted; EDVShop.mdb is left out of the copy, so the first
    ''' connection builds it from EDVShop.sql.
    ''' </summary>
    Private ReadOnly daten As String = Kopie("bin")

    ''' <summary>
    ''' The window is shown so that PerformClick, which only acts on a visible and enabled button,
    ''' really fires; the window is closed even when the click throws, and the console output of the
    ''' click is returned.
    ''' </summary>
    Private Function Klick(ByVal knopf As Func(Of output, Button)) As String
        Dim o As New output
        o.Show()
        Try
            Return Ausgabe(AddressOf knopf(o).PerformClick)
        Finally
            o.Close()
        End Try
    End Function

    <Fact>
    Sub Start_zeigt_die_Amiga_Produkte_und_erhoeht_den_Preis()
        Dim text As String = Klick(Function(o) o.B_Start)
        Assert.Contains("<xs:element name=""Preis"" type=""xs:double""", text)
        Assert.Contains("<Name>Amiga 2000</Name>", text)
        Assert.DoesNotContain("Atari", text)
        Assert.Contains("Preis wurde von 100 DM auf 150 DM erhöht!", text)
        Assert.True(File.Exists(Path.Combine(daten, "EDVShop.mdb")))
        ' A separate job run after the click reads the table again, so 150 proves the raised price
        ' was saved.
        Assert.Contains("<Preis>150</Preis>", Ausgabe(AddressOf ADONET_DSXML1))
    End Sub

    <Fact>
    Sub Button11_speichert_die_Preisaenderung_in_der_Datenbank()
        Klick(Function(o) o.Button11)
        ' With a factor of 1.5, the first click raises 100 to 150 and the second raises 150 to
        ' 225, so the second click sees the first click's saved value.
        Assert.Contains("Preis wurde von 150 DM auf 225 DM erhöht!", Klick(Function(o) o.Button11))
    End Sub

    <Fact>
    Sub Button11_liest_und_speichert_Dezimalpreise_unabhaengig_von_der_Kultur()
        Dim sql As String = Path.Combine(daten, "EDVShop.sql")
        ' The script is edited before any connection exists, so the database is created with the
        ' price 100.5.
        File.WriteAllText(sql, File.ReadAllText(sql).Replace("'Amiga 500', 100,", "'Amiga 500', 100.5,"))
        Dim kultur As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        ' German culture writes decimals with a comma, so the message must show 100,5 and 100.5 ×
        ' 1.5 = 150,75.
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
        Try
            Assert.Contains("Preis wurde von 100,5 DM auf 150,75 DM erhöht!", Klick(Function(o) o.Button11))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = kultur
        End Try
        ' The XML output keeps the point form 150.75 whatever the thread's culture was.
        Assert.Contains("<Preis>150.75</Preis>", Ausgabe(AddressOf ADONET_DSXML1))
    End Sub

    <Fact>
    Sub Button12_listet_die_Buecher_von_hs_xml_und_oeffnet_die_Buchliste()
        Dim text As String = Klick(Function(o) o.Button12)
        Assert.Contains(vbTab & " - buch", text)
        Assert.Contains("Anzahl: 3", text)
        Assert.Contains("XPath und XSLT erschienen in 2003", text)
        ' Single throws if no book list window or more than one is open, so the click must open
        ' exactly one; it is closed afterwards so later tests do not find it.
        Dim liste As FORM_Buchliste = Application.OpenForms.OfType(Of FORM_Buchliste).Single()
        Assert.Equal(3, CType(liste.DataGrid1.DataSource, DataTable).Rows.Count)
        liste.Close()
    End Sub
End Class
