<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBestelluebersicht
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBestelluebersicht))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.cmdSelectImages = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnHelp = New System.Windows.Forms.Button()
        Me.BackgroundWorkerCreateThumb = New System.ComponentModel.BackgroundWorker()
        Me.SplitContainerAuswahl = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerGridBestellung = New System.Windows.Forms.SplitContainer()
        Me.panelProgress = New System.Windows.Forms.Panel()
        Me.lblProgress = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.gridBestellung = New System.Windows.Forms.DataGridView()
        Me.gridAuswählen = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gridThumb = New System.Windows.Forms.DataGridViewImageColumn()
        Me.gridDateiname = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gridFormat = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gridAnzahl = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gridPreis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gridAuflösung = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pwImagesPOrderIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cboProduktgruppe = New System.Windows.Forms.ComboBox()
        Me.lblProduktgruppe = New System.Windows.Forms.Label()
        Me.cboKategorie = New System.Windows.Forms.ComboBox()
        Me.lblKategorie = New System.Windows.Forms.Label()
        Me.cboFormat = New System.Windows.Forms.ComboBox()
        Me.lblFormat = New System.Windows.Forms.Label()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.numAnzahl = New System.Windows.Forms.NumericUpDown()
        Me.chkFit = New System.Windows.Forms.CheckBox()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.PanelRechts = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.txtBasePrice = New System.Windows.Forms.TextBox()
        Me.lblBasePrice = New System.Windows.Forms.Label()
        Me.lblTotalPrice = New System.Windows.Forms.Label()
        Me.btnAbbrechen = New System.Windows.Forms.Button()
        Me.txtTotalPrice = New System.Windows.Forms.TextBox()
        Me.btnFinish = New System.Windows.Forms.Button()
        Me.PanelInfo = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.gridBasket = New System.Windows.Forms.DataGridView()
        Me.gridFormatBasket = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gridAnzahlBasket = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gridPreisBasket = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.timerCreateThumb = New System.Windows.Forms.Timer(Me.components)
        Me.SplitContainerAuswahl.Panel1.SuspendLayout()
        Me.SplitContainerAuswahl.Panel2.SuspendLayout()
        Me.SplitContainerAuswahl.SuspendLayout()
        Me.SplitContainerGridBestellung.Panel1.SuspendLayout()
        Me.SplitContainerGridBestellung.Panel2.SuspendLayout()
        Me.SplitContainerGridBestellung.SuspendLayout()
        Me.panelProgress.SuspendLayout()
        CType(Me.gridBestellung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelRechts.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        CType(Me.gridBasket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdSelectImages
        '
        Me.cmdSelectImages.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectImages.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSelectImages.Location = New System.Drawing.Point(12, 109)
        Me.cmdSelectImages.Name = "cmdSelectImages"
        Me.cmdSelectImages.Size = New System.Drawing.Size(130, 42)
        Me.cmdSelectImages.TabIndex = 0
        Me.cmdSelectImages.Text = "Weitere Bilder hinzufügen"
        Me.cmdSelectImages.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.BackgroundImage = CType(resources.GetObject("btnHelp.BackgroundImage"), System.Drawing.Image)
        Me.btnHelp.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.btnHelp.FlatAppearance.BorderColor = System.Drawing.SystemColors.Control
        Me.btnHelp.FlatAppearance.BorderSize = 0
        Me.btnHelp.FlatAppearance.MouseDownBackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.FlatAppearance.MouseOverBackColor = System.Drawing.SystemColors.Control
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnHelp.Location = New System.Drawing.Point(60, 16)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(50, 50)
        Me.btnHelp.TabIndex = 123
        Me.ToolTip1.SetToolTip(Me.btnHelp, "Übersicht über Preise, AGB's und Öffnungszeiten")
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'BackgroundWorkerCreateThumb
        '
        Me.BackgroundWorkerCreateThumb.WorkerSupportsCancellation = True
        '
        'SplitContainerAuswahl
        '
        Me.SplitContainerAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAuswahl.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAuswahl.Name = "SplitContainerAuswahl"
        '
        'SplitContainerAuswahl.Panel1
        '
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.SplitContainerGridBestellung)
        '
        'SplitContainerAuswahl.Panel2
        '
        Me.SplitContainerAuswahl.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.PanelRechts)
        Me.SplitContainerAuswahl.Panel2MinSize = 50
        Me.SplitContainerAuswahl.Size = New System.Drawing.Size(846, 624)
        Me.SplitContainerAuswahl.SplitterDistance = 620
        Me.SplitContainerAuswahl.TabIndex = 128
        '
        'SplitContainerGridBestellung
        '
        Me.SplitContainerGridBestellung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerGridBestellung.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerGridBestellung.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerGridBestellung.Name = "SplitContainerGridBestellung"
        Me.SplitContainerGridBestellung.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerGridBestellung.Panel1
        '
        Me.SplitContainerGridBestellung.Panel1.Controls.Add(Me.panelProgress)
        Me.SplitContainerGridBestellung.Panel1.Controls.Add(Me.gridBestellung)
        '
        'SplitContainerGridBestellung.Panel2
        '
        Me.SplitContainerGridBestellung.Panel2.Controls.Add(Me.Panel1)
        Me.SplitContainerGridBestellung.Size = New System.Drawing.Size(620, 624)
        Me.SplitContainerGridBestellung.SplitterDistance = 457
        Me.SplitContainerGridBestellung.TabIndex = 1
        '
        'panelProgress
        '
        Me.panelProgress.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.panelProgress.Controls.Add(Me.lblProgress)
        Me.panelProgress.Controls.Add(Me.ProgressBar1)
        Me.panelProgress.Location = New System.Drawing.Point(94, 214)
        Me.panelProgress.Name = "panelProgress"
        Me.panelProgress.Size = New System.Drawing.Size(536, 137)
        Me.panelProgress.TabIndex = 2
        Me.panelProgress.Visible = False
        '
        'lblProgress
        '
        Me.lblProgress.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgress.Location = New System.Drawing.Point(18, 15)
        Me.lblProgress.Name = "lblProgress"
        Me.lblProgress.Size = New System.Drawing.Size(505, 45)
        Me.lblProgress.TabIndex = 2
        Me.lblProgress.Text = "Die Bilder werden übernommen"
        Me.lblProgress.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(18, 79)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(505, 50)
        Me.ProgressBar1.TabIndex = 1
        '
        'gridBestellung
        '
        Me.gridBestellung.AllowUserToAddRows = False
        Me.gridBestellung.AllowUserToDeleteRows = False
        Me.gridBestellung.AllowUserToResizeRows = False
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBestellung.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.gridBestellung.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBestellung.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gridAuswählen, Me.gridThumb, Me.gridDateiname, Me.gridFormat, Me.gridAnzahl, Me.gridPreis, Me.gridAuflösung, Me.pwImagesPOrderIndex})
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.gridBestellung.DefaultCellStyle = DataGridViewCellStyle21
        Me.gridBestellung.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridBestellung.GridColor = System.Drawing.Color.Silver
        Me.gridBestellung.Location = New System.Drawing.Point(0, 0)
        Me.gridBestellung.MultiSelect = False
        Me.gridBestellung.Name = "gridBestellung"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBestellung.RowHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.gridBestellung.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.SystemColors.Highlight
        Me.gridBestellung.RowTemplate.Height = 98
        Me.gridBestellung.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridBestellung.Size = New System.Drawing.Size(620, 457)
        Me.gridBestellung.TabIndex = 0
        '
        'gridAuswählen
        '
        Me.gridAuswählen.HeaderText = "Auswählen"
        Me.gridAuswählen.Name = "gridAuswählen"
        Me.gridAuswählen.ToolTipText = "Formatauswahl nur bei den markierten Bildern."
        Me.gridAuswählen.Width = 70
        '
        'gridThumb
        '
        Me.gridThumb.HeaderText = " "
        Me.gridThumb.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.gridThumb.Name = "gridThumb"
        '
        'gridDateiname
        '
        Me.gridDateiname.HeaderText = "Dateiname"
        Me.gridDateiname.Name = "gridDateiname"
        Me.gridDateiname.Width = 120
        '
        'gridFormat
        '
        Me.gridFormat.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridFormat.DefaultCellStyle = DataGridViewCellStyle19
        Me.gridFormat.FillWeight = 80.0!
        Me.gridFormat.HeaderText = "Format"
        Me.gridFormat.Name = "gridFormat"
        Me.gridFormat.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridFormat.Width = 120
        '
        'gridAnzahl
        '
        Me.gridAnzahl.HeaderText = "Anzahl"
        Me.gridAnzahl.Name = "gridAnzahl"
        Me.gridAnzahl.Width = 80
        '
        'gridPreis
        '
        Me.gridPreis.HeaderText = "Preis"
        Me.gridPreis.Name = "gridPreis"
        Me.gridPreis.Width = 80
        '
        'gridAuflösung
        '
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAuflösung.DefaultCellStyle = DataGridViewCellStyle20
        Me.gridAuflösung.HeaderText = "Auflösung"
        Me.gridAuflösung.Name = "gridAuflösung"
        Me.gridAuflösung.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridAuflösung.Width = 80
        '
        'pwImagesPOrderIndex
        '
        Me.pwImagesPOrderIndex.HeaderText = "pwImagesPOrderIndex"
        Me.pwImagesPOrderIndex.Name = "pwImagesPOrderIndex"
        Me.pwImagesPOrderIndex.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.pwImagesPOrderIndex.Visible = False
        Me.pwImagesPOrderIndex.Width = 5
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Controls.Add(Me.btnDel)
        Me.Panel1.Controls.Add(Me.btnSelect)
        Me.Panel1.Controls.Add(Me.cmdSelectImages)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(617, 163)
        Me.Panel1.TabIndex = 2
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
        Me.GroupBox1.Location = New System.Drawing.Point(221, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(393, 143)
        Me.GroupBox1.TabIndex = 16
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
        'btnDel
        '
        Me.btnDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnDel.Location = New System.Drawing.Point(12, 56)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(130, 42)
        Me.btnDel.TabIndex = 11
        Me.btnDel.Text = "markierte Bilder entfernen"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnSelect
        '
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnSelect.Location = New System.Drawing.Point(12, 5)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(130, 42)
        Me.btnSelect.TabIndex = 10
        Me.btnSelect.Text = "Alle aus/abwählen"
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'PanelRechts
        '
        Me.PanelRechts.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelRechts.BackColor = System.Drawing.Color.White
        Me.PanelRechts.Controls.Add(Me.Panel2)
        Me.PanelRechts.Controls.Add(Me.PanelInfo)
        Me.PanelRechts.Controls.Add(Me.gridBasket)
        Me.PanelRechts.Location = New System.Drawing.Point(30, 12)
        Me.PanelRechts.Name = "PanelRechts"
        Me.PanelRechts.Size = New System.Drawing.Size(170, 609)
        Me.PanelRechts.TabIndex = 125
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtBasePrice)
        Me.Panel2.Controls.Add(Me.lblBasePrice)
        Me.Panel2.Controls.Add(Me.lblTotalPrice)
        Me.Panel2.Controls.Add(Me.btnAbbrechen)
        Me.Panel2.Controls.Add(Me.txtTotalPrice)
        Me.Panel2.Controls.Add(Me.btnFinish)
        Me.Panel2.Location = New System.Drawing.Point(10, 319)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(130, 281)
        Me.Panel2.TabIndex = 134
        '
        'txtBasePrice
        '
        Me.txtBasePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBasePrice.BackColor = System.Drawing.SystemColors.Control
        Me.txtBasePrice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtBasePrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtBasePrice.ForeColor = System.Drawing.Color.Black
        Me.txtBasePrice.Location = New System.Drawing.Point(0, 64)
        Me.txtBasePrice.Name = "txtBasePrice"
        Me.txtBasePrice.ReadOnly = True
        Me.txtBasePrice.Size = New System.Drawing.Size(130, 19)
        Me.txtBasePrice.TabIndex = 126
        Me.txtBasePrice.Text = "0,00 €"
        Me.txtBasePrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtBasePrice.Visible = False
        '
        'lblBasePrice
        '
        Me.lblBasePrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblBasePrice.BackColor = System.Drawing.SystemColors.Control
        Me.lblBasePrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBasePrice.Location = New System.Drawing.Point(0, 32)
        Me.lblBasePrice.Name = "lblBasePrice"
        Me.lblBasePrice.Size = New System.Drawing.Size(130, 23)
        Me.lblBasePrice.TabIndex = 127
        Me.lblBasePrice.Text = "Grundpreis:"
        Me.lblBasePrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBasePrice.Visible = False
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPrice.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblTotalPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPrice.Location = New System.Drawing.Point(0, 88)
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.Size = New System.Drawing.Size(130, 23)
        Me.lblTotalPrice.TabIndex = 122
        Me.lblTotalPrice.Text = "Gesamtpreis:"
        Me.lblTotalPrice.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnAbbrechen
        '
        Me.btnAbbrechen.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAbbrechen.Enabled = False
        Me.btnAbbrechen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAbbrechen.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnAbbrechen.Location = New System.Drawing.Point(0, 239)
        Me.btnAbbrechen.Name = "btnAbbrechen"
        Me.btnAbbrechen.Size = New System.Drawing.Size(130, 42)
        Me.btnAbbrechen.TabIndex = 131
        Me.btnAbbrechen.Text = "Bestellung abbrechen"
        Me.btnAbbrechen.UseVisualStyleBackColor = True
        '
        'txtTotalPrice
        '
        Me.txtTotalPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTotalPrice.BackColor = System.Drawing.SystemColors.ControlDark
        Me.txtTotalPrice.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtTotalPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTotalPrice.ForeColor = System.Drawing.Color.RoyalBlue
        Me.txtTotalPrice.Location = New System.Drawing.Point(0, 113)
        Me.txtTotalPrice.Name = "txtTotalPrice"
        Me.txtTotalPrice.ReadOnly = True
        Me.txtTotalPrice.Size = New System.Drawing.Size(130, 31)
        Me.txtTotalPrice.TabIndex = 121
        Me.txtTotalPrice.Text = "0,00 €"
        Me.txtTotalPrice.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btnFinish
        '
        Me.btnFinish.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFinish.Enabled = False
        Me.btnFinish.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFinish.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnFinish.Location = New System.Drawing.Point(0, 159)
        Me.btnFinish.Name = "btnFinish"
        Me.btnFinish.Size = New System.Drawing.Size(130, 42)
        Me.btnFinish.TabIndex = 1
        Me.btnFinish.Text = "Bestellung abschließen"
        Me.btnFinish.UseVisualStyleBackColor = True
        '
        'PanelInfo
        '
        Me.PanelInfo.Controls.Add(Me.Label1)
        Me.PanelInfo.Controls.Add(Me.btnHelp)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInfo.Location = New System.Drawing.Point(0, 0)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(170, 92)
        Me.PanelInfo.TabIndex = 133
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 69)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(154, 23)
        Me.Label1.TabIndex = 134
        Me.Label1.Text = "Bestellübersicht:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label1.Visible = False
        '
        'gridBasket
        '
        Me.gridBasket.AllowUserToAddRows = False
        Me.gridBasket.AllowUserToDeleteRows = False
        Me.gridBasket.BackgroundColor = System.Drawing.Color.White
        Me.gridBasket.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBasket.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gridFormatBasket, Me.gridAnzahlBasket, Me.gridPreisBasket})
        Me.gridBasket.Location = New System.Drawing.Point(3, 95)
        Me.gridBasket.Name = "gridBasket"
        Me.gridBasket.ReadOnly = True
        Me.gridBasket.RowHeadersWidth = 21
        Me.gridBasket.RowTemplate.ReadOnly = True
        Me.gridBasket.Size = New System.Drawing.Size(167, 218)
        Me.gridBasket.TabIndex = 132
        '
        'gridFormatBasket
        '
        Me.gridFormatBasket.HeaderText = "Format"
        Me.gridFormatBasket.Name = "gridFormatBasket"
        Me.gridFormatBasket.ReadOnly = True
        Me.gridFormatBasket.Width = 80
        '
        'gridAnzahlBasket
        '
        Me.gridAnzahlBasket.HeaderText = "Anzahl"
        Me.gridAnzahlBasket.Name = "gridAnzahlBasket"
        Me.gridAnzahlBasket.ReadOnly = True
        Me.gridAnzahlBasket.Width = 60
        '
        'gridPreisBasket
        '
        Me.gridPreisBasket.HeaderText = "Preis"
        Me.gridPreisBasket.Name = "gridPreisBasket"
        Me.gridPreisBasket.ReadOnly = True
        Me.gridPreisBasket.Width = 60
        '
        'timerCreateThumb
        '
        Me.timerCreateThumb.Interval = 50
        '
        'frmBestelluebersicht
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(846, 624)
        Me.Controls.Add(Me.SplitContainerAuswahl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmBestelluebersicht"
        Me.Text = "Form1"
        Me.SplitContainerAuswahl.Panel1.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.ResumeLayout(False)
        Me.SplitContainerAuswahl.ResumeLayout(False)
        Me.SplitContainerGridBestellung.Panel1.ResumeLayout(False)
        Me.SplitContainerGridBestellung.Panel2.ResumeLayout(False)
        Me.SplitContainerGridBestellung.ResumeLayout(False)
        Me.panelProgress.ResumeLayout(False)
        CType(Me.gridBestellung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelRechts.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.PanelInfo.ResumeLayout(False)
        CType(Me.gridBasket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdSelectImages As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BackgroundWorkerCreateThumb As System.ComponentModel.BackgroundWorker
    Friend WithEvents SplitContainerAuswahl As System.Windows.Forms.SplitContainer
    Friend WithEvents timerCreateThumb As System.Windows.Forms.Timer
    Friend WithEvents gridBestellung As System.Windows.Forms.DataGridView
    Friend WithEvents SplitContainerGridBestellung As System.Windows.Forms.SplitContainer
    Friend WithEvents PanelRechts As System.Windows.Forms.Panel
    Friend WithEvents txtBasePrice As System.Windows.Forms.TextBox
    Friend WithEvents lblBasePrice As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtTotalPrice As System.Windows.Forms.TextBox
    Friend WithEvents btnFinish As System.Windows.Forms.Button
    Friend WithEvents lblTotalPrice As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents panelProgress As System.Windows.Forms.Panel
    Friend WithEvents lblProgress As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents btnAbbrechen As System.Windows.Forms.Button
    Friend WithEvents gridBasket As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cboProduktgruppe As System.Windows.Forms.ComboBox
    Friend WithEvents lblProduktgruppe As System.Windows.Forms.Label
    Friend WithEvents cboKategorie As System.Windows.Forms.ComboBox
    Friend WithEvents lblKategorie As System.Windows.Forms.Label
    Friend WithEvents cboFormat As System.Windows.Forms.ComboBox
    Friend WithEvents lblFormat As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents numAnzahl As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkFit As System.Windows.Forms.CheckBox
    Friend WithEvents gridFormatBasket As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridAnzahlBasket As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridPreisBasket As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridAuswählen As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gridThumb As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents gridDateiname As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridFormat As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridAnzahl As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridPreis As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gridAuflösung As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents pwImagesPOrderIndex As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
