Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form5
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing Then
                If components IsNot Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.PrintButton = New System.Windows.Forms.Button()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.ContentBox = New System.Windows.Forms.RichTextBox()
        Me.PrintSetup = New System.Windows.Forms.PrintDialog()
        Me.Document = New System.Drawing.Printing.PrintDocument()
        Me.SuspendLayout()
        '
        'PrintButton
        '
        Me.PrintButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PrintButton.Location = New System.Drawing.Point(578, 566)
        Me.PrintButton.Name = "Button2"
        Me.PrintButton.Size = New System.Drawing.Size(86, 29)
        Me.PrintButton.TabIndex = 5
        Me.PrintButton.Text = "打印"
        Me.PrintButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.Location = New System.Drawing.Point(670, 566)
        Me.CancelButton.Name = "Button1"
        Me.CancelButton.Size = New System.Drawing.Size(86, 29)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "关闭"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'ContentBox
        '
        Me.ContentBox.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ContentBox.Location = New System.Drawing.Point(12, 12)
        Me.ContentBox.Name = "RichTextBox1"
        Me.ContentBox.Size = New System.Drawing.Size(746, 548)
        Me.ContentBox.TabIndex = 3
        Me.ContentBox.Text = ""
        '
        'PrintSetup
        '
        Me.PrintSetup.UseEXDialog = True
        '
        'Form5
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(770, 600)
        Me.Controls.Add(Me.PrintButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.ContentBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "Form5"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "文件"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PrintButton As System.Windows.Forms.Button
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents ContentBox As System.Windows.Forms.RichTextBox
    Friend WithEvents PrintSetup As System.Windows.Forms.PrintDialog
    Friend WithEvents Document As System.Drawing.Printing.PrintDocument
End Class
End Namespace
