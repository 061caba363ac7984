Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> _
Partial Class SelectBySheetDlg
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SelectBySheetDlg))
        Me.CheckedListBox1 = New System.Windows.Forms.CheckedListBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.ButtonPrint = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CheckedListBox1
        '
        Me.CheckedListBox1.FormattingEnabled = True
        Me.CheckedListBox1.Location = New System.Drawing.Point(8, 44)
        Me.CheckedListBox1.Name = Global.My.Resources.RhinoNestGlobals.gsCheckedListBox1
        Me.CheckedListBox1.Size = New System.Drawing.Size(134, 184)
        Me.CheckedListBox1.TabIndex = 0
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(8, 296)
        Me.Button2.Name = Global.My.Resources.RhinoNestGlobals.gsJustDelete
        Me.Button2.Size = New System.Drawing.Size(134, 32)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = Global.My.Resources.Resources.DeleteNestSheet_TextAlt
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.Transparent
        Me.Button3.Image = CType(Global.CurveTools.Resources3.SelectAllImage, System.Drawing.Image)
        Me.Button3.Location = New System.Drawing.Point(8, 7)
        Me.Button3.Name = Global.My.Resources.RhinoNestGlobals.gsselectAll
        Me.Button3.Size = New System.Drawing.Size(40, 31)
        Me.Button3.TabIndex = 3
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.Transparent
        Me.Button4.Image = CType(Global.CurveTools.Resources3.NoneImage, System.Drawing.Image)
        Me.Button4.Location = New System.Drawing.Point(55, 7)
        Me.Button4.Name = Global.My.Resources.RhinoNestGlobals.gsClearAll
        Me.Button4.Size = New System.Drawing.Size(40, 31)
        Me.Button4.TabIndex = 4
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.Transparent
        Me.Button5.Image = CType(Global.CurveTools.Resources3.invert, System.Drawing.Image)
        Me.Button5.Location = New System.Drawing.Point(102, 7)
        Me.Button5.Name = Global.My.Resources.RhinoNestGlobals.gsInvert
        Me.Button5.Size = New System.Drawing.Size(40, 31)
        Me.Button5.TabIndex = 5
        Me.Button5.UseVisualStyleBackColor = False
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(10, 235)
        Me.CheckBox1.Name = Global.My.Resources.RhinoNestGlobals.gsParts
        Me.CheckBox1.Size = New System.Drawing.Size(59, 17)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = Global.My.Resources.Resources.Parts
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Checked = True
        Me.CheckBox2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox2.Location = New System.Drawing.Point(83, 235)
        Me.CheckBox2.Name = Global.My.Resources.RhinoNestGlobals.gsScrap
        Me.CheckBox2.Size = New System.Drawing.Size(62, 17)
        Me.CheckBox2.TabIndex = 7
        Me.CheckBox2.Text = Global.My.Resources.Resources.Scrap_Text
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'ButtonPrint
        '
        Me.ButtonPrint.Location = New System.Drawing.Point(8, 259)
        Me.ButtonPrint.Name = My.Resources.RhinoNestGlobals.gsPrintNestSheet
        Me.ButtonPrint.Size = New System.Drawing.Size(134, 32)
        Me.ButtonPrint.TabIndex = 8
        Me.ButtonPrint.Text = My.Resources.Resources.PrintNestSheet_TextAlt
        Me.ButtonPrint.UseVisualStyleBackColor = True
        '
        'SelectBySheetDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(151, 336)
        Me.Controls.Add(Me.ButtonPrint)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.CheckedListBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = Global.My.Resources.RhinoNestGlobals.gsSelectBySheetDlg
        Me.Text = Global.My.Resources.Resources.Select_by_Sheet
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckedListBox1 As System.Windows.Forms.CheckedListBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Public WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Public WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonPrint As System.Windows.Forms.Button
End Class
End Namespace
