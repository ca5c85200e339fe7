' Reads and updates a counter XML file at a relative path using XmlDocument, and walks XML trees
' recursively. The DOM procedures load DATEI, pick url elements by XPath, and read or change the
' text of their count child; two of them save the document back over the file. xml_DOM3 appends a
' new url entry under the root counter element. xml_Reklist and xml_Rek visit attributes first,
' then children, depth first. xmldom_speed loads a price list and walks it between ts and te
' calls.
Imports XMLKlassen.main
Imports System.Xml
Imports System.Xml.XPath

Module XML

Const DATEI As String = "..\daten\counter.xml"


' Ausgabe aller URLs DOM
Public Sub xml_DOM1()
  Dim UrlList As XmlNodeList
  Dim Url As XmlElement
  Dim doc As New XmlDocument()
  doc.Load(DATEI)
  ' Selects url elements at any depth below the root element; each one needs a name attribute and
  ' a count child with text, or the loop throws.
  UrlList = doc.SelectNodes("*//url")
  For Each Url In UrlList
    out (Url.Attributes("name").Value & " = " & _
       Url.SelectSingleNode("count").FirstChild.Value)
  Next
End Sub

Public Sub xml_DOM4()
  Dim doc As New XmlDocument()
  doc.LoadXml("<Website><Url>http://www.ZentaVia.de</Url></Website>")
  out(doc.InnerXml)
End Sub

Public Sub xml_DOM2()
  Dim doc As New XmlDocument()
  Dim node As XmlElement
  doc.Load(DATEI)
  ' If no url has that name, node is Nothing and the next line throws.
  node = doc.SelectSingleNode("*//url[@name='/default.asp']/count")
  out("Alter Wert:" & node.FirstChild.Value)

  ' Versretzung um eins
  With node.FirstChild
    ' Value is a String, so "41" is converted, incremented and stored as "42"; non-numeric text
    ' throws.
    .Value = .Value + 1
  End With

  out("Neuer Wert:" & node.FirstChild.Value)
  ' Overwrites the file, so each run adds one to the stored count.
  doc.Save(DATEI)
End Sub

' Neue Url hinzufuegen
' Dom
Public Sub xml_DOM3()
  Dim Attrib As XmlAttribute
  Dim doc As New XmlDocument()
  doc.Load(DATEI)
  ' Only finds the root when it is named counter; otherwise Vater is Nothing and AppendChild
  ' throws.
  Dim Vater As XmlElement = doc.SelectSingleNode("counter")
  Dim neu As XmlElement
  neu = doc.CreateNode(XmlNodeType.Element, "url", "")
  Vater.AppendChild(neu)
  Attrib = doc.CreateAttribute("name")
  Attrib.Value = "/menu.asp"
  neu.SetAttributeNode(Attrib)
  ' Later children are added inside the new url element, not the root.
  Vater = neu
  neu = doc.CreateNode(XmlNodeType.Element, "aktiv", "")
  Vater.AppendChild(neu)
  neu = doc.CreateNode(XmlNodeType.Element, "count", "")
  neu.InnerText = "1"
  Vater.AppendChild(neu)
  neu = doc.CreateNode(XmlNodeType.Element, "lastaccess", "")
  ' The date becomes text in the current culture's format.
  neu.InnerText = Date.Now
  Vater.AppendChild(neu)

  out(doc.InnerXml)
  doc.Save(DATEI)
End Sub

' Rekursive Ausgabe
Public Sub xml_Reklist(ByVal xVater As XmlNode, ByVal ebene As Integer)
  Dim xNode As XmlNode
  Dim out_text = Space(ebene) & xVater.Name & " (" & xVater.NodeType & ")"

  ' Elements have no Value, so only text or attribute nodes get "= value".
  If xVater.Value <> "" Then out_text = out_text & " = " & xVater.Value
  out(out_text)

  ' Attributes is Nothing for non-element nodes, hence the check.
  If Not xVater.Attributes Is Nothing Then
    For Each xNode In xVater.Attributes()
      xml_Reklist(xNode, ebene + 1)
    Next
  End If

  If Not xVater.ChildNodes Is Nothing Then
    For Each xNode In xVater.ChildNodes
      xml_Reklist(xNode, ebene + 1)
    Next
  End If
End Sub

' Rekursive Ausgabe
Public Sub xml_Rek(ByVal xVater As XmlNode, ByVal ebene As Integer)
  Dim xNode As XmlNode
  If Not xVater.Attributes Is Nothing Then
    For Each xNode In xVater.Attributes()
      xml_Rek(xNode, ebene + 1)
    Next
  End If

  If Not xVater.ChildNodes Is Nothing Then
    For Each xNode In xVater.ChildNodes
      xml_Rek(xNode, ebene + 1)
    Next
  End If
End Sub

' Laden
Public Sub xmldom_speed()
  ts("XMLDOM:laden")
  Dim doc As New XmlDocument()
  doc.Load("..\daten\preisliste.xml")
  te()

  ts("XMLDOM:Durchlauf")
  xml_Rek(doc, 0)
  te()
End Sub

End Module
