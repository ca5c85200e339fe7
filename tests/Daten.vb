' The code's paths are relative to the process's one working directory, so the tests run one
' after another.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Module Daten
    ''' <summary>
    ''' Files the jobs write (ignored by git), left out of the copy.
    ''' </summary>
    Private ReadOnly Erzeugt As String() = {"preisliste.xml", "hs.htm", "Flugliste.htm", "EDVShop.mdb"}
    Private letzte As String

    ''' <summary>
    ''' Copies src/daten to a new folder and makes its subfolder (bin for the window, bin\Debug
    ''' for the demo host) the working directory, and deletes the copy before it. Returns the
    ''' copy's daten folder.
    ''' </summary>
    Function Kopie(ByVal arbeitsordner As String) As String
        If letzte IsNot Nothing Then Directory.Delete(letzte, True)
        Dim wurzel As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        letzte = wurzel
        Dim quelle As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src", "daten")
        Dim ziel As String = Directory.CreateDirectory(Path.Combine(wurzel, "daten")).FullName
        For Each datei As String In Directory.GetFiles(quelle)
            If Array.IndexOf(Erzeugt, Path.GetFileName(datei)) < 0 Then File.Copy(datei, Path.Combine(ziel, Path.GetFileName(datei)))
        Next
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(wurzel, arbeitsordner)).FullName
        Return ziel
    End Function

    ''' <summary>
    ''' What the job writes to the console (out and Demo.Print both do).
    ''' </summary>
    Function Ausgabe(ByVal job As Action) As String
        Dim vorher As TextWriter = Console.Out
        Dim text As New StringWriter
        Console.SetOut(text)
        Try
            job()
        Finally
            Console.SetOut(vorher)
        End Try
        Return text.ToString()
    End Function
End Module
