Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateDlg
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
        Me.components = New System.ComponentModel.Container()
        Me.StatusLabel = New DevComponents.DotNetBar.LabelX()
        Me.DownloadButton = New DevComponents.DotNetBar.ButtonX()
        Me.SkipUpdateCheckBox = New DevComponents.DotNetBar.Controls.CheckBoxX()
        Me.CloseButton = New DevComponents.DotNetBar.ButtonX()
        Me.ThemeManager = New DevComponents.DotNetBar.StyleManager(Me.components)
        Me.SuspendLayout()
        '
        'StatusLabel
        '
        Me.StatusLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.StatusLabel.Location = New System.Drawing.Point(13, 9)
        Me.StatusLabel.Name = "LabelX1"
        Me.StatusLabel.Size = New System.Drawing.Size(248, 55)
        Me.StatusLabel.TabIndex = 0
        Me.StatusLabel.WordWrap = True
        '
        'DownloadButton
        '
        Me.DownloadButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.DownloadButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.DownloadButton.Location = New System.Drawing.Point(268, 8)
        Me.DownloadButton.Name = "ButtonX1"
        Me.DownloadButton.Size = New System.Drawing.Size(103, 33)
        Me.DownloadButton.TabIndex = 1
        Me.DownloadButton.Text = "Download"
        '
        'SkipUpdateCheckBox
        '
        Me.SkipUpdateCheckBox.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.SkipUpdateCheckBox.Location = New System.Drawing.Point(9, 64)
        Me.SkipUpdateCheckBox.Name = "CheckBoxX1"
        Me.SkipUpdateCheckBox.Size = New System.Drawing.Size(249, 23)
        Me.SkipUpdateCheckBox.TabIndex = 2
        Me.SkipUpdateCheckBox.Text = "Automatische Updatesuche Ein/- Ausschalten"
        '
        'CloseButton
        '
        Me.CloseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CloseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.OrangeWithBackground
        Me.CloseButton.Location = New System.Drawing.Point(268, 47)
        Me.CloseButton.Name = "ButtonX2"
        Me.CloseButton.Size = New System.Drawing.Size(103, 33)
        Me.CloseButton.TabIndex = 3
        Me.CloseButton.Text = "Später"
        '
        'ThemeManager
        '
        Me.ThemeManager.ManagerStyle = DevComponents.DotNetBar.eStyle.Metro
        Me.ThemeManager.MetroColorParameters = New DevComponents.DotNetBar.Metro.ColorTables.MetroColorGeneratorParameters(System.Drawing.Color.White, System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(142, Byte), Integer), CType(CType(0, Byte), Integer)))
        '
        'UpdateDlg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(383, 90)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.SkipUpdateCheckBox)
        Me.Controls.Add(Me.DownloadButton)
        Me.Controls.Add(Me.StatusLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "UpdateDlg"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Updates"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents StatusLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents DownloadButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents SkipUpdateCheckBox As DevComponents.DotNetBar.Controls.CheckBoxX
    Friend WithEvents CloseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents ThemeManager As DevComponents.DotNetBar.StyleManager
End Class
End Namespace
