Imports System.Reflection

''' <summary>
''' The output window's XML jobs, each on a copy of src/daten, run from its bin folder.
''' </summary>
Public Class XmlJobsTests
    ''' <summary>
    ''' Each test gets a fresh copy of the data, so changes written by one job never carry over into
    ''' the next test.
    ''' </summary>
    Private ReadOnly daten As String = Kopie("bin")

    <Fact>
    Sub DOM1_listet_jede_url_mit_ihrem_Zaehler()
        Dim text As String = Ausgabe(AddressOf xml_DOM1)
        Assert.Contains("/default.asp = 41", text)
        Assert.Contains("/produkte.asp = 17", text)
    End Sub

    <Fact>
    Sub DOM2_erhoeht_den_Zaehler_und_speichert()
        Dim text As String = Ausgabe(AddressOf xml_DOM2)
        Assert.Contains("Alter Wert:41", text)
        Assert.Contains("Neuer Wert:42", text)
        Assert.Contains("<count>42</count>", File.ReadAllText(Path.Combine(daten, "counter.xml")))
    End Sub

    <Fact>
    Sub DOM3_haengt_menu_asp_an_und_speichert()
        Ausgabe(AddressOf xml_DOM3)
        ' DOM3 saves its change to the file, so DOM1, which reads the file again, lists the added
        ' page with count 1.
        Assert.Contains("/menu.asp = 1", Ausgabe(AddressOf xml_DOM1))
    End Sub

    <Fact>
    Sub Writer_und_Reader_messen_die_Preisliste()
        ' The writer runs first and writes preisliste.xml, which the reader then walks; in the
        ' other order the reader would find no file in the new copy.
        Dim text As String = Ausgabe(AddressOf xmlwriter_speed) & Ausgabe(AddressOf xmlreader_speed)
        Assert.Contains("XMLWriter:Schliessen:", text)
        Assert.Contains("XMLReader:durchlaufen:", text)
        Assert.Contains("<Produkt ID=""500000"">", File.ReadAllText(Path.Combine(daten, "preisliste.xml")))
    End Sub

    <Fact>
    Sub Validierung_meldet_Erfolg_und_jeden_Fehler()
        Assert.Contains("Validierung erfolgreich beendet!", Ausgabe(AddressOf XMLValidate))
        Dim hs As String = Path.Combine(daten, "hs.xml")
        ' The two edits give exactly two faults, a non-numeric year and a missing name, so two
        ' Fehler lines are expected; the count is the number of Split pieces minus one.
        File.WriteAllText(hs, File.ReadAllText(hs).Replace("<Jahr>2001</Jahr>", "<Jahr>bald</Jahr>").Replace("<name>Max Keller</name>", ""))
        Dim text As String = Ausgabe(AddressOf XMLValidate)
        Assert.Equal(2, text.Split(New String() {"Fehler: "}, StringSplitOptions.None).Length - 1)
        Assert.Contains("Validierung fehlgeschlagen!", text)
    End Sub

    <Fact>
    Sub XSLT_schreibt_hs_htm_aus_hs2()
        Ausgabe(AddressOf XLST_1)
        Assert.Contains("<td>Max Keller</td>", File.ReadAllText(Path.Combine(daten, "hs.htm")))
        ' hs.htm is deleted, so the check below proves that XLST_2 wrote the file itself.
        File.Delete(Path.Combine(daten, "hs.htm"))
        Assert.Contains("<td>Anna Berger</td>", Ausgabe(AddressOf XLST_2))
        Assert.Contains("<td>Anna Berger</td>", File.ReadAllText(Path.Combine(daten, "hs.htm")))
    End Sub

    <Fact>
    Sub XPATHNavi_gibt_Dokument_und_Referenten_beider_Typen_aus()
        Dim text As String = Ausgabe(AddressOf XPATHNavi)
        Assert.Contains("  referent", text)
        Assert.Contains("TYP: XMLDocument", text)
        Assert.Contains("TYP: XPathDocument", text)
        ' Three Split pieces mean the text appears twice, once for each document type.
        Assert.Equal(3, text.Split(New String() {"Max KellerXPath und XSLT"}, StringSplitOptions.None).Length)
    End Sub

    <Fact>
    Sub Speedtest_mittelt_fuenf_Runden()
        Dim text As String = Ausgabe(AddressOf xml_speed_test)
        Assert.Contains("Auswertung (Durchschnittswerte):", text)
        ' The number in parentheses is how many rounds went into the average, which must be 5.
        Assert.Matches("XPath_XMLDocument:Durchlauf = [0-9.]+ \(5\)", text)
        Assert.Matches("XMLDOM:laden = [0-9.]+ \(5\)", text)
    End Sub

    <Fact>
    Sub XPATH_Rekursiv_kehrt_ueber_Elemente_mit_Attributen_zum_Ausgangsknoten_zurueck()
        Dim nav As XPathNavigator = New XPathDocument(Path.Combine(daten, "counter.xml")).CreateNavigator()
        ' Each MoveToFirstChild is matched by a MoveToParent, and the attribute step also returns
        ' to its element, so the walk must end back on the root.
        XPATH_Rekursiv(nav)
        Assert.Equal(XPathNodeType.Root, nav.NodeType)
    End Sub

    <Fact>
    Sub Clear_und_Zeilennummern()
        ' Reflection fetches the private shared window that out writes to, since tests cannot
        ' reach it otherwise.
        Dim o As output = GetType(main).GetField("o", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
        o.Show()
        out("eins")
        ' Clear must empty the box and also reset the line counter to 0.
        o.B_Clear.PerformClick()
        Assert.Equal("", o.F_Output.Text)
        Assert.Equal(0, counter)
        ' With line numbers on, the console gets the number, a tab and the text ending in
        ' Environment.NewLine, while the box holds the same text ending in a bare vbLf.
        Assert.Equal("1" & vbTab & "zwei" & Environment.NewLine, Ausgabe(Sub() out("zwei")))
        Assert.Equal("1" & vbTab & "zwei" & vbLf, o.F_Output.Text)
        o.F_Zeilennummern.Checked = False
        Assert.Equal("drei" & Environment.NewLine, Ausgabe(Sub() out("drei")))
        ' The window is shared by every test, so line numbers are switched back on for the tests
        ' that follow.
        o.F_Zeilennummern.Checked = True
    End Sub
End Class
