Imports de.ZentaVia.DemoViewer

''' <summary>
''' The demo classes, run through the demo host stand-in from bin\Debug of a copy of src/daten.
''' </summary>
Public Class DemoTests
    Private ReadOnly daten As String = Kopie(Path.Combine("bin", "Debug"))

    ''' <summary>
    ''' The assembly that holds XMLReaderDemo goes first as args(0), which Main loads; any names
    ''' follow as Klasse.Methode, and the console output of the whole run is returned.
    ''' </summary>
    Private Function Host(ByVal ParamArray demos As String()) As String
        Dim args As New List(Of String)(demos)
        args.Insert(0, GetType(XMLReaderDemo).Assembly.Location)
        Return Ausgabe(Sub() Program.Main(args.ToArray()))
    End Function

    <Fact>
    Sub Ohne_Namen_laufen_nur_die_AutoRun_Demos()
        ' With no names, Main runs only the methods marked AutoRun and prints a Klasse.Methode
        ' header before each one.
        Dim text As String = Host()
        Assert.Contains("XPathNavigatorDemos.Abflughaefen", text)
        Assert.Contains("XMLDOMDemos.PlatzAnzahlErhoehen", text)
        Assert.DoesNotContain("LeseFlugdaten", text)
        ' Ausfuehren prints Fehler when a demo throws, so the absence of Fehler means no AutoRun
        ' demo failed.
        Assert.DoesNotContain("Fehler", text)
    End Sub

    <Fact>
    Sub LeseFlugdaten1_zeigt_Knoten_und_Attribute_nach_Tiefe()
        Dim text As String = Host("XMLReaderDemo.LeseFlugdaten1")
        ' The leading spaces give the depth: one before the Flug element and two before its
        ' attribute line.
        Assert.Contains(Environment.NewLine & " Flug (Element)" & Environment.NewLine & "  - ID=101 (Attribute)", text)
        Assert.Contains(Environment.NewLine & "   Plaetze (Element)", text)
    End Sub

    <Fact>
    Sub LeseFlugdaten2_liest_Werte_und_das_Datum()
        Dim text As String = Host("XMLReaderDemo.LeseFlugdaten2")
        Assert.Contains("   'Berlin' (Text)", text)
        ' CStr formats the date in the current thread's culture, so the expected text follows
        ' whatever culture the test runs in.
        Assert.Contains("'" & CStr(New Date(2005, 3, 1, 8, 0, 0)) & "'", text)
    End Sub

    <Fact>
    Sub LeseFlugdaten3_validiert_gegen_Flugliste1_xsd()
        Assert.Contains("Validierung erfolgreich beendet!", Host("XMLReaderDemo.LeseFlugdaten3"))
        Dim liste As String = Path.Combine(daten, "Flugliste.xml")
        ' Text where a number belongs makes the list invalid against the schema, so the second run
        ' must report a failure.
        File.WriteAllText(liste, File.ReadAllText(liste).Replace("<Plaetze>250</Plaetze>", "<Plaetze>viele</Plaetze>"))
        Dim text As String = Host("XMLReaderDemo.LeseFlugdaten3")
        Assert.Contains("Fehler: ", text)
        Assert.Contains("Validierung fehlgeschlagen!", text)
    End Sub

    <Fact>
    Sub ExportiereFluege_schreibt_die_Flugliste_aus_der_Datenbank()
        ' The list is deleted first, so what is read afterwards can only come from the export.
        File.Delete(Path.Combine(daten, "Flugliste.xml"))
        Assert.Contains("Exportieren der Flüge beendet!", Host("XMLWriterDemo.ExportiereFluege"))
        Dim liste As String = File.ReadAllText(Path.Combine(daten, "Flugliste.xml"))
        Assert.Contains("<Flug ID=""104"">", liste)
        ' The date must appear in the xs:dateTime form, not in a culture-dependent one.
        Assert.Contains("<EingerichtetAm>2005-03-01T08:00:00</EingerichtetAm>", liste)
    End Sub

    <Fact>
    Sub XSLT_schreibt_die_Flugliste_als_HTML()
        Host("XSLTDemos.Flugliste_in_HTML_umwandeln")
        Assert.Contains("<td>München</td>", File.ReadAllText(Path.Combine(daten, "Flugliste.htm")))
    End Sub

    <Fact>
    Sub Abflughaefen_zaehlt_und_listet_die_Fluege()
        Dim text As String = Host("XPathNavigatorDemos.Abflughaefen")
        Assert.Contains("Anzahl gefundener Knoten:4", text)
        Assert.Contains("Flug Nr. 104 startet in München", text)
    End Sub

    <Fact>
    Sub Schemainferenz_schreibt_Flugliste1_xsd()
        ' The schema is deleted first, so the assertion reads a freshly inferred file.
        File.Delete(Path.Combine(daten, "Flugliste1.xsd"))
        Host("SchemaInferenceDemos.SchemaFuerFluegeXMLErzeugen")
        Assert.Contains("name=""Plaetze"" type=""xs:unsignedShort""", File.ReadAllText(Path.Combine(daten, "Flugliste1.xsd")))
        Dim liste As String = Path.Combine(daten, "Flugliste.xml")
        ' After the ID changes, the schema is inferred again from the changed list, and the list
        ' must still validate against that new schema.
        File.WriteAllText(liste, File.ReadAllText(liste).Replace("<Flug ID=""101"">", "<Flug ID=""1001"">"))
        Host("SchemaInferenceDemos.SchemaFuerFluegeXMLErzeugen")
        Assert.Contains("Validierung erfolgreich beendet!", Host("XMLReaderDemo.LeseFlugdaten3"))
    End Sub

    <Fact>
    Sub PlatzAnzahlErhoehen_erhoeht_Flug_101_um_10()
        Dim text As String = Host("XMLDOMDemos.PlatzAnzahlErhoehen")
        Assert.Contains("Alter Wert:250", text)
        ' The demo adds 10 seats to flight 101, so 250 becomes 260, and the file check shows the
        ' new value was saved.
        Assert.Contains("Neuer Wert:260", text)
        Assert.Contains("<Plaetze>260</Plaetze>", File.ReadAllText(Path.Combine(daten, "Flugliste.xml")))
    End Sub
End Class
