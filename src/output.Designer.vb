Partial Class output
    Inherits System.Windows.Forms.Form

    Friend WithEvents B_Ende As System.Windows.Forms.Button
    Friend WithEvents B_Clear As System.Windows.Forms.Button
    Friend WithEvents B_Start As System.Windows.Forms.Button
    Friend WithEvents F_Zeilennummern As System.Windows.Forms.CheckBox
    Friend WithEvents F_Output As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button12 As System.Windows.Forms.Button

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(output))
        Me.B_Ende = New System.Windows.Forms.Button
        Me.B_Clear = New System.Windows.Forms.Button
        Me.B_Start = New System.Windows.Forms.Button
        Me.F_Zeilennummern = New System.Windows.Forms.CheckBox
        Me.F_Output = New System.Windows.Forms.RichTextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'B_Ende
        '
        resources.ApplyResources(Me.B_Ende, "B_Ende")
        Me.B_Ende.Name = "B_Ende"
        '
        'B_Clear
        '
        resources.ApplyResources(Me.B_Clear, "B_Clear")
        Me.B_Clear.Name = "B_Clear"
        '
        'B_Start
        '
        resources.ApplyResources(Me.B_Start, "B_Start")
        Me.B_Start.Name = "B_Start"
        '
        'F_Zeilennummern
        '
        Me.F_Zeilennummern.Checked = True
        Me.F_Zeilennummern.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.F_Zeilennummern, "F_Zeilennummern")
        Me.F_Zeilennummern.Name = "F_Zeilennummern"
        '
        'F_Output
        '
        resources.ApplyResources(Me.F_Output, "F_Output")
        Me.F_Output.Name = "F_Output"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        '
        'Button3
        '
        resources.ApplyResources(Me.Button3, "Button3")
        Me.Button3.Name = "Button3"
        '
        'Button4
        '
        resources.ApplyResources(Me.Button4, "Button4")
        Me.Button4.Name = "Button4"
        '
        'Button5
        '
        resources.ApplyResources(Me.Button5, "Button5")
        Me.Button5.Name = "Button5"
        '
        'Button6
        '
        resources.ApplyResources(Me.Button6, "Button6")
        Me.Button6.Name = "Button6"
        '
        'Button7
        '
        resources.ApplyResources(Me.Button7, "Button7")
        Me.Button7.Name = "Button7"
        '
        'Button8
        '
        resources.ApplyResources(Me.Button8, "Button8")
        Me.Button8.Name = "Button8"
        '
        'Button9
        '
        resources.ApplyResources(Me.Button9, "Button9")
        Me.Button9.Name = "Button9"
        '
        'Button2
        '
        resources.ApplyResources(Me.Button2, "Button2")
        Me.Button2.Name = "Button2"
        '
        'Button10
        '
        resources.ApplyResources(Me.Button10, "Button10")
        Me.Button10.Name = "Button10"
        '
        'Button11
        '
        resources.ApplyResources(Me.Button11, "Button11")
        Me.Button11.Name = "Button11"
        '
        'Button12
        '
        resources.ApplyResources(Me.Button12, "Button12")
        Me.Button12.Name = "Button12"
        '
        'output
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.F_Zeilennummern)
        Me.Controls.Add(Me.B_Start)
        Me.Controls.Add(Me.B_Clear)
        Me.Controls.Add(Me.B_Ende)
        Me.Controls.Add(Me.F_Output)
        Me.Name = "output"
        Me.ResumeLayout(False)

    End Sub
End Class
