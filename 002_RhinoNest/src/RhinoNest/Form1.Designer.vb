Namespace RhinoNest
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.SheetGrid = New DevComponents.DotNetBar.Controls.DataGridViewX()
        Me.MaterialColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SizeXColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SizeYColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SizeZColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.StockColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DescColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.SaveButton = New DevComponents.DotNetBar.ButtonX()
        Me.CloseButton = New DevComponents.DotNetBar.ButtonX()
        Me.HelpButton = New DevComponents.DotNetBar.ButtonX()
        Me.OpenButton = New DevComponents.DotNetBar.ButtonX()
        Me.FileLabel = New DevComponents.DotNetBar.LabelX()
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.MenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveAsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CloseMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SheetGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'SheetGrid
        '
        Me.SheetGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SheetGrid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.SheetGrid.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllHeaders
        Me.SheetGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MaterialColumn, Me.SizeXColumn, Me.SizeYColumn, Me.SizeZColumn, Me.StockColumn, Me.DescColumn})
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.SheetGrid.DefaultCellStyle = DataGridViewCellStyle1
        Me.SheetGrid.GridColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(170, Byte), Integer))
        Me.SheetGrid.Location = New System.Drawing.Point(12, 27)
        Me.SheetGrid.Name = "control"
        Me.SheetGrid.Size = New System.Drawing.Size(822, 438)
        Me.SheetGrid.TabIndex = 0
        '
        'MaterialColumn
        '
        Me.MaterialColumn.HeaderText = "Material"
        Me.MaterialColumn.Name = "material"
        '
        'SizeXColumn
        '
        Me.SizeXColumn.HeaderText = "X"
        Me.SizeXColumn.Name = "sizeX"
        '
        'SizeYColumn
        '
        Me.SizeYColumn.HeaderText = "Y"
        Me.SizeYColumn.Name = "sizeY"
        '
        'SizeZColumn
        '
        Me.SizeZColumn.HeaderText = "Z"
        Me.SizeZColumn.Name = "sizeZ"
        '
        'StockColumn
        '
        Me.StockColumn.HeaderText = "Stock"
        Me.StockColumn.Name = "stock"
        '
        'DescColumn
        '
        Me.DescColumn.HeaderText = "Description"
        Me.DescColumn.Name = "desc"
        '
        'SaveButton
        '
        Me.SaveButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.SaveButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SaveButton.ColorTable = DevComponents.DotNetBar.eButtonColor.VistaGlass
        Me.SaveButton.Location = New System.Drawing.Point(513, 471)
        Me.SaveButton.Name = "save"
        Me.SaveButton.Size = New System.Drawing.Size(110, 34)
        Me.SaveButton.TabIndex = 3
        Me.SaveButton.Text = "Guardar"
        '
        'CloseButton
        '
        Me.CloseButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.ColorTable = DevComponents.DotNetBar.eButtonColor.VistaGlass
        Me.CloseButton.Location = New System.Drawing.Point(629, 471)
        Me.CloseButton.Name = "closeB"
        Me.CloseButton.Size = New System.Drawing.Size(98, 34)
        Me.CloseButton.TabIndex = 4
        Me.CloseButton.Text = "Cerrar"
        '
        'HelpButton
        '
        Me.HelpButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.HelpButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpButton.ColorTable = DevComponents.DotNetBar.eButtonColor.VistaGlass
        Me.HelpButton.Location = New System.Drawing.Point(733, 471)
        Me.HelpButton.Name = "help"
        Me.HelpButton.Size = New System.Drawing.Size(101, 34)
        Me.HelpButton.TabIndex = 5
        Me.HelpButton.Text = "Ayuda"
        '
        'OpenButton
        '
        Me.OpenButton.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.OpenButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OpenButton.ColorTable = DevComponents.DotNetBar.eButtonColor.VistaGlass
        Me.OpenButton.Location = New System.Drawing.Point(12, 471)
        Me.OpenButton.Name = "open"
        Me.OpenButton.Size = New System.Drawing.Size(92, 34)
        Me.OpenButton.TabIndex = 6
        Me.OpenButton.Text = "Abrir"
        '
        'FileLabel
        '
        Me.FileLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        '
        '
        '
        Me.FileLabel.BackgroundStyle.CornerType = DevComponents.DotNetBar.eCornerType.Square
        Me.FileLabel.Location = New System.Drawing.Point(110, 471)
        Me.FileLabel.Name = "fileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(397, 34)
        Me.FileLabel.TabIndex = 7
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem, Me.HelpMenuItem})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip1"
        Me.MenuStrip.Size = New System.Drawing.Size(846, 24)
        Me.MenuStrip.TabIndex = 8
        Me.MenuStrip.Text = "MenuStrip1"
        '
        'MenuItem
        '
        Me.MenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewMenuItem, Me.SaveMenuItem, Me.SaveAsMenuItem, Me.CloseMenuItem})
        Me.MenuItem.Name = "MenuToolStripMenuItem"
        Me.MenuItem.Size = New System.Drawing.Size(50, 20)
        Me.MenuItem.Text = "Menu"
        '
        'SaveMenuItem
        '
        Me.SaveMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.SaveMenuItem.Text = "Abrir"
        '
        'SaveAsMenuItem
        '
        Me.SaveAsMenuItem.Name = "SaveToolStripMenuItem1"
        Me.SaveAsMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.SaveAsMenuItem.Text = "Guardar"
        '
        'HelpMenuItem
        '
        Me.HelpMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpMenuItem.Size = New System.Drawing.Size(44, 20)
        Me.HelpMenuItem.Text = "Ayuda"
        '
        'CloseMenuItem
        '
        Me.CloseMenuItem.Name = "CloseToolStripMenuItem"
        Me.CloseMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.CloseMenuItem.Text = "Cerrar"
        '
        'NewMenuItem
        '
        Me.NewMenuItem.Name = "NewToolStripMenuItem"
        Me.NewMenuItem.Size = New System.Drawing.Size(103, 22)
        Me.NewMenuItem.Text = "New"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(846, 517)
        Me.Controls.Add(Me.FileLabel)
        Me.Controls.Add(Me.OpenButton)
        Me.Controls.Add(Me.HelpButton)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.SheetGrid)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "Form1"
        Me.Text = "RhinoNest"
        CType(Me.SheetGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SheetGrid As DevComponents.DotNetBar.Controls.DataGridViewX
    Friend WithEvents MaterialColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeXColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeYColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SizeZColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StockColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents SaveButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents CloseButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents HelpButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents OpenButton As DevComponents.DotNetBar.ButtonX
    Friend WithEvents FileLabel As DevComponents.DotNetBar.LabelX
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMenuItem As System.Windows.Forms.ToolStripMenuItem

End Class
End Namespace
