Partial Class Form1
#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbSave As System.Windows.Forms.ToolBarButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbbNew As System.Windows.Forms.ToolBarButton
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents tbbOpenJob As System.Windows.Forms.ToolBarButton
    Friend WithEvents ttbOpenMap As System.Windows.Forms.ToolBarButton
    Friend WithEvents mFUsers As System.Windows.Forms.MenuItem
    Friend WithEvents tbbPathCalc As System.Windows.Forms.ToolBarButton
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog

    Public WithEvents MapTab As System.Windows.Forms.TabControl
    Friend WithEvents Panel1 As System.Windows.Forms.PictureBox
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents btnSelectPathManually As System.Windows.Forms.Button
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents tbbHelp As System.Windows.Forms.ToolBarButton
    Friend WithEvents txtPathNodeDisp As System.Windows.Forms.TextBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents txtActDisp As System.Windows.Forms.TextBox
    Friend WithEvents lblNodes As System.Windows.Forms.Label
    Friend WithEvents lblTurns As System.Windows.Forms.Label
    Friend WithEvents tbbUploadProgram As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbUploadFirmware As System.Windows.Forms.ToolBarButton
    Friend WithEvents mItemManualPathSel As System.Windows.Forms.MenuItem
    Friend WithEvents mItemBack As System.Windows.Forms.MenuItem

    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemClearPath As System.Windows.Forms.MenuItem
    Friend WithEvents mItemOpenMap As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents mItemSavePath As System.Windows.Forms.MenuItem
    Friend WithEvents mItemUploadProg As System.Windows.Forms.MenuItem
    Friend WithEvents ttbUploadCalibration As System.Windows.Forms.ToolBarButton

#Region "Menu Bar Declaration"
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem

    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem

