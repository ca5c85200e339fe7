''' <summary>
''' Windows form whose buttons each run one XML routine synchronously on the UI thread: Start calls
''' ablauf, and the numbered buttons call the xml_DOM, reader, writer, validation, XLST, XPATHNavi,
''' speed-test and ADONET_DSXML routines. The form does not respond until the routine returns. Clear
''' empties F_Output and resets counter, while Ende sets the public ende flag and then ends the
''' program.
''' </summary>
Public Class output
    Public ende As Boolean

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub B_Ende_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Ende.Click
        ende = True
        End
    End Sub

    Private Sub output_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    Private Sub F_Output_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Output.TextChanged

    End Sub

    Private Sub B_Start_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Start.Click
        ablauf()
    End Sub

    Private Sub B_Clear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles B_Clear.Click
        F_Output.Clear()
        ' counter goes back to 0 whenever the output box is emptied.
        counter = 0
    End Sub

    Private Sub F_Zeilennummern_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Zeilennummern.CheckedChanged

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        xml_DOM1()
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        xml_DOM2()
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        xml_DOM3()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        ' MsgBox appears only after xmlreader_speed has read the whole file, because the call
        ' before it runs to completion first.
        xmlreader_speed() : MsgBox("fertig!")
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' This rewrites preisliste.xml, the file that Button5's reader pass reads.
        xmlwriter_speed() : MsgBox("fertig")

    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        XMLValidate()
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        XLST_1()
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        XLST_2()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        XPATHNavi()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        xml_speed_test()
    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        ADONET_DSXML2()
    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        ADONET_DSXML3()
    End Sub
End Class
