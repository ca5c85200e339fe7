' Walks XPathNavigator trees recursively and compares loading and walking the price list through
' XPathDocument versus XmlDocument. Both recursive procedures move the single shared navigator to
' a first child, recurse for each sibling, then move back to the parent. The cursor therefore ends
' where it started, which the caller's MoveToNext loop depends on.
Imports XMLKlassen.main
Imports System.Xml
Imports System.Xml.XPath

Partial Module XPATH_MOD

Public Sub XPATH_Rekursiv_ausgeben(ByVal nav As XPathNavigator, ByVal ebene As Integer)
  ' Wenn keine Kind als Element da ist dann zurückkehren
  Select Case nav.NodeType
  Case XPathNodeType.Element
    out(Space(ebene) & nav.LocalName)
  Case XPathNodeType.Text
    out(Space(ebene) & nav.Value)
  End Select
  If nav.MoveToFirstChild Then
    Do
      ' On return the navigator is back on this child, so MoveToNext continues with its sibling.
      XPATH_Rekursiv_ausgeben(nav, ebene + 1)
    Loop While nav.MoveToNext
    nav.MoveToParent()
  End If

End Sub
' Rekursiv
Public Sub XPATH_Rekursiv(ByVal nav As XPathNavigator)
  ' Wenn keine Kind als Element da ist dann zurückkehren
  If nav.MoveToFirstChild Then
    If nav.HasAttributes Then
      ' MoveToParent from an attribute returns to its owning element, so the sibling loop is
      ' unaffected.
      nav.MoveToFirstAttribute()
      nav.MoveToParent()
    End If

    Do
      XPATH_Rekursiv(nav)
    Loop While nav.MoveToNext
    nav.MoveToParent()
  End If

End Sub
' Speed - XPathDocument - viel schneller
Public Sub xpath_speed_XPathDocument()
  Dim doc As XPathDocument

  ts("XPath_XPathDocument:laden")
  doc = New XPathDocument("..\daten\preisliste.xml")
  Dim nav As XPathNavigator
  nav = doc.CreateNavigator()

  te()

  ts("XPath_XPathDocument:Durchlauf")
  XPATH_Rekursiv(nav)
  te()
End Sub
' Speed - XMLDocument
Public Sub xpath_speed_XMLDocument()

  Dim doc As XmlDocument
  ts("XPath_XMLDocument:laden")
  doc = New XmlDocument()
  doc.Load("..\daten\preisliste.xml")
  Dim nav As XPathNavigator
  ' ACHTUNG : langsame Methode
  nav = doc.CreateNavigator()
  te()

  ts("XPath_XMLDocument:Durchlauf")
  ' Same walk as the XPathDocument version, so the timings differ only in the backing store.
  XPATH_Rekursiv(nav)
  te()
End Sub


End Module
