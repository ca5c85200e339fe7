Imports System.Xml
Imports System.IO
Imports System.Xml.Xsl

Module XLST
    Sub XLST_1()
        Dim myxslt As New XslTransform()
        myxslt.Load("..\daten\referent.xsl")
        ' Load the necessary files with the specified names
        ' then transform (ohne argumenet)
        myxslt.Transform("..\daten\hs2.xml", "..\daten\hs.htm")
        out("Transformation in Datei OK: ..\daten\hs.htm")
    End Sub

    Sub XLST_2()
        Dim myxslt As New XslTransform()
        myxslt.Load("..\daten\referent.xsl")
        ' Create an XPathDocument to pass to the Transform method
        Dim myxpathdoc As New XPath.XPathDocument("..\daten\hs2.xml")
        ' Create the output stream.
        Using myFileStr As New FileStream("..\daten\hs.htm", FileMode.Create)
            ' Transform to the output stream.
            myxslt.Transform(myxpathdoc, Nothing, myFileStr)
            ' The file is closed before the second transform. The same XPathDocument is reused as
            ' input.
        End Using
        ' Create the output stream.
        Dim myTextWriter As TextWriter = Console.Out
        ' Transform to the output stream.
        myxslt.Transform(myxpathdoc, Nothing, myTextWriter)
        out("Transformation OK")
    End Sub
End Module
