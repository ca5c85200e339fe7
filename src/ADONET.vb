' Demonstrates ADO.NET against an OleDb database. Each routine fills a DataSet through an
' OleDbDataAdapter and prints it as a list, as CSV via table_to_csv, or as XML. Some routines
' write changes back with an adapter whose commands come from an OleDbCommandBuilder. Others join
' tables in memory with DataRelations, build a table without a database, or read and edit data
' through XML. The routines share only the connection string and the helpers AddToDS and
' table_to_csv; ADONET_ablauf runs the two XML demos in order.
Imports System.Data.OleDb
Imports System.Data

Module ADONET
    Public Const CONNSTRING As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=..\daten\EDVShop.mdb;"

    Public Sub ADONET_ablauf()
        ADONET_DSXML1()
        ADONET_DSXML2()
    End Sub


    Sub ADONET_DS1()
        outtitle("Produktliste mit DataSet ausgeben")

        Dim DS As New DataSet()
        Dim SQL As String = "SELECT * FROM Produkte WHERE kategorie=23"

        ' The adapter opens and closes its own connection. Fill creates a table named EDV-Antik,
        ' and that name becomes the row element name in GetXml.
        Dim DA As New OleDbDataAdapter(SQL, CONNSTRING)
        DA.Fill(DS, "EDV-Antik")

        Dim DR As DataRow
        Dim DT As DataTable
        out("### Preisliste")
        DT = DS.Tables("EDV-Antik")
        out("Anzahl Produkte: " & DT.Rows.Count)
        For Each DR In DT.Rows
            out(DR("name").ToString & " kostet " & DR("Preis").ToString)
        Next

        out("### Inhalt der Tabelle als CSV:")
        out(table_to_csv(DS.Tables("EDV-Antik")))

        out("### Inhalt der Tabelle als XML:")
        out(DS.GetXml())
    End Sub

    Sub ADONET_DS2()
        outtitle("Beispiel für Multi-Table-DataSet")

        Dim DS As New DataSet
        Dim SQL As String

        SQL = "SELECT * FROM Produkte where kategorie=23"
        ' With the string overload, each table gets its own adapter and connection. The three
        ' tables stay unrelated in the DataSet.
        AddToDS(DS, "EDV-Antik", CONNSTRING, SQL)

        SQL = "SELECT * FROM Bestellungen"
        AddToDS(DS, "Bestellungen", CONNSTRING, SQL)

        SQL = "SELECT * FROM Kunden"
        AddToDS(DS, "Kunden", CONNSTRING, SQL)

        out("--- Inhalt des DataSet als CSV:")
        out(table_to_csv(DS.Tables("EDV-Antik")))
        out(table_to_csv(DS.Tables("Bestellungen")))
        out(table_to_csv(DS.Tables("Kunden")))


        out("--- Inhalt des DataSet als XML:")
        out(DS.GetXml())
    End Sub

    Sub ADONET_DS3()
        Dim CON As New OleDbConnection(CONNSTRING)
        ' The connection is opened once and passed to every fill. An adapter leaves an already
        ' open connection open, so all three queries reuse it until Close.
        CON.Open()
        Dim DS As New DataSet
        Dim SQL As String


        SQL = "SELECT * FROM Produkte where kategorie=23"
        AddToDS(DS, "EDV-Antik", CON, SQL)

        SQL = "SELECT * FROM Bestellungen"
        AddToDS(DS, "Bestellungen", CON, SQL)

        SQL = "SELECT * FROM Kunden"
        AddToDS(DS, "Kunden", CON, SQL)

        out("--- Inhalt des DataSet als CSV:")
        out(table_to_csv(DS.Tables("EDV-Antik")))
        out(table_to_csv(DS.Tables("Bestellungen")))
        out(table_to_csv(DS.Tables("Kunden")))

        out("--- Inhalt des DataSet als XML:")
        out(DS.GetXml())
        CON.Close()
    End Sub

    Sub ADONET_CommandBuilder()

        outtitle("Test des OLEDBCommandBuilder")

        Dim DA As New OleDbDataAdapter("SELECT * FROM Bestellungen", CONNSTRING)
        ' Constructing the builder attaches it to the adapter, and it derives the other commands
        ' from the SELECT's schema. UPDATE and DELETE need a primary key or unique column in that
        ' result.
        Dim CB As New OleDbCommandBuilder(DA)

        out("SELECT-Befehl: " & "SELECT * FROM Bestellungen")
        ' OleDb commands use positional ? parameters. The generated WHERE clauses compare original
        ' column values, so a row changed in the database since the fill is not matched.
        out("INSERT-Befehl: " & CB.GetInsertCommand.CommandText)
        out("DELETE-Befehl: " & CB.GetDeleteCommand.CommandText)
        out("UPDATE-Befehl: " & CB.GetUpdateCommand.CommandText)
    End Sub

    Sub ADONET_DS_neuerDatensatz()
        outtitle("Datensatz mit DataSet anfügen")

        Dim DA As OleDbDataAdapter
        Dim CB As OleDbCommandBuilder

        Dim DS As New DataSet()

        ' The filter only serves to load the order columns, giving NewRow its schema.
        DA = New OleDbDataAdapter("SELECT * FROM Bestellungen where KundenID = 0", CONNSTRING)
        ' CB is never read again, but creating it supplies the INSERT command that Update uses.
        CB = New OleDbCommandBuilder(DA)

        DA.Fill(DS, "DT_Bestellungen")
        Dim DT As DataTable = DS.Tables("DT_Bestellungen")

        out("--- Bisheriger Inhalt:")
        out(table_to_csv(DS.Tables("DT_Bestellungen")))

        Dim NEUR As DataRow = DT.NewRow
        NEUR("KundenID") = 2
        NEUR("PID") = 2
        NEUR("Menge") = 1
        NEUR("Datum") = Today.Date

        ' Rows.Add marks the row Added, so Update sends one INSERT and then accepts it. The second
        ' CSV therefore shows the row even though customer 2 is outside the query's filter.
        DT.Rows.Add(NEUR)

        DA.Update(DS, "DT_Bestellungen")

        out("--- Neuer Inhalt:")
        out(table_to_csv(DS.Tables("DT_Bestellungen")))

    End Sub


    Sub ADONET_DS_aendern()
        outtitle("Datensatz mit DataSet anfügen")

        Dim DA As OleDbDataAdapter
        Dim CB As OleDbCommandBuilder
        Dim DR As DataRow

        Dim DS As New DataSet()

        DA = New OleDbDataAdapter("SELECT * FROM Produkte where Kategorie = 23", CONNSTRING)
        CB = New OleDbCommandBuilder(DA)

        DA.Fill(DS, "EDV-Antik")
        Dim DT As DataTable = DS.Tables("EDV-Antik")

        out("--- Bisheriger Zustand der Produkttabelle:")
        out(table_to_csv(DS.Tables("EDV-Antik")))

        Dim DM As Double
        Dim NPrice As Double

        For Each DR In DT.Rows
            DM = CDbl(DR.Item("Preis"))
            ' 1.1F is a Single, widened to Double for the multiply. A price of 100 gives a product
            ' just above 110, which rounds to 110.
            NPrice = System.Math.Round(DM * 1.1F, 2)
            ' Assigning marks the row Modified. The UPDATEs are sent together at DA.Update after
            ' the loop.
            DR.Item("Preis") = NPrice
            out(DR("Name").ToString & " wurde von " & DM & " DM auf " _
                          & NPrice & " DM erhöht!")
        Next

        DA.Update(DS, "EDV-Antik")

        out("--- Neuer Zustand der Produkttabelle:")
        out(table_to_csv(DS.Tables("EDV-Antik")))

    End Sub

    Sub ADONET_DS_loeschen()
        outtitle("Datensätze löschen")

        Dim DA As OleDbDataAdapter
        Dim CB As OleDbCommandBuilder
        Dim DR As DataRow

        Dim DS As DataSet

        Dim heute As Date = Today.Date
        ' en-us formatting puts the month first, the order Jet reads inside #...# literals.
        ' Today's time part is midnight, so only orders stored with midnight on the current day
        ' match.
        Dim HeuteString As String = heute.ToString(New System.Globalization.CultureInfo("en-us"))
        Dim SQL As String = "SELECT * FROM Bestellungen WHERE Datum = #" & HeuteString & "#"

        DS = New DataSet()
        DA = New OleDbDataAdapter(SQL, CONNSTRING)
        CB = New OleDbCommandBuilder(DA)

        DA.Fill(DS, "heutige_Bestellungen")
        Dim DT As DataTable = DS.Tables("heutige_Bestellungen")

        out("--- Bisheriger Inhalt der Tabelle:")
        out(table_to_csv(DS.Tables("heutige_Bestellungen")))

        For Each DR In DT.Rows
            out("Bestellung von " & DR("KundenID").ToString & _
                " von " & DR("PID").ToString & " wird gelöscht!")
            ' Delete only marks a filled row Deleted, so it stays in Rows and the enumeration
            ' continues. Update then sends a DELETE for each row and removes it, so the second CSV
            ' holds just the header.
            DR.Delete()
        Next

        DA.Update(DS, "heutige_Bestellungen")

        out("--- Neuer Inhalt der Tabelle:")
        out(table_to_csv(DS.Tables("heutige_Bestellungen")))
    End Sub

    Sub ADONET_join1()
        Dim CON As New OleDbConnection(CONNSTRING)
        CON.Open()
        Dim DS As New DataSet
        Dim SQL As String


        SQL = "SELECT * FROM Produkte"
        AddToDS(DS, "Produkte", CON, SQL)

        SQL = "SELECT * FROM Bestellungen"
        AddToDS(DS, "Bestellungen", CON, SQL)

        SQL = "SELECT * FROM Kunden"
        AddToDS(DS, "Kunden", CON, SQL)

        Dim DC1, DC2 As DataColumn
        DC1 = DS.Tables("Kunden").Columns("KundenID")
        DC2 = DS.Tables("Bestellungen").Columns("KundenID")

        Dim DR1 As DataRelation
        ' This constructor also adds a unique constraint on Kunden.KundenID and a foreign key on
        ' Bestellungen.KundenID. Relations.Add throws if the loaded rows violate either.
        DR1 = New DataRelation("Kunden mit Bestellungen", DC1, DC2)
        DS.Relations.Add(DR1)

        DC1 = DS.Tables("Produkte").Columns("ID")
        DC2 = DS.Tables("Bestellungen").Columns("PID")
        Dim DR2 As DataRelation
        DR2 = New DataRelation("Produkte mit Bestellungen", DC1, DC2)
        DS.Relations.Add(DR2)

        For Each Tbl As DataTable In DS.Tables
            say(Tbl.TableName)
        Next


        Dim Kunde1, Bestellung, Produkt As DataRow

        Dim DT As DataTable
        DT = DS.Tables("Kunden")
        For Each Kunde1 In DT.Rows
            out(Kunde1("KundenName"))

            ' Alle direkten Kinderneinträge in "Tabelle Bestellungen" zurückgeben
            Dim CER As DataRow() = Kunde1.GetChildRows(DR1)

            For Each Bestellung In CER
                Dim d As Date = CDate(Bestellung("Datum"))
                Dim PER() As DataRow = Bestellung.GetParentRows(DR2)
                ' The foreign key from DR2 makes each non-null PID match one product, so PER(0) is
                ' that product. A null PID would leave PER empty.
                Produkt = PER(0)
                out("Bestellung vom " & d.ToShortDateString & ":" & Bestellung("menge").ToString() & "x " & Produkt("Name").ToString)
            Next
        Next

        CON.Close()
    End Sub


    Sub ADONET_dynTabelle1()
        outtitle("Erzeugung einer dynamischen Tabelle im Speicher")

        Dim T As New DataTable()
        With T.Columns
            .Add("ComputerID", System.Type.GetType("System.Int32"))
            .Add("Computername", System.Type.GetType("System.String"))
            .Add("Aktiv", System.Type.GetType("System.Boolean"))
        End With

        Dim DR As DataRow

        out("Füllen der Tabelle...")
        DR = T.NewRow()
        DR("ComputerID") = "1"
        DR("Computername") = "Sonne2000"
        DR("Aktiv") = True
        T.Rows.Add(DR)

        DR = T.NewRow()
        DR("ComputerID") = "2"
        DR("Computername") = "Mars"
        DR("Aktiv") = True
        T.Rows.Add(DR)

        DR = T.NewRow()
        DR("ComputerID") = "3"
        DR("Computername") = "Saturn"
        DR("Aktiv") = False
        T.Rows.Add(DR)

        out("Ausgabe der Tabelle als CSV...")
        out(table_to_csv(T))

        out("Erzeugen eines DataSet...")
        Dim DS As New DataSet()

        ' T was created without a name, so Add names it Table1, and that name tags each row in the
        ' XML.
        DS.Tables.Add(T)

        out("Ausgabe der DataSet als XML...")
        out(DS.GetXml)
    End Sub

