<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class P2Wiz
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(P2Wiz))
    Me.CM = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.cmCheckAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.cmUnCheckAll = New System.Windows.Forms.ToolStripMenuItem()
    Me.TS1 = New System.Windows.Forms.ToolStripSeparator()
    Me.cmDownload = New System.Windows.Forms.ToolStripMenuItem()
    Me.cmExit = New System.Windows.Forms.ToolStripMenuItem()
    Me.SB = New System.Windows.Forms.StatusStrip()
    Me.sbDD = New System.Windows.Forms.ToolStripDropDownButton()
    Me.sbPeerGuardian = New System.Windows.Forms.ToolStripMenuItem()
    Me.sbOpenMedia = New System.Windows.Forms.ToolStripMenuItem()
    Me.sbBlueTack = New System.Windows.Forms.ToolStripMenuItem()
    Me.sbStatus = New System.Windows.Forms.ToolStripStatusLabel()
    Me.sbCount = New System.Windows.Forms.ToolStripStatusLabel()
    Me.tsSeperator = New System.Windows.Forms.ToolStripStatusLabel()
    Me.sbPB = New System.Windows.Forms.ToolStripProgressBar()
    Me.scVert = New System.Windows.Forms.SplitContainer()
    Me.scHoriz = New System.Windows.Forms.SplitContainer()
    Me.LV = New System.Windows.Forms.ListView()
    Me.tTips = New System.Windows.Forms.TextBox()
    Me.pAbout = New System.Windows.Forms.PictureBox()
    Me.bExit = New System.Windows.Forms.Button()
    Me.bDownload = New System.Windows.Forms.Button()
    Me.CM.SuspendLayout()
    Me.SB.SuspendLayout()
    Me.scVert.Panel1.SuspendLayout()
    Me.scVert.Panel2.SuspendLayout()
    Me.scVert.SuspendLayout()
    Me.scHoriz.Panel1.SuspendLayout()
    Me.scHoriz.Panel2.SuspendLayout()
    Me.scHoriz.SuspendLayout()
    CType(Me.pAbout, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'CM
    '
    Me.CM.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmCheckAll, Me.cmUnCheckAll, Me.TS1, Me.cmDownload, Me.cmExit})
    Me.CM.Name = "CM"
    Me.CM.Size = New System.Drawing.Size(177, 98)
    '
    'cmCheckAll
    '
    Me.cmCheckAll.Name = "cmCheckAll"
    Me.cmCheckAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
    Me.cmCheckAll.Size = New System.Drawing.Size(176, 22)
    Me.cmCheckAll.Text = "Check All"
    '
    'cmUnCheckAll
    '
    Me.cmUnCheckAll.Name = "cmUnCheckAll"
    Me.cmUnCheckAll.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
    Me.cmUnCheckAll.Size = New System.Drawing.Size(176, 22)
    Me.cmUnCheckAll.Text = "UnCheck All"
    '
    'TS1
    '
    Me.TS1.Name = "TS1"
    Me.TS1.Size = New System.Drawing.Size(173, 6)
    '
    'cmDownload
    '
    Me.cmDownload.Name = "cmDownload"
    Me.cmDownload.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
    Me.cmDownload.Size = New System.Drawing.Size(176, 22)
    Me.cmDownload.Text = "Download"
    '
    'cmExit
    '
    Me.cmExit.Name = "cmExit"
    Me.cmExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
    Me.cmExit.Size = New System.Drawing.Size(176, 22)
    Me.cmExit.Text = "Exit"
    '
    'SB
    '
    Me.SB.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbDD, Me.sbStatus, Me.sbCount, Me.tsSeperator, Me.sbPB})
    Me.SB.Location = New System.Drawing.Point(0, 249)
    Me.SB.Name = "SB"
    Me.SB.Size = New System.Drawing.Size(601, 22)
    Me.SB.TabIndex = 3
    Me.SB.Text = "Status"
    '
    'sbDD
    '
    Me.sbDD.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
    Me.sbDD.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.sbPeerGuardian, Me.sbOpenMedia, Me.sbBlueTack})
    Me.sbDD.Image = CType(resources.GetObject("sbDD.Image"), System.Drawing.Image)
    Me.sbDD.ImageTransparentColor = System.Drawing.Color.Magenta
    Me.sbDD.Name = "sbDD"
    Me.sbDD.ShowDropDownArrow = False
    Me.sbDD.Size = New System.Drawing.Size(20, 20)
    '
    'sbPeerGuardian
    '
    Me.sbPeerGuardian.Name = "sbPeerGuardian"
    Me.sbPeerGuardian.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D1), System.Windows.Forms.Keys)
    Me.sbPeerGuardian.Size = New System.Drawing.Size(188, 22)
    Me.sbPeerGuardian.Text = "PeerGuardian"
    '
    'sbOpenMedia
    '
    Me.sbOpenMedia.Name = "sbOpenMedia"
    Me.sbOpenMedia.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D2), System.Windows.Forms.Keys)
    Me.sbOpenMedia.Size = New System.Drawing.Size(188, 22)
    Me.sbOpenMedia.Text = "OpenMedia"
    '
    'sbBlueTack
    '
    Me.sbBlueTack.Name = "sbBlueTack"
    Me.sbBlueTack.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D3), System.Windows.Forms.Keys)
    Me.sbBlueTack.Size = New System.Drawing.Size(188, 22)
    Me.sbBlueTack.Text = "BlueTack"
    '
    'sbStatus
    '
    Me.sbStatus.Name = "sbStatus"
    Me.sbStatus.Size = New System.Drawing.Size(431, 17)
    Me.sbStatus.Spring = True
    Me.sbStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'sbCount
    '
    Me.sbCount.Name = "sbCount"
    Me.sbCount.Size = New System.Drawing.Size(23, 17)
    Me.sbCount.Text = "0/0"
    '
    'tsSeperator
    '
    Me.tsSeperator.AutoSize = False
    Me.tsSeperator.Name = "tsSeperator"
    Me.tsSeperator.Size = New System.Drawing.Size(10, 17)
    '
    'sbPB
    '
    Me.sbPB.Name = "sbPB"
    Me.sbPB.Size = New System.Drawing.Size(100, 16)
    '
    'scVert
    '
    Me.scVert.Dock = System.Windows.Forms.DockStyle.Fill
    Me.scVert.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
    Me.scVert.IsSplitterFixed = True
    Me.scVert.Location = New System.Drawing.Point(0, 0)
    Me.scVert.Margin = New System.Windows.Forms.Padding(2)
    Me.scVert.Name = "scVert"
    '
    'scVert.Panel1
    '
    Me.scVert.Panel1.Controls.Add(Me.scHoriz)
    '
    'scVert.Panel2
    '
    Me.scVert.Panel2.BackgroundImage = CType(resources.GetObject("scVert.Panel2.BackgroundImage"), System.Drawing.Image)
    Me.scVert.Panel2.Controls.Add(Me.pAbout)
    Me.scVert.Panel2.Controls.Add(Me.bExit)
    Me.scVert.Panel2.Controls.Add(Me.bDownload)
    Me.scVert.Size = New System.Drawing.Size(601, 249)
    Me.scVert.SplitterDistance = 447
    Me.scVert.SplitterWidth = 1
    Me.scVert.TabIndex = 5
    '
    'scHoriz
    '
    Me.scHoriz.Dock = System.Windows.Forms.DockStyle.Fill
    Me.scHoriz.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
    Me.scHoriz.Location = New System.Drawing.Point(0, 0)
    Me.scHoriz.Name = "scHoriz"
    Me.scHoriz.Orientation = System.Windows.Forms.Orientation.Horizontal
    '
    'scHoriz.Panel1
    '
    Me.scHoriz.Panel1.Controls.Add(Me.LV)
    '
    'scHoriz.Panel2
    '
    Me.scHoriz.Panel2.Controls.Add(Me.tTips)
    Me.scHoriz.Size = New System.Drawing.Size(447, 249)
    Me.scHoriz.SplitterDistance = 217
    Me.scHoriz.SplitterWidth = 2
    Me.scHoriz.TabIndex = 0
    '
    'LV
    '
    Me.LV.CheckBoxes = True
    Me.LV.ContextMenuStrip = Me.CM
    Me.LV.Dock = System.Windows.Forms.DockStyle.Fill
    Me.LV.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.LV.FullRowSelect = True
    Me.LV.GridLines = True
    Me.LV.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
    Me.LV.Location = New System.Drawing.Point(0, 0)
    Me.LV.Name = "LV"
    Me.LV.Size = New System.Drawing.Size(447, 217)
    Me.LV.TabIndex = 1
    Me.LV.UseCompatibleStateImageBehavior = False
    Me.LV.View = System.Windows.Forms.View.Details
    '
    'tTips
    '
    Me.tTips.Dock = System.Windows.Forms.DockStyle.Fill
    Me.tTips.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.tTips.Location = New System.Drawing.Point(0, 0)
    Me.tTips.Multiline = True
    Me.tTips.Name = "tTips"
    Me.tTips.ReadOnly = True
    Me.tTips.Size = New System.Drawing.Size(447, 30)
    Me.tTips.TabIndex = 0
    '
    'pAbout
    '
    Me.pAbout.BackColor = System.Drawing.Color.Transparent
    Me.pAbout.Image = CType(resources.GetObject("pAbout.Image"), System.Drawing.Image)
    Me.pAbout.Location = New System.Drawing.Point(10, 80)
    Me.pAbout.Margin = New System.Windows.Forms.Padding(4)
    Me.pAbout.Name = "pAbout"
    Me.pAbout.Size = New System.Drawing.Size(128, 128)
    Me.pAbout.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.pAbout.TabIndex = 7
    Me.pAbout.TabStop = False
    '
    'bExit
    '
    Me.bExit.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.bExit.Location = New System.Drawing.Point(10, 40)
    Me.bExit.Margin = New System.Windows.Forms.Padding(4)
    Me.bExit.Name = "bExit"
    Me.bExit.Size = New System.Drawing.Size(128, 23)
    Me.bExit.TabIndex = 6
    Me.bExit.Text = "Exit"
    Me.bExit.UseVisualStyleBackColor = True
    '
    'bDownload
    '
    Me.bDownload.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.bDownload.Location = New System.Drawing.Point(10, 10)
    Me.bDownload.Margin = New System.Windows.Forms.Padding(4)
    Me.bDownload.Name = "bDownload"
    Me.bDownload.Size = New System.Drawing.Size(128, 23)
    Me.bDownload.TabIndex = 5
    Me.bDownload.Text = "Download"
    Me.bDownload.UseVisualStyleBackColor = True
    '
    'P2Wiz
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(601, 271)
    Me.Controls.Add(Me.scVert)
    Me.Controls.Add(Me.SB)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "P2Wiz"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
    Me.Text = "P2Wiz v1.1"
    Me.CM.ResumeLayout(False)
    Me.SB.ResumeLayout(False)
    Me.SB.PerformLayout()
    Me.scVert.Panel1.ResumeLayout(False)
    Me.scVert.Panel2.ResumeLayout(False)
    Me.scVert.Panel2.PerformLayout()
    Me.scVert.ResumeLayout(False)
    Me.scHoriz.Panel1.ResumeLayout(False)
    Me.scHoriz.Panel2.ResumeLayout(False)
    Me.scHoriz.Panel2.PerformLayout()
    Me.scHoriz.ResumeLayout(False)
    CType(Me.pAbout, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

End Sub
    Friend WithEvents SB As System.Windows.Forms.StatusStrip
    Friend WithEvents sbStatus As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbPB As System.Windows.Forms.ToolStripProgressBar
    Friend WithEvents sbDD As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents sbCount As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents sbPeerGuardian As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSeperator As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents CM As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents cmCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmUnCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TS1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents cmDownload As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbOpenMedia As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents sbBlueTack As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents scVert As System.Windows.Forms.SplitContainer
    Friend WithEvents LV As System.Windows.Forms.ListView
    Friend WithEvents pAbout As System.Windows.Forms.PictureBox
    Friend WithEvents bExit As System.Windows.Forms.Button
    Friend WithEvents bDownload As System.Windows.Forms.Button
    Friend WithEvents tTips As System.Windows.Forms.TextBox
    Friend WithEvents scHoriz As System.Windows.Forms.SplitContainer

End Class
