Imports System.Drawing

Public Class OutputTests
    <Fact>
    Sub Fenster_zeigt_alle_Schaltflaechen_beschriftet_und_ausgelegt()
        Dim o As New output
        o.Show()
        Try
            ' All 17 controls are counted; every control must lie inside the client area and carry
            ' text, except the output box.
            Assert.Equal(17, o.Controls.Count)
            For Each c As Control In o.Controls
                Assert.True(o.ClientRectangle.Contains(c.Bounds), c.Name)
                If c IsNot o.F_Output Then Assert.NotEqual("", c.Text)
                For Each anderes As Control In o.Controls
                    ' Every pair is checked in both orders, so the message names whichever control
                    ' overlaps first.
                    If anderes IsNot c Then Assert.False(c.Bounds.IntersectsWith(anderes.Bounds), c.Name & "/" & anderes.Name)
                Next
            Next
            Assert.Equal("Ende", o.B_Ende.Text)
            Assert.Equal("xml_DOM1", o.Button3.Text)
        Finally
            o.Close()
        End Try
    End Sub
End Class
