' Validates hs.xml by reading it to the end through an XmlValidatingReader. Each reported problem
' calls ValidationsFehler, which sets the shared Fehler flag. Fehler is reset at the start of
' every run.
Imports System.Xml
Imports System.Xml.Schema

Module ValidatingReader
    Private txtreader As XmlTextReader = Nothing
    Private vr As XmlValidatingReader = Nothing
    Private Fehler As Boolean = False

    Public Sub XMLValidate()
        out("Validierung von ..\daten\hs.xml mit ..\daten\referent.xsd")
        Fehler = False
        txtreader = New XmlTextReader("..\daten\hs.xml")
        vr = New XmlValidatingReader(txtreader)
        AddHandler vr.ValidationEventHandler, AddressOf ValidationsFehler
        out("Validierung beginnt...")
        ' If Read throws on malformed input, Finally still closes the reader, but no result line
        ' is printed.
        Try
            Do While vr.Read
            Loop
        Finally
            vr.Close()
        End Try
        If Fehler Then
            out("Validierung fehlgeschlagen!")
        Else
            out("Validierung erfolgreich beendet!")
        End If
    End Sub

    Public Sub ValidationsFehler(ByVal sender As Object, ByVal args As ValidationEventArgs)
        Fehler = True
        out("Fehler: " & args.Message)
    End Sub
End Module
