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
            Dim demos As New List(Of MethodInfo)
            For Each t As Type In [Assembly].LoadFrom(args(0)).GetTypes()
                If t.IsDefined(GetType(DemoAttribute), False) Then demos.AddRange(t.GetMethods(BindingFlags.Public Or BindingFlags.Instance))
            Next
            If args.Length > 1 Then
                For i As Integer = 1 To args.Length - 1
                    For Each m As MethodInfo In demos
                        If m.ReflectedType.Name & "." & m.Name = args(i) Then Ausfuehren(m)
                    Next
                Next
            Else
                For Each m As MethodInfo In demos
                    If m.IsDefined(GetType(AutoRunAttribute), False) Then Ausfuehren(m)
                Next
            End If
        End Sub

        Private Sub Ausfuehren(ByVal m As MethodInfo)
            Demo.PrintHeader(m.ReflectedType.Name & "." & m.Name)
            Try
                m.Invoke(Activator.CreateInstance(m.ReflectedType, True), Nothing)
            Catch ex As TargetInvocationException
                Demo.Print("Fehler: " & ex.InnerException.Message)
            End Try
        End Sub
    End Module

End Namespace
