<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSelectImages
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSelectImages))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SplitContainerAuswahl = New System.Windows.Forms.SplitContainer
        Me.ExplorerTree = New System.Windows.Forms.TreeView
        Me.SplitContainerThumbMain = New System.Windows.Forms.SplitContainer
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.lblThumbHeader = New System.Windows.Forms.Label
        Me.panelProgress = New System.Windows.Forms.Panel
        Me.lblProgress = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cboProduktgruppe = New System.Windows.Forms.ComboBox
        Me.lblProduktgruppe = New System.Windows.Forms.Label
        Me.cboKategorie = New System.Windows.Forms.ComboBox
        Me.lblKategorie = New System.Windows.Forms.Label
        Me.cboFormat = New System.Windows.Forms.ComboBox
        Me.lblFormat = New System.Windows.Forms.Label
        Me.lblAnzahl = New System.Windows.Forms.Label
        Me.numAnzahl = New System.Windows.Forms.NumericUpDown
        Me.chkFit = New System.Windows.Forms.CheckBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.cboOrdner = New System.Windows.Forms.ComboBox
        Me.cmdDeselectAll = New System.Windows.Forms.Button
        Me.cmdGotoBestellung = New System.Windows.Forms.Button
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.BackgroundWorkerCreateThumb1 = New System.ComponentModel.BackgroundWorker
        Me.timerCreateThumb = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Menü = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.mnuEntfernen = New System.Windows.Forms.ToolStripMenuItem
        Me.VollbildToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.BackgroundWorkerCreateThumb2 = New System.ComponentModel.BackgroundWorker
        Me.SplitContainerAuswahl.Panel1.SuspendLayout()
        Me.SplitContainerAuswahl.Panel2.SuspendLayout()
        Me.SplitContainerAuswahl.SuspendLayout()
        Me.SplitContainerThumbMain.Panel1.SuspendLayout()
        Me.SplitContainerThumbMain.Panel2.SuspendLayout()
        Me.SplitContainerThumbMain.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.panelProgress.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Menü.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "FolderClosed")
        Me.ImageList1.Images.SetKeyName(1, "folderopened")
        Me.ImageList1.Images.SetKeyName(2, "Unknown")
        Me.ImageList1.Images.SetKeyName(3, "NoRootDirectory")
        Me.ImageList1.Images.SetKeyName(4, "Removable")
        Me.ImageList1.Images.SetKeyName(5, "Fixed")
        Me.ImageList1.Images.SetKeyName(6, "CDRom")
        Me.ImageList1.Images.SetKeyName(7, "Network")
        Me.ImageList1.Images.SetKeyName(8, "Ram")
        '
        'SplitContainerAuswahl
        '
        Me.SplitContainerAuswahl.BackColor = System.Drawing.Color.White
        Me.SplitContainerAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAuswahl.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAuswahl.Name = "SplitContainerAuswahl"
        '
        'SplitContainerAuswahl.Panel1
        '
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.ExplorerTree)
        '
        'SplitContainerAuswahl.Panel2
        '
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.SplitContainerThumbMain)
        Me.SplitContainerAuswahl.Size = New System.Drawing.Size(914, 640)
        Me.SplitContainerAuswahl.SplitterDistance = 239
        Me.SplitContainerAuswahl.TabIndex = 128
        '
        'ExplorerTree
        '
        Me.ExplorerTree.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ExplorerTree.ImageKey = "FolderClosed"
        Me.ExplorerTree.ImageList = Me.ImageList1
        Me.ExplorerTree.Location = New System.Drawing.Point(0, 0)
        Me.ExplorerTree.Name = "ExplorerTree"
        Me.ExplorerTree.SelectedImageKey = "FolderOpened"
        Me.ExplorerTree.ShowNodeToolTips = True
        Me.ExplorerTree.Size = New System.Drawing.Size(239, 640)
        Me.ExplorerTree.TabIndex = 119
        '
        'SplitContainerThumbMain
        '
        Me.SplitContainerThumbMain.BackColor = System.Drawing.Color.White
        Me.SplitContainerThumbMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerThumbMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerThumbMain.IsSplitterFixed = True
        Me.SplitContainerThumbMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerThumbMain.Name = "SplitContainerThumbMain"
        Me.SplitContainerThumbMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerThumbMain.Panel1
        '
        Me.SplitContainerThumbMain.Panel1.Controls.Add(Me.SplitContainer1)
        Me.SplitContainerThumbMain.Panel1MinSize = 80
        '
        'SplitContainerThumbMain.Panel2
        '
        Me.SplitContainerThumbMain.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainerThumbMain.Panel2.Controls.Add(Me.Panel2)
        Me.SplitContainerThumbMain.Size = New System.Drawing.Size(671, 640)
        Me.SplitContainerThumbMain.SplitterDistance = 481
        Me.SplitContainerThumbMain.TabIndex = 1
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BackColor = System.Drawing.Color.White
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainer1.IsSplitterFixed = True
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.lblThumbHeader)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.panelProgress)
        Me.SplitContainer1.Panel2.Controls.Add(Me.FlowLayoutPanel1)
        Me.SplitContainer1.Size = New System.Drawing.Size(671, 481)
        Me.SplitContainer1.SplitterDistance = 25
        Me.SplitContainer1.TabIndex = 1
        '
        'lblThumbHeader
        '
        Me.lblThumbHeader.BackColor = System.Drawing.Color.Silver
        Me.lblThumbHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblThumbHeader.ForeColor = System.Drawing.Color.White
        Me.lblThumbHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblThumbHeader.Name = "lblThumbHeader"
        Me.lblThumbHeader.Size = New System.Drawing.Size(671, 25)
        Me.lblThumbHeader.TabIndex = 0
        Me.lblThumbHeader.Text = " "
        Me.lblThumbHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelProgress
        '
        Me.panelProgress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelProgress.Controls.Add(Me.lblProgress)
        Me.panelProgress.Controls.Add(Me.ProgressBar1)
        Me.panelProgress.Location = New System.Drawing.Point(62, 200)
        Me.panelProgress.Name = "panelProgress"
        Me.panelProgress.Size = New System.Drawing.Size(430, 80)
        Me.panelProgress.TabIndex = 3
        Me.panelProgress.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.lblProgress.Location = New System.Drawing.Point(-2, 8)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(430, 24)
        Me.lblProgress.TabIndex = 2
        Me.lblProgress.Text = "Vorschau wird aktualisiert"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(5, 40)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(420, 30)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgressBar1.TabIndex = 1
        '
        'FlowLayoutPanel1
        '
        Me.FlowLayoutPanel1.AutoScroll = True
        Me.FlowLayoutPanel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.FlowLayoutPanel1.BackColor = System.Drawing.Color.White
        Me.FlowLayoutPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.FlowLayoutPanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FlowLayoutPanel1.Location = New System.Drawing.Point(0, 0)
        Me.FlowLayoutPanel1.Name = "FlowLayoutPanel1"
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(671, 452)
        Me.FlowLayoutPanel1.TabIndex = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cboProduktgruppe)
        Me.GroupBox1.Controls.Add(Me.lblProduktgruppe)
        Me.GroupBox1.Controls.Add(Me.cboKategorie)
        Me.GroupBox1.Controls.Add(Me.lblKategorie)
        Me.GroupBox1.Controls.Add(Me.cboFormat)
        Me.GroupBox1.Controls.Add(Me.lblFormat)
        Me.GroupBox1.Controls.Add(Me.lblAnzahl)
        Me.GroupBox1.Controls.Add(Me.numAnzahl)
        Me.GroupBox1.Controls.Add(Me.chkFit)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(393, 143)
        Me.GroupBox1.TabIndex = 15
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Formatauswahl"
        '
        'cboProduktgruppe
        '
        Me.cboProduktgruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboProduktgruppe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboProduktgruppe.FormattingEnabled = True
        Me.cboProduktgruppe.Location = New System.Drawing.Point(109, 21)
        Me.cboProduktgruppe.Name = "cboProduktgruppe"
        Me.cboProduktgruppe.Size = New System.Drawing.Size(264, 24)
        Me.cboProduktgruppe.TabIndex = 14
        '
        'lblProduktgruppe
        '
        Me.lblProduktgruppe.AutoSize = True
        Me.lblProduktgruppe.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProduktgruppe.Location = New System.Drawing.Point(8, 24)
        Me.lblProduktgruppe.Name = "lblProduktgruppe"
        Me.lblProduktgruppe.Size = New System.Drawing.Size(100, 16)
        Me.lblProduktgruppe.TabIndex = 13
        Me.lblProduktgruppe.Text = "Produktgruppe:"
        '
        'cboKategorie
        '
        Me.cboKategorie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKategorie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboKategorie.FormattingEnabled = True
        Me.cboKategorie.Location = New System.Drawing.Point(109, 54)
        Me.cboKategorie.Name = "cboKategorie"
        Me.cboKategorie.Size = New System.Drawing.Size(264, 24)
        Me.cboKategorie.TabIndex = 12
        '
        'lblKategorie
        '
        Me.lblKategorie.AutoSize = True
        Me.lblKategorie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblKategorie.Location = New System.Drawing.Point(8, 54)
        Me.lblKategorie.Name = "lblKategorie"
        Me.lblKategorie.Size = New System.Drawing.Size(69, 16)
        Me.lblKategorie.TabIndex = 11
        Me.lblKategorie.Text = "Kategorie:"
        '
        'cboFormat
        '
        Me.cboFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboFormat.FormattingEnabled = True
        Me.cboFormat.Location = New System.Drawing.Point(109, 83)
        Me.cboFormat.Name = "cboFormat"
        Me.cboFormat.Size = New System.Drawing.Size(264, 24)
        Me.cboFormat.TabIndex = 6
        '
        'lblFormat
        '
        Me.lblFormat.AutoSize = True
        Me.lblFormat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFormat.Location = New System.Drawing.Point(8, 86)
        Me.lblFormat.Name = "lblFormat"
        Me.lblFormat.Size = New System.Drawing.Size(53, 16)
        Me.lblFormat.TabIndex = 5
        Me.lblFormat.Text = "Format:"
        '
        'lblAnzahl
        '
        Me.lblAnzahl.AutoSize = True
        Me.lblAnzahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnzahl.Location = New System.Drawing.Point(233, 117)
        Me.lblAnzahl.Name = "lblAnzahl"
        Me.lblAnzahl.Size = New System.Drawing.Size(48, 16)
        Me.lblAnzahl.TabIndex = 7
        Me.lblAnzahl.Text = "Anzahl"
        '
        'numAnzahl
        '
        Me.numAnzahl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.numAnzahl.Location = New System.Drawing.Point(297, 115)
        Me.numAnzahl.Name = "numAnzahl"
        Me.numAnzahl.Size = New System.Drawing.Size(76, 22)
        Me.numAnzahl.TabIndex = 8
        Me.numAnzahl.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'chkFit
        '
        Me.chkFit.AutoSize = True
        Me.chkFit.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFit.Location = New System.Drawing.Point(109, 116)
        Me.chkFit.Name = "chkFit"
        Me.chkFit.Size = New System.Drawing.Size(108, 20)
        Me.chkFit.TabIndex = 10
        Me.chkFit.Text = "Ganzes Motiv"
        Me.chkFit.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.cboOrdner)
        Me.Panel2.Controls.Add(Me.cmdDeselectAll)
        Me.Panel2.Controls.Add(Me.cmdGotoBestellung)
        Me.Panel2.Controls.Add(Me.cmdSelectAll)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel2.Location = New System.Drawing.Point(416, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(255, 155)
        Me.Panel2.TabIndex = 0
        '
        'cboOrdner
        '
        Me.cboOrdner.FormattingEnabled = True
        Me.cboOrdner.Location = New System.Drawing.Point(193, 53)
        Me.cboOrdner.Name = "cboOrdner"
        Me.cboOrdner.Size = New System.Drawing.Size(19, 21)
        Me.cboOrdner.TabIndex = 0
        Me.cboOrdner.Visible = False
        '
        'cmdDeselectAll
        '
        Me.cmdDeselectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDeselectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdDeselectAll.Location = New System.Drawing.Point(132, 17)
        Me.cmdDeselectAll.Name = "cmdDeselectAll"
        Me.cmdDeselectAll.Size = New System.Drawing.Size(120, 30)
        Me.cmdDeselectAll.TabIndex = 2
        Me.cmdDeselectAll.Text = "Alle Abwählen"
        Me.cmdDeselectAll.UseVisualStyleBackColor = True
        '
        'cmdGotoBestellung
        '
        Me.cmdGotoBestellung.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdGotoBestellung.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdGotoBestellung.Location = New System.Drawing.Point(6, 83)
        Me.cmdGotoBestellung.Name = "cmdGotoBestellung"
        Me.cmdGotoBestellung.Size = New System.Drawing.Size(246, 54)
        Me.cmdGotoBestellung.TabIndex = 1
        Me.cmdGotoBestellung.Text = "weiter zur Bestellübersicht"
        Me.cmdGotoBestellung.UseVisualStyleBackColor = True
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectAll.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectAll.Location = New System.Drawing.Point(6, 17)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.Size = New System.Drawing.Size(120, 30)
        Me.cmdSelectAll.TabIndex = 0
        Me.cmdSelectAll.Text = "Alle Auswählen"
        Me.cmdSelectAll.UseVisualStyleBackColor = True
        '
        'BackgroundWorkerCreateThumb1
        '
        Me.BackgroundWorkerCreateThumb1.WorkerSupportsCancellation = True
        '
        'timerCreateThumb
        '
        Me.timerCreateThumb.Interval = 10
        '
        'Menü
        '
        Me.Menü.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEntfernen, Me.VollbildToolStripMenuItem})
        Me.Menü.Name = "ContextMenuStrip1"
        Me.Menü.Size = New System.Drawing.Size(126, 48)
        '
        'mnuEntfernen
        '
        Me.mnuEntfernen.Name = "mnuEntfernen"
        Me.mnuEntfernen.Size = New System.Drawing.Size(125, 22)
        Me.mnuEntfernen.Text = "Entfernen"
        '
        'VollbildToolStripMenuItem
        '
        Me.VollbildToolStripMenuItem.Name = "VollbildToolStripMenuItem"
        Me.VollbildToolStripMenuItem.Size = New System.Drawing.Size(125, 22)
        Me.VollbildToolStripMenuItem.Text = "Vollbild"
        '
        'BackgroundWorkerCreateThumb2
        '
        Me.BackgroundWorkerCreateThumb2.WorkerSupportsCancellation = True
        '
        'frmSelectImages
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(914, 640)
        Me.Controls.Add(Me.SplitContainerAuswahl)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSelectImages"
        Me.Text = "Auswahl Bilder"
        Me.SplitContainerAuswahl.Panel1.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.ResumeLayout(False)
        Me.SplitContainerAuswahl.ResumeLayout(False)
        Me.SplitContainerThumbMain.Panel1.ResumeLayout(False)
        Me.SplitContainerThumbMain.Panel2.ResumeLayout(False)
        Me.SplitContainerThumbMain.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.panelProgress.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Menü.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents SplitContainerAuswahl As System.Windows.Forms.SplitContainer
    Friend WithEvents ExplorerTree As System.Windows.Forms.TreeView
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents cboOrdner As System.Windows.Forms.ComboBox
    Friend WithEvents BackgroundWorkerCreateThumb1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents timerCreateThumb As System.Windows.Forms.Timer
    Friend WithEvents SplitContainerThumbMain As System.Windows.Forms.SplitContainer
    Friend WithEvents cmdDeselectAll As System.Windows.Forms.Button
    Friend WithEvents cmdGotoBestellung As System.Windows.Forms.Button
    Friend WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents lblThumbHeader As System.Windows.Forms.Label
    Friend WithEvents numAnzahl As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents Menü As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents mnuEntfernen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BackgroundWorkerCreateThumb2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents chkFit As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboProduktgruppe As System.Windows.Forms.ComboBox
    Friend WithEvents lblProduktgruppe As System.Windows.Forms.Label
    Friend WithEvents cboKategorie As System.Windows.Forms.ComboBox
    Friend WithEvents lblKategorie As System.Windows.Forms.Label
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents panelProgress As System.Windows.Forms.Panel
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents VollbildToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
