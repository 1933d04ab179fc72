<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myTreeview_Converter
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Expando_Search_History = New XPExplorerBar.Expando()
        Me.TName = New XPExplorerBar.TaskItem()
        Me.TDuration = New XPExplorerBar.TaskItem()
        Me.TBitrate = New XPExplorerBar.TaskItem()
        Me.Expando_Search_Top = New XPExplorerBar.Expando()
        Me.TaskItem_Add = New XPExplorerBar.TaskItem()
        Me.TaskItem_Trim = New XPExplorerBar.TaskItem()
        Me.TaskItem_Remove = New XPExplorerBar.TaskItem()
        Me.TaskItem_Clear = New XPExplorerBar.TaskItem()
        CType(Me.Expando_Search_History, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando_Search_History.SuspendLayout()
        CType(Me.Expando_Search_Top, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Expando_Search_Top.SuspendLayout()
        Me.SuspendLayout()
        '
        'Expando_Search_History
        '
        Me.Expando_Search_History.Animate = True
        Me.Expando_Search_History.AutoLayout = True
        Me.Expando_Search_History.CustomHeaderSettings.Margin = 10
        Me.Expando_Search_History.CustomHeaderSettings.NormalArrowDown = My.Resources.Resources.NORMALGROUPEXPAND
        Me.Expando_Search_History.CustomHeaderSettings.NormalArrowDownHot = My.Resources.Resources.NORMALGROUPEXPANDHOT
        Me.Expando_Search_History.CustomHeaderSettings.NormalArrowUp = My.Resources.Resources.NORMALGROUPCOLLAPSE
        Me.Expando_Search_History.CustomHeaderSettings.NormalArrowUpHot = My.Resources.Resources.NORMALGROUPCOLLAPSEHOT
        Me.Expando_Search_History.CustomHeaderSettings.NormalBackImage = My.Resources.Resources.titlebg
        Me.Expando_Search_History.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.Expando_Search_History.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Expando_Search_History.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Expando_Search_History.CustomSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando_Search_History.CustomSettings.SpecialBackColor = System.Drawing.Color.White
        Me.Expando_Search_History.Dock = System.Windows.Forms.DockStyle.Top
        Me.Expando_Search_History.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando_Search_History.Items.AddRange(New System.Windows.Forms.Control() {Me.TName, Me.TDuration, Me.TBitrate})
        Me.Expando_Search_History.Location = New System.Drawing.Point(0, 120)
        Me.Expando_Search_History.Name = "Expando_Search_History"
        Me.Expando_Search_History.Size = New System.Drawing.Size(133, 100)
        Me.Expando_Search_History.TabIndex = 2
        Me.Expando_Search_History.Text = "Music Info"
        '
        'TName
        '
        Me.TName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TName.BackColor = System.Drawing.Color.Transparent
        Me.TName.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.TName.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TName.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TName.Image = Nothing
        Me.TName.Location = New System.Drawing.Point(12, 33)
        Me.TName.Name = "TName"
        Me.TName.Size = New System.Drawing.Size(107, 16)
        Me.TName.TabIndex = 2
        Me.TName.Text = "Name:"
        Me.TName.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TName.UseVisualStyleBackColor = False
        '
        'TDuration
        '
        Me.TDuration.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TDuration.BackColor = System.Drawing.Color.Transparent
        Me.TDuration.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.TDuration.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TDuration.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TDuration.Image = Nothing
        Me.TDuration.Location = New System.Drawing.Point(12, 53)
        Me.TDuration.Name = "TDuration"
        Me.TDuration.Size = New System.Drawing.Size(107, 16)
        Me.TDuration.TabIndex = 3
        Me.TDuration.Text = "Duration:"
        Me.TDuration.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TDuration.UseVisualStyleBackColor = False
        '
        'TBitrate
        '
        Me.TBitrate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TBitrate.BackColor = System.Drawing.Color.Transparent
        Me.TBitrate.CustomSettings.FontDecoration = System.Drawing.FontStyle.Regular
        Me.TBitrate.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TBitrate.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TBitrate.Image = Nothing
        Me.TBitrate.Location = New System.Drawing.Point(12, 73)
        Me.TBitrate.Name = "TBitrate"
        Me.TBitrate.Size = New System.Drawing.Size(107, 16)
        Me.TBitrate.TabIndex = 5
        Me.TBitrate.Text = "Bit Rate:"
        Me.TBitrate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TBitrate.UseVisualStyleBackColor = False
        '
        'Expando_Search_Top
        '
        Me.Expando_Search_Top.Animate = True
        Me.Expando_Search_Top.AutoLayout = True
        Me.Expando_Search_Top.CustomHeaderSettings.Margin = 10
        Me.Expando_Search_Top.CustomHeaderSettings.NormalArrowDown = My.Resources.Resources.NORMALGROUPEXPAND
        Me.Expando_Search_Top.CustomHeaderSettings.NormalArrowDownHot = My.Resources.Resources.NORMALGROUPEXPANDHOT
        Me.Expando_Search_Top.CustomHeaderSettings.NormalArrowUp = My.Resources.Resources.NORMALGROUPCOLLAPSE
        Me.Expando_Search_Top.CustomHeaderSettings.NormalArrowUpHot = My.Resources.Resources.NORMALGROUPCOLLAPSEHOT
        Me.Expando_Search_Top.CustomHeaderSettings.NormalBackImage = My.Resources.Resources.titlebg
        Me.Expando_Search_Top.CustomHeaderSettings.NormalTitleColor = System.Drawing.Color.FromArgb(CType(CType(60, Byte), Integer), CType(CType(156, Byte), Integer), CType(CType(223, Byte), Integer))
        Me.Expando_Search_Top.CustomHeaderSettings.NormalTitleHotColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.Expando_Search_Top.CustomHeaderSettings.TitleFont = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold)
        Me.Expando_Search_Top.CustomSettings.NormalBackColor = System.Drawing.Color.White
        Me.Expando_Search_Top.CustomSettings.SpecialBackColor = System.Drawing.Color.White
        Me.Expando_Search_Top.Dock = System.Windows.Forms.DockStyle.Top
        Me.Expando_Search_Top.ExpandedHeight = 120
        Me.Expando_Search_Top.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.Expando_Search_Top.Items.AddRange(New System.Windows.Forms.Control() {Me.TaskItem_Add, Me.TaskItem_Trim, Me.TaskItem_Remove, Me.TaskItem_Clear})
        Me.Expando_Search_Top.Location = New System.Drawing.Point(0, 0)
        Me.Expando_Search_Top.Name = "Expando_Search_Top"
        Me.Expando_Search_Top.Size = New System.Drawing.Size(133, 120)
        Me.Expando_Search_Top.TabIndex = 1
        Me.Expando_Search_Top.Text = "Operate"
        '
        'TaskItem_Add
        '
        Me.TaskItem_Add.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Add.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Add.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Add.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Add.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Add.Image = Nothing
        Me.TaskItem_Add.Location = New System.Drawing.Point(12, 33)
        Me.TaskItem_Add.Name = "TaskItem_Add"
        Me.TaskItem_Add.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Add.TabIndex = 1
        Me.TaskItem_Add.Text = "Add Music..."
        Me.TaskItem_Add.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Add.UseVisualStyleBackColor = False
        '
        'TaskItem_Trim
        '
        Me.TaskItem_Trim.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Trim.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Trim.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Trim.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Trim.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Trim.Image = Nothing
        Me.TaskItem_Trim.Location = New System.Drawing.Point(12, 53)
        Me.TaskItem_Trim.Name = "TaskItem_Trim"
        Me.TaskItem_Trim.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Trim.TabIndex = 4
        Me.TaskItem_Trim.Text = "Trim.."
        Me.TaskItem_Trim.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Trim.UseVisualStyleBackColor = False
        '
        'TaskItem_Remove
        '
        Me.TaskItem_Remove.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Remove.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Remove.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Remove.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Remove.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Remove.Image = Nothing
        Me.TaskItem_Remove.Location = New System.Drawing.Point(12, 73)
        Me.TaskItem_Remove.Name = "TaskItem_Remove"
        Me.TaskItem_Remove.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Remove.TabIndex = 2
        Me.TaskItem_Remove.Text = "Remove"
        Me.TaskItem_Remove.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Remove.UseVisualStyleBackColor = False
        '
        'TaskItem_Clear
        '
        Me.TaskItem_Clear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TaskItem_Clear.BackColor = System.Drawing.Color.Transparent
        Me.TaskItem_Clear.CustomSettings.FontDecoration = System.Drawing.FontStyle.Bold
        Me.TaskItem_Clear.CustomSettings.HotLinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Clear.CustomSettings.LinkColor = System.Drawing.Color.FromArgb(CType(CType(38, Byte), Integer), CType(CType(138, Byte), Integer), CType(CType(208, Byte), Integer))
        Me.TaskItem_Clear.Image = Nothing
        Me.TaskItem_Clear.Location = New System.Drawing.Point(12, 93)
        Me.TaskItem_Clear.Name = "TaskItem_Clear"
        Me.TaskItem_Clear.Size = New System.Drawing.Size(107, 16)
        Me.TaskItem_Clear.TabIndex = 3
        Me.TaskItem_Clear.Text = "Clear All"
        Me.TaskItem_Clear.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.TaskItem_Clear.UseVisualStyleBackColor = False
        '
        'myTreeview_Converter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.Expando_Search_History)
        Me.Controls.Add(Me.Expando_Search_Top)
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "myTreeview_Converter"
        Me.Size = New System.Drawing.Size(133, 321)
        CType(Me.Expando_Search_History, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando_Search_History.ResumeLayout(False)
        CType(Me.Expando_Search_Top, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Expando_Search_Top.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Expando_Search_Top As XPExplorerBar.Expando
    Friend WithEvents TaskItem_Add As XPExplorerBar.TaskItem
    Friend WithEvents TaskItem_Remove As XPExplorerBar.TaskItem
    Friend WithEvents TaskItem_Clear As XPExplorerBar.TaskItem
    Friend WithEvents TaskItem_Trim As XPExplorerBar.TaskItem
    Friend WithEvents TName As XPExplorerBar.TaskItem
    Friend WithEvents Expando_Search_History As XPExplorerBar.Expando
    Friend WithEvents TDuration As XPExplorerBar.TaskItem
    Friend WithEvents TBitrate As XPExplorerBar.TaskItem
End Class
