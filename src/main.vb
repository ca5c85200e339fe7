''' <summary>
''' Runs the program: Main shows the output form, runs the demo sequence and then keeps processing
''' window messages until the form sets ende. Output helpers write each line to the console and to
''' the form's text box, optionally numbered by a shared counter. A single stopwatch (ts, te, ta)
''' records named durations and reports averages per name.
''' </summary>
Module main

    Public counter As Long

    Public startzeit As Date
    Public timername As String
    ''' <summary>
    ''' Maps each timer name to an hstimer holding its run count and summed milliseconds.
    ''' </summary>
    Public timers As New Hashtable
    Public Class hstimer
        Public anzahl As Long
        Public summe As Double
    End Class

    Private o As New output

    Public Sub ablauf()
        ADONET_ablauf()
    End Sub

    <STAThread()> Sub Main()
        o.Show()
        Application.DoEvents()

        ablauf()

        Do Until o.ende
            Application.DoEvents()
        Loop

        End
    End Sub

    Sub out(ByVal s As Object)
        counter += 1
        ' The line number is added only when the form's checkbox is checked.
        If o.F_Zeilennummern.Checked Then s = CStr(counter) & vbTab & s
        outnn(s)
    End Sub

    Sub outnn(ByVal s As Object)
        Console.WriteLine(s)
        With o.F_Output
            ' DoEvents lets the form repaint while the demo sequence is still running.
            .Text &= s & ControlChars.Lf
        End With
        Application.DoEvents()
    End Sub

    Sub outtitle(ByVal s As Object)
        outnn("---------------")
        ' Resetting before out makes the title line number 1.
        counter = 0
        out(s)
    End Sub

    Sub say(ByVal s As Object)
        out(s)
    End Sub

    Sub ts(ByVal name As String)
        timername = name
        startzeit = Date.Now
    End Sub

    Sub te()
        ' Measures from the last ts call, so only one timing can be open at a time.
        Dim dauer As TimeSpan = Date.Now.Subtract(startzeit)
        ' Int truncates, so 12.7 ms counts as 12.
        Dim tms As Long = Int(dauer.TotalMilliseconds)
        out(timername & ":" & tms)
        If timers.ContainsKey(timername) Then
            timers(timername).summe += tms
            timers(timername).anzahl += 1
        Else
            Dim c As New hstimer
            c.anzahl = 1
            c.summe = tms
            timers.Add(timername, c)
        End If
    End Sub

    Sub ta()
        out("Auswertung (Durchschnittswerte):")
        Dim k As String
        Dim v As hstimer
        For Each k In timers.Keys
            v = timers(k)
            ' Average is summe divided by anzahl, for example 30 ms over 4 runs gives 7.5.
            out(k & " = " & CStr(v.summe / v.anzahl) & " (" & CStr(v.anzahl) & ")")
        Next
    End Sub

End Module
