''' <summary>
''' Writes preisliste.xml once, then runs five rounds of the DOM, reader and XPath speed routines,
''' then calls ta.
''' </summary>
Module Speed
    Public Sub xml_speed_test()
        'prepare
        xmlwriter_speed()
        '
        For i As Byte = 1 To 5
            xmldom_speed()
            xmlreader_speed()
            xmlreader_speed_net2()
            xpath_speed_XPathDocument()
            xpath_speed_XMLDocument()
        Next
        ta()
    End Sub
End Module