#Region "XML"

    Sub ADONET_DSXML1()
        outtitle("Ausgabe eines DatSet als XML")

        Dim DS As New DataSet()
        Dim SQL As String

        SQL = "SELECT * FROM Produkte where name like 'Amiga%'"
        Dim DA As New OleDbDataAdapter(SQL, CONNSTRING)
        DA.Fill(DS, "EDV-Antik")

        out("--- Schema:")
        out(DS.GetXmlSchema())

        out("--- Daten:")
        out(DS.GetXml())
    End Sub

    Sub ADONET_DSXML2()
        outtitle("Veränderung eines DataSets via XML")
        Dim DS As New DataSet()
        Dim SQL As String

        SQL = "SELECT * FROM Produkte where name like 'Amiga%'"
        Dim DA As New OleDbDataAdapter(SQL, CONNSTRING)

        DA.Fill(DS, "EDV-Antik")

        ' The XmlDataDocument stays synchronised with DS, so changing a node's text changes the
        ' matching DataRow.
        Dim XMLDoc As New System.Xml.XmlDataDocument(DS)

        out(XMLDoc.OuterXml)

        ' gewünschten Datensatz suchen und Element manipulieren
        Dim PA As System.Xml.XmlNode = _
            XMLDoc.SelectSingleNode("*//EDV-Antik[Name='Amiga 500']/Preis")
        ' Editing through XmlDataDocument throws while constraints are enforced, so this must
        ' precede the InnerText change. PA is Nothing if no filled row is named Amiga 500.
        DS.EnforceConstraints = False ' **Wichtig!**

        Dim AltPreis, NeuPreis As Double

        ' XmlConvert uses culture-independent number text, as stored in the XML. A price of 100
        ' becomes 150.
        AltPreis = System.Xml.XmlConvert.ToDouble(PA.InnerText)
        NeuPreis = AltPreis * 1.5
        PA.InnerText = System.Xml.XmlConvert.ToString(NeuPreis)

        out("Preis wurde von " & AltPreis & " DM auf " & NeuPreis & " DM erhöht!")
        out("--- DataSet nach Änderung:")
        out(DS.GetXml())

        ' Anpassungen vornehmen
        Dim CB As New OleDbCommandBuilder(DA)
        ' The builder is created after the edit, yet Update still takes its commands from it. The
        ' edited row is Modified, so one UPDATE is sent.
        DA.Update(DS, "EDV-Antik")

        out("Änderungen gespeichert!")
    End Sub

    Sub ADONET_DSXML3()
        Dim DS As New DataSet

        Dim fs As New System.IO.FileStream("..\daten\hs.xml", System.IO.FileMode.Open, _
                    System.IO.FileAccess.Read)
        Dim sr As New System.IO.StreamReader(fs)
        ' ReadXml infers tables from the file, turning nested elements into child tables joined by
        ' relations. The loop lists those under each parent.
        DS.ReadXml(sr)
        sr.Close()

        Dim DT As DataTable
        Dim DR As DataRelation

        out("Tabellen:")
        For Each DT In DS.Tables
            out(DT.TableName)
            For Each DR In DT.ChildRelations
                out(" - " & DR.ChildTable.TableName)
            Next
        Next

        DT = DS.Tables("buch")
        out("Anzahl: " & DT.Rows.Count)
        Dim DRW As DataRow
        For Each DRW In DT.Rows
            out(DRW("Titel").ToString() & " erschienen in " & DRW("Jahr").ToString)
        Next

        Dim F As New FORM_Buchliste
        F.DataGrid1.DataSource = DT
        F.Show()

    End Sub
#End Region

End Module
