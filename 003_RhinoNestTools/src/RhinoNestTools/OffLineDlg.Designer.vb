Namespace RhinoNestTools
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class OffLineDlg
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OffLineDlg))
        Me.linkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.textBoxComputerKey = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.textBoxMachineId = New DevComponents.DotNetBar.Controls.TextBoxX()
        Me.labelX2 = New DevComponents.DotNetBar.LabelX()
        Me.labelX1 = New DevComponents.DotNetBar.LabelX()
        Me.SuspendLayout()
        '
        'linkLabel1
        '
        Me.linkLabel1.Location = New System.Drawing.Point(6, 59)
        Me.linkLabel1.Name = "linkLabel1"
        Me.linkLabel1.Size = New System.Drawing.Size(379, 23)
        Me.linkLabel1.TabIndex = 20
        Me.linkLabel1.TabStop = True
        Me.linkLabel1.Text = "Where I can find my Computer Key?"
        Me.linkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'textBoxComputerKey
        '
        Me.textBoxComputerKey.Border.Class = "TextBoxBorder"
        Me.textBoxComputerKey.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textBoxComputerKey.Location = New System.Drawing.Point(121, 33)
        Me.textBoxComputerKey.Name = "textBoxComputerKey"
        Me.textBoxComputerKey.Size = New System.Drawing.Size(264, 20)
        Me.textBoxComputerKey.TabIndex = 18
        '
        'textBoxMachineId
        '
        Me.textBoxMachineId.Border.Class = "TextBoxBorder"
        Me.textBoxMachineId.Border.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.textBoxMachineId.Enabled = False
        Me.textBoxMachineId.Location = New System.Drawing.Point(121, 7)
        Me.textBoxMachineId.Name = "textBoxMachineId"
        Me.textBoxMachineId.Size = New System.Drawing.Size(264, 20)
        Me.textBoxMachineId.TabIndex = 17
        '
        'labelX2
        '
        Me.labelX2.BackColor = System.Drawing.Color.Transparent
        Me.labelX2.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.labelX2.Location = New System.Drawing.Point(6, 32)
        Me.labelX2.Name = "labelX2"
        Me.labelX2.Size = New System.Drawing.Size(75, 20)
        Me.labelX2.TabIndex = 19
        Me.labelX2.Text = "labelX2"
        '
        'labelX1
        '
        Me.labelX1.BackColor = System.Drawing.Color.Transparent
        Me.labelX1.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.labelX1.Location = New System.Drawing.Point(6, 6)
        Me.labelX1.Name = "labelX1"
        Me.labelX1.Size = New System.Drawing.Size(75, 20)
        Me.labelX1.TabIndex = 16
        Me.labelX1.Text = "labelX1"
        '
        'OffLineDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(397, 91)
        Me.Controls.Add(Me.linkLabel1)
        Me.Controls.Add(Me.textBoxComputerKey)
        Me.Controls.Add(Me.textBoxMachineId)
        Me.Controls.Add(Me.labelX2)
        Me.Controls.Add(Me.labelX1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "OffLineDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "OffLineDlg"
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents linkLabel1 As System.Windows.Forms.LinkLabel
    Private WithEvents textBoxComputerKey As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents textBoxMachineId As DevComponents.DotNetBar.Controls.TextBoxX
    Private WithEvents labelX2 As DevComponents.DotNetBar.LabelX
    Private WithEvents labelX1 As DevComponents.DotNetBar.LabelX
End Class
End Namespace
