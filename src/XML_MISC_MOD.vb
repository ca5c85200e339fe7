' Round-trips a name containing spaces and an ampersand through XmlConvert.EncodeName and
' DecodeName, then resolves a relative file name against an absolute base URI.
Imports System.Xml
Module XML_MISC_MOD
    Public Sub XML_MISC()
        Dim ZK As String
        ZK = "Vor- & Nachname"
        ZK = XmlConvert.EncodeName(ZK)
        out(ZK)
        ZK = XmlConvert.DecodeName(ZK)
        out(ZK)
    End Sub
    Public Sub XML_Resolver()
        Dim baseuri As Uri
        Dim baseuri2 As Uri
        Dim xmlresolver1 As New XmlUrlResolver
        baseuri = New Uri("http://servername/tmp/test.xsl")
        baseuri2 = xmlresolver1.ResolveUri(baseuri, "includefile.xsl")
    End Sub
End Module
