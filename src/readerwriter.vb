' Writes and reads a large generated price list with XmlTextWriter, XmlTextReader and XmlReader.
' xmlwriter and xmlwriter_speed both create preisliste.xml with ANZ_ELEMENTE Produkt elements. The
' two xmlreader_speed routines stream through that file, so a writer must have run before either
' reader. xmlreader1 and xmlreader3 read counter.xml instead.
Imports System.Xml
Imports System.IO

Module ReaderWriter
    ''' <summary>
    ''' Each writer emits one Produkt element per counter value, so the file holds 500000 products.
    ''' </summary>
    Const ANZ_ELEMENTE As Long = 500000
    Const DATEI = "..\daten\counter.xml"
    Sub xmlreader1()
        Console.WriteLine("test")
        Using reader As New XmlTextReader(DATEI)
            Do While reader.Read
                If reader.Name = "url" Then
                    Dim doc As New XmlDocument
                    ' ReadOuterXml returns the whole element with its children as a string and
                    ' moves the reader past it, so each url element is loaded into its own small
                    ' XmlDocument.
                    doc.LoadXml(reader.ReadOuterXml)
                    MsgBox(doc.InnerXml)
                End If
            Loop
        End Using
    End Sub

    Sub xmlreader_speed()
        Dim i As Integer
        ts("XMLReader:laden")
        Dim reader As New XmlTextReader("..\daten\preisliste.xml")
        te()
        ts("XMLReader:durchlaufen")
        Do While reader.Read
            ' Moving to each attribute by index only repositions the reader and never reads a
            ' value. The next Read leaves the attribute and goes on to the following node.
            If reader.HasAttributes Then
                For i = 0 To reader.AttributeCount - 1
                    reader.MoveToAttribute(i)
                Next
            End If
        Loop
        reader.Close()
        te()
    End Sub

    Sub xmlreader_speed_net2()
        Dim i As Integer
        ts("XMLReader2:laden")
        Dim setting As New XmlReaderSettings
        ' Fragment conformance accepts more than one root-level element. Skipping whitespace and
        ' comments gives this loop fewer nodes to visit than the XmlTextReader version.
        setting.ConformanceLevel = ConformanceLevel.Fragment
        setting.IgnoreWhitespace = True
        setting.IgnoreComments = True
        Dim reader As XmlReader = XmlReader.Create("..\daten\preisliste.xml", setting)
        te()
        ts("XMLReader2:durchlaufen")
        Do While reader.Read
            If reader.HasAttributes Then
                For i = 0 To reader.AttributeCount - 1
                    reader.MoveToAttribute(i)
                Next
            End If
        Loop
        reader.Close()
        te()
    End Sub

    Sub xmlreader3()
        Dim reader As New XmlTextReader(DATEI)
        Do While reader.Read
            ' Value is empty for elements and end tags, so these print as Name=, and carriage
            ' returns are stripped from text values.
            out(reader.Name + "=" + Replace(reader.Value(), vbCr, ""))
        Loop
        reader.Close()
    End Sub

    Sub xmlwriter()
        out("Vorbereitung")
        ' File.Create overwrites any existing preisliste.xml.
        Dim Stream As FileStream = File.Create("..\daten\preisliste.xml")
        Dim Writer As New XmlTextWriter(Stream, System.Text.Encoding.UTF8)
        out("Erzeugen von " & ANZ_ELEMENTE & " Produkten...")
        Writer.WriteStartDocument()
        Writer.WriteComment("Erstellt von XY am 7.12.2001")
        Writer.WriteStartElement("Preisliste")
        For Counter As Long = 1 To ANZ_ELEMENTE
            Writer.WriteStartElement("Produkt")
            ' Counter is a Long passed where a String is expected, relying on implicit conversion;
            ' the price literals below are converted the same way.
            Writer.WriteAttributeString("ID", Counter)
            Writer.WriteElementString("Produktname", "Produkt #" & Counter)
            Writer.WriteStartElement("Preise")
            ' Every product gets the same prices, 1000 and 1200.
            Writer.WriteElementString("EK-Preis", 1000)
            Writer.WriteElementString("VK-Preis", 1200)
            ' The two WriteEndElement calls close Preise and then Produkt, matching the two
            ' elements opened in this iteration.
            Writer.WriteEndElement()
            Writer.WriteEndElement()
        Next
        Writer.WriteEndElement()
        Writer.WriteEndDocument()
        out("Schliesen...")
        ' Writer closes first so its buffered XML is flushed into the stream before the stream is
        ' closed.
        Writer.Close()
        Stream.Close()
    End Sub

    Sub xmlwriter_speed()
        ts("XMLWriter:Vorbereitung")
        Dim Stream As FileStream = File.Create("..\daten\preisliste.xml")
        Dim Writer As New XmlTextWriter(Stream, System.Text.Encoding.UTF8)

        ' Same output as xmlwriter, but ts and te are placed separately around preparation, the
        ' element loop and closing, with no progress messages.
        Writer.WriteStartDocument()
        Writer.WriteComment("Erstellt von XY am 7.12.2001")
        te()
        ts("XMLWriter:Erzeugen...")
        Writer.WriteStartElement("Preisliste")
        For Counter As Long = 1 To ANZ_ELEMENTE
            Writer.WriteStartElement("Produkt")
            Writer.WriteAttributeString("ID", Counter)
            Writer.WriteElementString("Produktname", "Produkt #" & Counter)
            Writer.WriteStartElement("Preise")
            Writer.WriteElementString("EK-Preis", 1000)
            Writer.WriteElementString("VK-Preis", 1200)
            Writer.WriteEndElement()
            Writer.WriteEndElement()
        Next
        Writer.WriteEndElement()
        Writer.WriteEndDocument()
        te()
        ts("XMLWriter:Schliessen")
        Writer.Close()
        Stream.Close()
        te()
    End Sub

End Module