#End Region

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim appReader As System.Configuration.AppSettingsReader = New System.Configuration.AppSettingsReader
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.mFUsers = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.mItemManualPathSel = New System.Windows.Forms.MenuItem
        Me.mItemBack = New System.Windows.Forms.MenuItem
        Me.mItemClearPath = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.mItemOpenMap = New System.Windows.Forms.MenuItem
        Me.mItemSavePath = New System.Windows.Forms.MenuItem
        Me.mItemUploadProg = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MapTab = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Panel1 = New System.Windows.Forms.PictureBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblTurns = New System.Windows.Forms.Label
        Me.lblNodes = New System.Windows.Forms.Label
        Me.txtActDisp = New System.Windows.Forms.TextBox
        Me.btnClear = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        Me.txtPathNodeDisp = New System.Windows.Forms.TextBox
        Me.btnSelectPathManually = New System.Windows.Forms.Button
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbbNew = New System.Windows.Forms.ToolBarButton
        Me.tbbOpenJob = New System.Windows.Forms.ToolBarButton
        Me.tbbSave = New System.Windows.Forms.ToolBarButton
        Me.ttbOpenMap = New System.Windows.Forms.ToolBarButton
        Me.tbbPathCalc = New System.Windows.Forms.ToolBarButton
        Me.tbbUploadProgram = New System.Windows.Forms.ToolBarButton
        Me.tbbUploadFirmware = New System.Windows.Forms.ToolBarButton
        Me.tbbHelp = New System.Windows.Forms.ToolBarButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.ttbUploadCalibration = New System.Windows.Forms.ToolBarButton
        Me.MapTab.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem14, Me.MenuItem17})
        '
        'MenuItem1
        '
        Me.MenuItem1.Enabled = False
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem5, Me.MenuItem8, Me.MenuItem11, Me.MenuItem12, Me.mFUsers, Me.MenuItem21})
        Me.MenuItem1.Text = "File"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 0
        Me.MenuItem5.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem7, Me.MenuItem6})
        Me.MenuItem5.Text = "New"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 0
        Me.MenuItem7.Text = "Project"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 1
        Me.MenuItem6.Text = "Job"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 1
        Me.MenuItem8.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem10, Me.MenuItem9})
        Me.MenuItem8.Text = "Open"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 0
        Me.MenuItem10.Text = "Project"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 1
        Me.MenuItem9.Text = "Job"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 2
        Me.MenuItem11.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem15})
        Me.MenuItem11.Text = "Close "
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "Job"
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 1
        Me.MenuItem15.Text = "Project"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 3
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem22})
        Me.MenuItem12.Text = "Save"
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 0
        Me.MenuItem22.Text = ""
        '
        'mFUsers
        '
        Me.mFUsers.Index = 4
        Me.mFUsers.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem19, Me.MenuItem20})
        Me.mFUsers.Text = "Users"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 0
        Me.MenuItem19.Text = "New User"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 1
        Me.MenuItem20.Text = "Change User"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 5
        Me.MenuItem21.Text = "Exit"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem3, Me.MenuItem4, Me.mItemManualPathSel, Me.mItemBack, Me.mItemClearPath})
        Me.MenuItem2.Text = "Edit"
        '
        'MenuItem3
        '
        Me.MenuItem3.Enabled = False
        Me.MenuItem3.Index = 0
        Me.MenuItem3.Text = "Undo"
        '
        'MenuItem4
        '
        Me.MenuItem4.Enabled = False
        Me.MenuItem4.Index = 1
        Me.MenuItem4.Text = "Redo"
        '
        'mItemManualPathSel
        '
        Me.mItemManualPathSel.Enabled = False
        Me.mItemManualPathSel.Index = 2
        Me.mItemManualPathSel.Text = "Manual Path Select"
        '
        'mItemBack
        '
        Me.mItemBack.Enabled = False
        Me.mItemBack.Index = 3
        Me.mItemBack.Text = "Back"
        '
        'mItemClearPath
        '
        Me.mItemClearPath.Enabled = False
        Me.mItemClearPath.Index = 4
        Me.mItemClearPath.Text = "Clear Path"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 2
        Me.MenuItem14.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem16, Me.mItemOpenMap, Me.mItemSavePath, Me.mItemUploadProg})
        Me.MenuItem14.Text = "Project"
        '
        'MenuItem16
        '
        Me.MenuItem16.Enabled = False
        Me.MenuItem16.Index = 0
        Me.MenuItem16.Text = "Add Map"
        '
        'mItemOpenMap
        '
        Me.mItemOpenMap.Index = 1
        Me.mItemOpenMap.Text = "Open Map"
        '
        'mItemSavePath
        '
        Me.mItemSavePath.Index = 2
        Me.mItemSavePath.Text = "Save Path"
        '
        'mItemUploadProg
        '
        Me.mItemUploadProg.Index = 3
        Me.mItemUploadProg.Text = "Upload Program"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 3
        Me.MenuItem17.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem18})
        Me.MenuItem17.Text = "Help"
        '
        'MenuItem18
        '
        Me.MenuItem18.Index = 0
        Me.MenuItem18.Text = "Help File"
        '
        'MapTab
        '
        Me.MapTab.Controls.Add(Me.TabPage1)
        Me.MapTab.HotTrack = True
        Me.MapTab.Location = New System.Drawing.Point(16, 48)
        Me.MapTab.Name = "MapTab"
        Me.MapTab.SelectedIndex = 0
        Me.MapTab.Size = New System.Drawing.Size(872, 584)
        Me.MapTab.TabIndex = 1
        Me.MapTab.Tag = ""
        '
        'TabPage1
        '
        Me.TabPage1.AccessibleName = "MapTab"
        Me.TabPage1.BackColor = System.Drawing.SystemColors.InactiveCaption
        Me.TabPage1.Controls.Add(Me.Panel1)
        Me.TabPage1.Controls.Add(Me.Panel2)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(864, 558)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Map"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(848, 416)
        Me.Panel1.TabIndex = 2
        Me.Panel1.TabStop = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.InactiveBorder
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.lblTurns)
        Me.Panel2.Controls.Add(Me.lblNodes)
        Me.Panel2.Controls.Add(Me.txtActDisp)
        Me.Panel2.Controls.Add(Me.btnClear)
        Me.Panel2.Controls.Add(Me.btnBack)
        Me.Panel2.Controls.Add(Me.txtPathNodeDisp)
        Me.Panel2.Controls.Add(Me.btnSelectPathManually)
        Me.Panel2.Location = New System.Drawing.Point(8, 432)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(848, 104)
        Me.Panel2.TabIndex = 1
        '
        'lblTurns
        '
        Me.lblTurns.Location = New System.Drawing.Point(8, 72)
        Me.lblTurns.Name = "lblTurns"
        Me.lblTurns.Size = New System.Drawing.Size(48, 16)
        Me.lblTurns.TabIndex = 6
        Me.lblTurns.Text = "Turns"
        '
        'lblNodes
        '
        Me.lblNodes.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblNodes.Location = New System.Drawing.Point(8, 40)
        Me.lblNodes.Name = "lblNodes"
        Me.lblNodes.Size = New System.Drawing.Size(48, 16)
        Me.lblNodes.TabIndex = 5
        Me.lblNodes.Text = "Nodes"
        '
        'txtActDisp
        '
        Me.txtActDisp.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtActDisp.Location = New System.Drawing.Point(64, 72)
        Me.txtActDisp.Name = "txtActDisp"
        Me.txtActDisp.ReadOnly = True
        Me.txtActDisp.Size = New System.Drawing.Size(768, 20)
        Me.txtActDisp.TabIndex = 4
        Me.txtActDisp.Text = ""
        '
        'btnClear
        '
        Me.btnClear.Enabled = False
        Me.btnClear.Location = New System.Drawing.Point(312, 8)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(112, 24)
        Me.btnClear.TabIndex = 3
        Me.btnClear.Text = "Clear"
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(176, 8)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(120, 24)
        Me.btnBack.TabIndex = 2
        Me.btnBack.Text = "Back"
        '
        'txtPathNodeDisp
        '
        Me.txtPathNodeDisp.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtPathNodeDisp.Location = New System.Drawing.Point(64, 40)
        Me.txtPathNodeDisp.Name = "txtPathNodeDisp"
        Me.txtPathNodeDisp.ReadOnly = True
        Me.txtPathNodeDisp.Size = New System.Drawing.Size(768, 20)
        Me.txtPathNodeDisp.TabIndex = 1
        Me.txtPathNodeDisp.Text = ""
        '
        'btnSelectPathManually
        '
        Me.btnSelectPathManually.Location = New System.Drawing.Point(8, 8)
        Me.btnSelectPathManually.Name = "btnSelectPathManually"
        Me.btnSelectPathManually.Size = New System.Drawing.Size(120, 24)
        Me.btnSelectPathManually.TabIndex = 0
        Me.btnSelectPathManually.Text = "Select Path Manually"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 614)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(882, 22)
        Me.StatusBar1.TabIndex = 2
        '
        'ToolBar1
        '
        Me.ToolBar1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbNew, Me.tbbOpenJob, Me.tbbSave, Me.ttbOpenMap, Me.tbbPathCalc, Me.tbbUploadProgram, Me.tbbUploadFirmware, Me.ttbUploadCalibration, Me.tbbHelp})
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.ImageList = Me.ImageList1
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(882, 44)
        Me.ToolBar1.TabIndex = 3
        '
        'tbbNew
        '
        Me.tbbNew.Enabled = CType(appReader.GetValue("tbbNew.Enabled", GetType(System.Boolean)), Boolean)
        Me.tbbNew.ImageIndex = 4
        Me.tbbNew.Text = "New"
        Me.tbbNew.ToolTipText = "Click fro new job"
        Me.tbbNew.Visible = False
        '
        'tbbOpenJob
        '
        Me.tbbOpenJob.Enabled = CType(appReader.GetValue("tbbOpenJob.Enabled", GetType(System.Boolean)), Boolean)
        Me.tbbOpenJob.ImageIndex = 5
        Me.tbbOpenJob.Text = "Open"
        Me.tbbOpenJob.ToolTipText = "Click to Open Job"
        Me.tbbOpenJob.Visible = False
        '
        'tbbSave
        '
        Me.tbbSave.Enabled = CType(appReader.GetValue("tbbSave.Enabled", GetType(System.Boolean)), Boolean)
        Me.tbbSave.ImageIndex = 6
        Me.tbbSave.Text = "Save"
        Me.tbbSave.ToolTipText = "Save"
        Me.tbbSave.Visible = False
        '
        'ttbOpenMap
        '
        Me.ttbOpenMap.Enabled = CType(appReader.GetValue("ttbOpenMap.Enabled", GetType(System.Boolean)), Boolean)
        Me.ttbOpenMap.ImageIndex = 10
        Me.ttbOpenMap.Text = "Map"
        Me.ttbOpenMap.ToolTipText = "Click to open Map"
        '
        'tbbPathCalc
        '
        Me.tbbPathCalc.Enabled = CType(appReader.GetValue("tbbPathCalc.Enabled", GetType(System.Boolean)), Boolean)
        Me.tbbPathCalc.ImageIndex = 0
        Me.tbbPathCalc.Text = "Path"
        Me.tbbPathCalc.ToolTipText = "Click to Calculate Path"
        '
        'tbbUploadProgram
        '
        Me.tbbUploadProgram.ImageIndex = 9
        Me.tbbUploadProgram.Text = "Upload Program"
        Me.tbbUploadProgram.ToolTipText = "Click to upload to Robot"
        '
        'tbbUploadFirmware
        '
        Me.tbbUploadFirmware.ImageIndex = 9
        Me.tbbUploadFirmware.Text = "Upload Firmware"
        Me.tbbUploadFirmware.ToolTipText = "Click to dowload robot data"
        Me.tbbUploadFirmware.Visible = False
        '
        'tbbHelp
        '
        Me.tbbHelp.ImageIndex = 8
        Me.tbbHelp.Text = "Help"
        Me.tbbHelp.ToolTipText = "Click to open help"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'TreeView1
        '
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(0, 48)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Map", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Map"), New System.Windows.Forms.TreeNode("Map with Path"), New System.Windows.Forms.TreeNode("Map with Exit Path")}), New System.Windows.Forms.TreeNode("Data Analysis", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Path ", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Path Calculated"), New System.Windows.Forms.TreeNode("Path Taken")}), New System.Windows.Forms.TreeNode("Blockages Removed"), New System.Windows.Forms.TreeNode("Log")}), New System.Windows.Forms.TreeNode("Robot Communication", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("Upload"), New System.Windows.Forms.TreeNode("Download")})})
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(16, 584)
        Me.TreeView1.TabIndex = 4
        Me.TreeView1.Visible = False
        '
        'ttbUploadCalibration
        '
        Me.ttbUploadCalibration.ImageIndex = 9
        Me.ttbUploadCalibration.Text = "Upload Calibration"
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(882, 636)
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.ToolBar1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Controls.Add(Me.MapTab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.Name = "Form1"
        Me.Text = "Blockage Remover"
        Me.MapTab.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
