' Loads the flight list, raises flight 101's seat count by 10 and saves to the same file, so every
' run adds another 10.
Imports de.ZentaVia.DemoViewer
Imports System.Xml
<Demo()> _
Class XMLDOMDemos

    Const DATEI As String = "..\..\daten\Flugliste.xml"

    <AutoRun()> _
    Public Sub PlatzAnzahlErhoehen()
        Dim d As New XmlDocument()

        d.Load(DATEI)

        Dim PlatzKnoten As XmlElement
        PlatzKnoten = CType(d.SelectSingleNode("*//Flug[@ID='101']/Details/Plaetze"), XmlElement)
        Demo.Print("Alter Wert:" & PlatzKnoten.FirstChild.Value)

        Dim Pl As XmlNode = PlatzKnoten.FirstChild
        Pl.Value = CDbl(Pl.Value) + 10
        Demo.Print("Neuer Wert:" & PlatzKnoten.FirstChild.Value)

        d.Save(DATEI)
    End Sub

End Class
