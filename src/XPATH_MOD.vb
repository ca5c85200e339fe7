' Runs XPath queries over XML files loaded either as XmlDocument or as XPathDocument, printing
' results through out. XPATHNavi drives the sequence: it dumps hs2.xml via XMLOut, then runs the
' same //referent query once per document type so both outputs can be compared. Matched values
' pass through mydecode before printing.
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Partial Module XPATH_MOD
    Private Const XML_DOC As String = "..\daten\news.xml"
    Private Const XML_DOC2 As String = "..\daten\hs2.xml"

    Enum dtyp
        XMLDocument
        XPathDocument
    End Enum

    Private Sub XMLOut(ByVal datei As String)
        XPATH_Rekursiv_ausgeben(New XPathDocument(datei).CreateNavigator, 0)
    End Sub

    ''' <summary>
    ''' Decodes names encoded as in XML_MISC (e.g. _x0020_ back to a space).
    ''' </summary>
    Private Function mydecode(ByVal s As String) As String
        Return XmlConvert.DecodeName(s)
    End Function

    Private Sub XPATH(ByVal path As String)
        Dim XMLDoc As New System.Xml.XmlDocument
        Dim node As XmlNode

        XMLDoc.Load(XML_DOC)
        out("XPath-Ausdruck: " & path)
        For Each node In XMLDoc.SelectNodes(path)
            out(node.InnerXml)
        Next
    End Sub

    Public Sub XPATHNavi()
        Const XPATH_STR = "//referent"
        XMLOut(XML_DOC2)
        out("")
        out("--------------------------------------------")
        out("")
        XPATH2(XPATH_STR, dtyp.XMLDocument)
        out("")
        out("--------------------------------------------")
        out("")
        XPATH2(XPATH_STR, dtyp.XPathDocument)
        out("")
    End Sub

    Private Sub XPATH2(ByVal path As String, ByVal typ As dtyp)
        Dim node As XPathNavigator
        Dim Listnode As XPathNodeIterator
        Dim XPATHDoc As XPathDocument
        Dim XMLDoc As XmlDocument

        ' Only the load and Select calls sit between ts and te; enumeration and printing come
        ' after. Listnode is assigned only inside these branches, so any new dtyp member needs its
        ' own Case.
        Select Case typ
            Case dtyp.XPathDocument
                XPATHDoc = New XPathDocument(XML_DOC2)
                ts("Test für XPathDocument - selektieren")
                Listnode = XPATHDoc.CreateNavigator.Select(path)
                te()
            Case dtyp.XMLDocument
                XMLDoc = New XmlDocument
                XMLDoc.Load(XML_DOC2)
                ts("Test für XMLDocument - selektieren")
                Listnode = XMLDoc.CreateNavigator.Select(path)
                te()

        End Select

        out("XPath-Ausdruck: " & path)
        out("TYP: " & typ.ToString)

        ' Value is the string value of each matched node, so a referent element with child
        ' elements yields all their texts joined together.
        For Each node In Listnode
            out(mydecode(node.Value))
        Next
    End Sub

End Module
