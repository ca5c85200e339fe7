' Demonstrates reading, writing, validating, transforming, querying and inferring a schema for one
' XML flight list with the System.Xml classes, printing each step through Demo. The demos form a
' chain through files: ExportiereFluege writes Flugliste.xml from a SQL Server table, the reader,
' XPath and XSLT demos read that file, SchemaFuerFluegeXMLErzeugen infers Flugliste1.xsd from it
' and a second list, and LeseFlugdaten3 validates against that schema. Each demo therefore depends
' on the files the earlier ones produce. XMLReaderDemo keeps its validation result in a field
' shared by LeseFlugdaten3 and its event handler.
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Xml.XPath
Imports System.Xml.Schema
Imports System.Xml.Xsl
Imports de.ZentaVia.DemoViewer
Imports System.IO

''' <summary>
''' Demo zum Umgang mit dem XmlReader.
''' </summary>    
<DemoAttribute()> _
Public Class XMLReaderDemo
    ''' <summary>
    ''' Set by ValidationsFehler while LeseFlugdaten3 reads. It is a field so the handler and the
    ''' method can share it, and once True it stays True for this instance.
    ''' </summary>
    Private Fehler As Boolean

    ''' <summary>
    ''' Einfachste Variante mit Ausgabe aller XML-Elemente und Attribute.
    ''' </summary>
    Public Sub LeseFlugdaten1()
        Dim XmlLeser As XmlReader
        Dim XmlSettings As New XmlReaderSettings

        ' Fragment conformance relaxes the single-root document rules, and skipping whitespace and
        ' comments leaves only elements, text and declarations to print.
        XmlSettings.ConformanceLevel = ConformanceLevel.Fragment
        XmlSettings.IgnoreWhitespace = True
        XmlSettings.IgnoreComments = True

        XmlLeser = XmlReader.Create("..\..\daten\Flugliste.xml", XmlSettings)

        ' Each pass prints one node indented by its depth, so an element at depth 2 gets two
        ' spaces.
        While XmlLeser.Read
            Demo.Print(StrDup(XmlLeser.Depth, " ") & XmlLeser.Name & " (" & XmlLeser.NodeType.ToString & ")")

            If XmlLeser.HasAttributes Then
                For i As Integer = 0 To XmlLeser.AttributeCount - 1
                    ' MoveToAttribute puts the reader on the attribute, so Depth is one more than
                    ' the element's and the attribute is indented deeper. The next Read continues
                    ' with the node after the element.
                    XmlLeser.MoveToAttribute(i)
                    Demo.Print(StrDup(XmlLeser.Depth, " ") & "- " & XmlLeser.Name & "=" & XmlLeser.Value & _
                                " (" & XmlLeser.NodeType.ToString & ")")
                Next
            End If
        End While
        XmlLeser.Close()
    End Sub

    ''' <summary>
    ''' Verbesserte Version mit Auswertung des Typs und der Werte.
    ''' Typ-Information wird in Variable flagtyp mitgeführt.
    ''' </summary>
    Public Sub LeseFlugdaten2()
        Dim XmlLeser As XmlReader
        Dim XmlSettings As New XmlReaderSettings
        Dim flagtyp As Boolean

        XmlSettings.ConformanceLevel = ConformanceLevel.Fragment
        XmlSettings.IgnoreWhitespace = True
        XmlSettings.IgnoreComments = True

        XmlLeser = XmlReader.Create("..\..\daten\Flugliste.xml", XmlSettings)

        While XmlLeser.Read
            ' End elements carry no name worth printing, so only start, text and declaration nodes
            ' are shown.
            If XmlLeser.NodeType <> XmlNodeType.EndElement Then
                If Not XmlLeser.HasValue Then
                    Demo.Print(StrDup(XmlLeser.Depth, " ") & XmlLeser.Name & " (" & XmlLeser.NodeType.ToString & ")")
                    ' Marks that the next value node is the text of EingerichtetAm, which the
                    ' export wrote with WriteValue as an XML date-time.
                    If XmlLeser.Name = "EingerichtetAm" Then flagtyp = True
                Else
                    If flagtyp Then
                        ' ReadContentAsDateTime parses the text and moves past it onto the end
                        ' element. The next Read then skips that end element, which would not be
                        ' printed anyway.
                        Demo.Print(StrDup(XmlLeser.Depth, " ") & "'" & XmlLeser.ReadContentAsDateTime & "' (" & XmlLeser.NodeType.ToString & ")")
                        flagtyp = False
                    Else
                        Demo.Print(StrDup(XmlLeser.Depth, " ") & "'" & XmlLeser.Value & "' (" & XmlLeser.NodeType.ToString & ")")
                    End If
                End If
            End If

            ' After ReadContentAsDateTime the reader sits on an end element, which has no
            ' attributes, so this block is skipped for that node.
            If XmlLeser.HasAttributes Then
                For i As Integer = 0 To XmlLeser.AttributeCount - 1
                    XmlLeser.MoveToAttribute(i)
                    Demo.Print(StrDup(XmlLeser.Depth, " ") & "- " & XmlLeser.Name & "=" & XmlLeser.Value & _
                                " (" & XmlLeser.NodeType.ToString & ")")
                Next
            End If
        End While
        XmlLeser.Close()
    End Sub

    ''' <summary>
    ''' Demo für die Validierung gegen ein Schema.
    ''' </summary>
    Public Sub LeseFlugdaten3()
        Dim XmlLeser As XmlReader
        Dim XmlSettings As New XmlReaderSettings

        XmlSettings.ConformanceLevel = ConformanceLevel.Fragment
        XmlSettings.IgnoreWhitespace = True
        XmlSettings.IgnoreComments = True
        ' Schema validation is driven by the settings, so every Read below checks the node against
        ' Flugliste1.xsd.
        XmlSettings.ValidationType = ValidationType.Schema
        ' Nothing as namespace means the target namespace is taken from the schema file itself.
        XmlSettings.Schemas.Add(Nothing, "..\..\daten\Flugliste1.xsd")

        ' With a handler attached, validation errors are reported to ValidationsFehler instead of
        ' being thrown as exceptions, so reading continues to the end and collects every error.
        AddHandler XmlSettings.ValidationEventHandler, AddressOf ValidationsFehler

        XmlLeser = XmlReader.Create("..\..\daten\Flugliste.xml", XmlSettings)

        Demo.Print("Validierung beginnt...")

        ' The empty loop only pulls the whole document through the validating reader.
        While XmlLeser.Read
        End While

        If Fehler Then
            Demo.Print("Validierung fehlgeschlagen!")
        Else
            Demo.Print("Validierung erfolgreich beendet!")
        End If

        XmlLeser.Close()
    End Sub

    ''' <summary>
    ''' Methode für die Fehlerverarbeitung der Validierung.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="args"></param>
    Public Sub ValidationsFehler(ByVal sender As Object, ByVal args As ValidationEventArgs)
        ' Records the failure for LeseFlugdaten3's final message and prints the validator's text.
        Fehler = True
        Demo.Print("Fehler: " & args.Message)
    End Sub
End Class

''' <summary>
''' XmlWriter Demo
''' </summary>    
<DemoAttribute()> _
Public Class XMLWriterDemo
    ''' <summary>
    ''' Exportiere Fluege aus der Datenbank nach XML über den XmlWriter
    ''' </summary>
    Public Sub ExportiereFluege()
        Demo.PrintHeader("Export der Flüge (XmlWriter-Demo)")
        Demo.Print("Vorbereitungen...")

        Dim XmlSettings As New XmlWriterSettings

        XmlSettings.Indent = True
        XmlSettings.IndentChars = vbTab
        XmlSettings.OmitXmlDeclaration = False

        ' Overwrites the file that the reader, XPath, XSLT and inference demos read.
        Dim XmlDoc As XmlWriter = System.Xml.XmlWriter.Create("..\..\daten\Flugliste.xml", XmlSettings)
        XmlDoc.WriteStartDocument()
        XmlDoc.WriteComment("Exportiert am/um: " & Date.Now)
        XmlDoc.WriteStartElement("Fluege")
        XmlDoc.WriteAttributeString("Fluggesellschaft", "WorldWideWings")

        ' Integrated security logs in with the Windows account running the program.
        Dim Conn As New SqlConnection("Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=WorldWideWings;Data Source=dbhost.example\sqlexpress")
        Conn.Open()
        Dim Cmd As SqlCommand = Conn.CreateCommand
        Cmd.CommandText = "Select * from FL_Fluege"
        Dim Reader As SqlDataReader = Cmd.ExecuteReader

        Demo.Print("Exportieren der Flüge...")
        While Reader.Read
            ' Each table row becomes one Flug element with the flight number as ID attribute, the
            ' two places as child elements and the remaining columns nested under Details.
            XmlDoc.WriteStartElement("Flug")
            XmlDoc.WriteAttributeString("ID", Reader("Fl_FlugNr").ToString)
            XmlDoc.WriteElementString("Abflugort", Reader("Fl_Abflugort").ToString)
            XmlDoc.WriteElementString("Zielort", Reader("Fl_Zielort").ToString)
            XmlDoc.WriteStartElement("Details")
            XmlDoc.WriteElementString("Nichtraucher", Reader("Fl_Nichtraucherflug").ToString)
            XmlDoc.WriteElementString("Plaetze", Reader("Fl_Plaetze").ToString)
            ' Test einer Typausgabe
            XmlDoc.WriteStartElement("EingerichtetAm")
            ' WriteValue writes the column's typed value in XML Schema format, which
            ' LeseFlugdaten2 can parse back with ReadContentAsDateTime.
            XmlDoc.WriteValue(Reader("Fl_EingerichtetAm"))
            ' The three closes must follow the nesting order: EingerichtetAm, then Details, then
            ' Flug.
            XmlDoc.WriteEndElement()
            XmlDoc.WriteEndElement() ' Details
            XmlDoc.WriteEndElement() ' Flug
        End While

        XmlDoc.WriteEndElement() ' Fluege
        XmlDoc.WriteEndDocument()
        ' Closing flushes the writer so the file is complete before the database objects are
        ' released.
        XmlDoc.Close()
        Reader.Close()
        Conn.Close()
        Demo.Print("Exportieren der Flüge beendet!")
    End Sub
End Class

''' <summary>
''' XSLT-Demos
''' </summary>    
<DemoAttribute()> _
Friend Class XSLTDemos
    ''' <summary>
    ''' Transformation einer XML-Liste in eine HTML-Seite
    ''' </summary>
    Public Sub Flugliste_in_HTML_umwandeln()
        Demo.Print("Transformation der Datei : ..\..\daten\Flugliste.xml")
        ' Transformationsobjekt deklarieren
        Dim myTransformation As New XslCompiledTransform()
        ' Transformationsvorschrift laden
        myTransformation.Load("..\..\daten\Flugliste.xsl")
        ' Transformation der XML-Datei in eine HTML-Datei
        myTransformation.Transform("..\..\daten\Flugliste.xml", "..\..\daten\Flugliste.htm")
        Demo.Print("Transformation in Datei erfolgreich: ..\..\daten\Flugliste.htm")
    End Sub
End Class

''' <summary>
''' XPath-Navigator Demos
''' </summary>    
<DemoAttribute()> _
Friend Class XPathNavigatorDemos
    Private Const DATEI As String = "..\..\daten\Flugliste.xml"

    ''' <summary>
    ''' Abflughaefen aus XML-XPath lesen und speichern
    ''' </summary>
    <AutoRunAttribute()> _
    Public Sub Abflughaefen()
        ' An XPathDocument is read-only; SetValue below needs a navigator over an XmlDocument.
        Dim Doc As New XmlDocument()
        ' Loading into an XmlDocument keeps the whole file in memory, so FoundNodes.Count is known
        ' before iterating.
        Doc.Load(DATEI)
        Dim FoundNodes As XPathNodeIterator
        Dim Navigator As XPathNavigator = Doc.CreateNavigator()
        ' Selects every Flug element at any depth below a child of the root node.
        FoundNodes = Navigator.Select("*//Flug")
        Demo.Print("Anzahl gefundener Knoten:" & FoundNodes.Count)
        While FoundNodes.MoveNext
            Dim nav As XPathNavigator = FoundNodes.Current
            Dim id As String = nav.GetAttribute("ID", "")
            Dim sel As XPathNodeIterator = nav.Select("Abflugort")
            ' Moves to the first Abflugort child of this Flug.
            sel.MoveNext()
            ' The value is read before SetValue, so the message shows the original departure
            ' place. The change affects only the in-memory document.
            Dim abflughafen As String = sel.Current.Value
            sel.Current.SetValue("bonn")
            Demo.Print("Flug Nr. " & id & " startet in " & abflughafen)
        End While
    End Sub
End Class

''' <summary>
''' Demos zur Schema-Inference
''' </summary>
<DemoAttribute()> _
Public Class SchemaInferenceDemos
    ''' <summary>
    ''' Generiere ein Schema für Fluege
    ''' </summary>
    Public Sub SchemaFuerFluegeXMLErzeugen()
        Dim schemaReader As XmlReader = XmlReader.Create("..\..\daten\Flugliste.xml")
        Dim schemaReader2 As XmlReader = XmlReader.Create("..\..\daten\Flugliste2.xml")
        Dim schemaSet As XmlSchemaSet = New XmlSchemaSet()

        Dim r As XmlSchemaInference = New XmlSchemaInference()

        ' Use the schema inference object to infer a schema.
        schemaSet = r.InferSchema(schemaReader)
        ' Refines the set inferred from the first file, so the schema fits both files.
        schemaSet = r.InferSchema(schemaReader2, schemaSet)
        schemaReader.Close()
        schemaReader2.Close()

        ' Print the result to the console.
        Demo.Print("Ausgabe der generierten Schemata...")

        Dim Datei As String
        Dim Count As Integer
        Dim FS As IO.FileStream
        ' The set holds one schema per target namespace. Count starts at 0 and is increased first,
        ' so the files are named Flugliste1.xsd, Flugliste2.xsd and so on, and the first is the
        ' schema LeseFlugdaten3 validates against.
        For Each myschema As XmlSchema In schemaSet.Schemas()
            Count += 1
            Datei = "..\..\daten\Flugliste" & Count & ".xsd"
            FS = New FileStream(Datei, IO.FileMode.Create)
            Console.WriteLine("Erzeuge " & Datei & "...")
            myschema.Write(FS)
            FS.Close()
        Next
    End Sub
End Class
