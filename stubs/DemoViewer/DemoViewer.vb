' Stand-in for the demo host program that loads the demo classes (Program.vb, XMLDOMDemos.vb).
' The real host can't be had; this one holds only what the demo classes use and the host's run:
'   DemoViewer.exe <assembly> [Klasse.Methode ...]
' It loads the assembly, creates each class marked Demo and runs the methods named, or, with none
' named, every method marked AutoRun.
Imports System.Reflection

Namespace de.ZentaVia.DemoViewer

    <AttributeUsage(AttributeTargets.Class)> _
    Public Class DemoAttribute
        Inherits Attribute
    End Class

    <AttributeUsage(AttributeTargets.Method)> _
    Public Class AutoRunAttribute
        Inherits Attribute
    End Class

    Public Class Demo
        Public Shared Sub Print(ByVal text As String)
            Console.WriteLine(text)
        End Sub

        Public Shared Sub PrintHeader(ByVal text As String)
            Console.WriteLine()
            Console.WriteLine(text)
            Console.WriteLine(New String("="c, text.Length))
        End Sub
    End Class

    Public Module Program
        Public Sub Main(ByVal args As String())
            Dim asm As [Assembly] = [Assembly].LoadFrom(args(0))
            For Each t As Type In asm.GetTypes()
                If Not t.IsDefined(GetType(DemoAttribute), False) Then Continue For
                For Each m As MethodInfo In t.GetMethods(BindingFlags.Public Or BindingFlags.Instance)
                    Dim gewaehlt As Boolean
                    If args.Length > 1 Then
                        gewaehlt = Array.IndexOf(args, t.Name & "." & m.Name, 1) > 0
                    Else
                        gewaehlt = m.IsDefined(GetType(AutoRunAttribute), False)
                    End If
                    If Not gewaehlt Then Continue For
                    Demo.PrintHeader(t.Name & "." & m.Name)
                    Try
                        m.Invoke(Activator.CreateInstance(t, True), Nothing)
                    Catch ex As TargetInvocationException
                        Demo.Print("Fehler: " & ex.InnerException.Message)
                    End Try
                Next
            Next
        End Sub
    End Module

End Namespace
