<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrderConfirm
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOrderConfirm))
        Me.panelHeader = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.panelHeaderLogo = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer
        Me.SplitContainerAuswahl = New System.Windows.Forms.SplitContainer
        Me.chkPostversand = New System.Windows.Forms.CheckBox
        Me.CheckColorEnhance = New System.Windows.Forms.CheckBox
        Me.PanelRechts = New System.Windows.Forms.Panel
        Me.panelRabatt = New System.Windows.Forms.Panel
        Me.lblRabatt = New System.Windows.Forms.Label
        Me.lblZwischensumme = New System.Windows.Forms.Label
        Me.lblZwischensummeText = New System.Windows.Forms.Label
        Me.lblRabattText = New System.Windows.Forms.Label
        Me.panelGesamtsumme = New System.Windows.Forms.Panel
        Me.lblVersandkosten = New System.Windows.Forms.Label
        Me.lblVersandkostenText = New System.Windows.Forms.Label
        Me.lblGrundpreis = New System.Windows.Forms.Label
        Me.lblGrundpreisText = New System.Windows.Forms.Label
        Me.lblGesamtPreis = New System.Windows.Forms.Label
        Me.lblVat = New System.Windows.Forms.Label
        Me.lblVatText = New System.Windows.Forms.Label
        Me.lblTotalPrice = New System.Windows.Forms.Label
        Me.PanelInfo = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.gridBasket = New System.Windows.Forms.DataGridView
        Me.FormatBasket = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.AnzahlBasket = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PreisBasket = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkIndex = New System.Windows.Forms.CheckBox
        Me.cboSurface = New System.Windows.Forms.ComboBox
        Me.lblSurface = New System.Windows.Forms.Label
        Me.chkBorder = New System.Windows.Forms.CheckBox
        Me.chkDVD = New System.Windows.Forms.CheckBox
        Me.panelButtons = New System.Windows.Forms.Panel
        Me.btnOkay = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lstShopadress = New System.Windows.Forms.ListBox
        Me.lblAbholtext = New System.Windows.Forms.Label
        Me.timerCreateThumb = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BackgroundWorkerCreateThumb = New System.ComponentModel.BackgroundWorker
        Me.panelHeader.SuspendLayout()
        Me.panelHeaderLogo.SuspendLayout()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.SplitContainerAuswahl.Panel1.SuspendLayout()
        Me.SplitContainerAuswahl.Panel2.SuspendLayout()
        Me.SplitContainerAuswahl.SuspendLayout()
        Me.PanelRechts.SuspendLayout()
        Me.panelRabatt.SuspendLayout()
        Me.panelGesamtsumme.SuspendLayout()
        Me.PanelInfo.SuspendLayout()
        CType(Me.gridBasket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panelButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelHeader
        '
        Me.panelHeader.BackColor = System.Drawing.Color.Transparent
        Me.panelHeader.Controls.Add(Me.lblHeader)
        Me.panelHeader.Controls.Add(Me.panelHeaderLogo)
        Me.panelHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelHeader.Location = New System.Drawing.Point(0, 0)
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Size = New System.Drawing.Size(919, 82)
        Me.panelHeader.TabIndex = 55
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(724, 82)
        Me.lblHeader.TabIndex = 26
        Me.lblHeader.Text = "Bestellsoftware"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelHeaderLogo
        '
        Me.panelHeaderLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelHeaderLogo.Controls.Add(Me.LinkLabel1)
        Me.panelHeaderLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelHeaderLogo.Location = New System.Drawing.Point(724, 0)
        Me.panelHeaderLogo.Name = "panelHeaderLogo"
        Me.panelHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.panelHeaderLogo.TabIndex = 32
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkLabel1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.LinkLabel1.Location = New System.Drawing.Point(0, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(195, 82)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        Me.SplitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Panel1.Controls.Add(Me.panelHeader)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.SplitContainerAuswahl)
        Me.SplitContainerMain.Size = New System.Drawing.Size(919, 638)
        Me.SplitContainerMain.SplitterDistance = 82
        Me.SplitContainerMain.TabIndex = 133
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
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.chkPostversand)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.CheckColorEnhance)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.PanelRechts)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.chkIndex)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.cboSurface)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.lblSurface)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.chkBorder)
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.chkDVD)
        '
        'SplitContainerAuswahl.Panel2
        '
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.panelButtons)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.lstShopadress)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.lblAbholtext)
        Me.SplitContainerAuswahl.Size = New System.Drawing.Size(919, 552)
        Me.SplitContainerAuswahl.SplitterDistance = 595
        Me.SplitContainerAuswahl.TabIndex = 128
        '
        'chkPostversand
        '
        Me.chkPostversand.BackColor = System.Drawing.Color.White
        Me.chkPostversand.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPostversand.Location = New System.Drawing.Point(400, 341)
        Me.chkPostversand.Name = "chkPostversand"
        Me.chkPostversand.Size = New System.Drawing.Size(143, 43)
        Me.chkPostversand.TabIndex = 133
        Me.chkPostversand.Text = "Postversand"
        Me.chkPostversand.UseVisualStyleBackColor = False
        '
        'CheckColorEnhance
        '
        Me.CheckColorEnhance.BackColor = System.Drawing.Color.White
        Me.CheckColorEnhance.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckColorEnhance.Location = New System.Drawing.Point(400, 254)
        Me.CheckColorEnhance.Name = "CheckColorEnhance"
        Me.CheckColorEnhance.Size = New System.Drawing.Size(196, 64)
        Me.CheckColorEnhance.TabIndex = 131
        Me.CheckColorEnhance.Text = "automatische Bildoptimierung"
        Me.CheckColorEnhance.UseVisualStyleBackColor = False
        '
        'PanelRechts
        '
        Me.PanelRechts.BackColor = System.Drawing.Color.White
        Me.PanelRechts.Controls.Add(Me.panelRabatt)
        Me.PanelRechts.Controls.Add(Me.panelGesamtsumme)
        Me.PanelRechts.Controls.Add(Me.PanelInfo)
        Me.PanelRechts.Controls.Add(Me.gridBasket)
        Me.PanelRechts.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelRechts.Location = New System.Drawing.Point(0, 0)
        Me.PanelRechts.Name = "PanelRechts"
        Me.PanelRechts.Size = New System.Drawing.Size(378, 552)
        Me.PanelRechts.TabIndex = 126
        '
        'panelRabatt
        '
        Me.panelRabatt.Controls.Add(Me.lblRabatt)
        Me.panelRabatt.Controls.Add(Me.lblZwischensumme)
        Me.panelRabatt.Controls.Add(Me.lblZwischensummeText)
        Me.panelRabatt.Controls.Add(Me.lblRabattText)
        Me.panelRabatt.Location = New System.Drawing.Point(129, 364)
        Me.panelRabatt.Name = "panelRabatt"
        Me.panelRabatt.Size = New System.Drawing.Size(239, 64)
        Me.panelRabatt.TabIndex = 135
        Me.panelRabatt.Visible = False
        '
        'lblRabatt
        '
        Me.lblRabatt.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRabatt.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRabatt.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRabatt.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblRabatt.Location = New System.Drawing.Point(153, 30)
        Me.lblRabatt.Name = "lblRabatt"
        Me.lblRabatt.Size = New System.Drawing.Size(83, 31)
        Me.lblRabatt.TabIndex = 126
        Me.lblRabatt.Text = "0,00 €"
        Me.lblRabatt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZwischensumme
        '
        Me.lblZwischensumme.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblZwischensumme.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblZwischensumme.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZwischensumme.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblZwischensumme.Location = New System.Drawing.Point(153, 0)
        Me.lblZwischensumme.Name = "lblZwischensumme"
        Me.lblZwischensumme.Size = New System.Drawing.Size(83, 31)
        Me.lblZwischensumme.TabIndex = 125
        Me.lblZwischensumme.Text = "0,00 €"
        Me.lblZwischensumme.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblZwischensummeText
        '
        Me.lblZwischensummeText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblZwischensummeText.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblZwischensummeText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZwischensummeText.Location = New System.Drawing.Point(0, 0)
        Me.lblZwischensummeText.Name = "lblZwischensummeText"
        Me.lblZwischensummeText.Size = New System.Drawing.Size(157, 31)
        Me.lblZwischensummeText.TabIndex = 124
        Me.lblZwischensummeText.Text = "Zwischensumme:"
        Me.lblZwischensummeText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRabattText
        '
        Me.lblRabattText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRabattText.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblRabattText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRabattText.Location = New System.Drawing.Point(0, 30)
        Me.lblRabattText.Name = "lblRabattText"
        Me.lblRabattText.Size = New System.Drawing.Size(157, 31)
        Me.lblRabattText.TabIndex = 122
        Me.lblRabattText.Text = "Rabatt:"
        Me.lblRabattText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelGesamtsumme
        '
        Me.panelGesamtsumme.Controls.Add(Me.lblVersandkosten)
        Me.panelGesamtsumme.Controls.Add(Me.lblVersandkostenText)
        Me.panelGesamtsumme.Controls.Add(Me.lblGrundpreis)
        Me.panelGesamtsumme.Controls.Add(Me.lblGrundpreisText)
        Me.panelGesamtsumme.Controls.Add(Me.lblGesamtPreis)
        Me.panelGesamtsumme.Controls.Add(Me.lblVat)
        Me.panelGesamtsumme.Controls.Add(Me.lblVatText)
        Me.panelGesamtsumme.Controls.Add(Me.lblTotalPrice)
        Me.panelGesamtsumme.Location = New System.Drawing.Point(129, 428)
        Me.panelGesamtsumme.Name = "panelGesamtsumme"
        Me.panelGesamtsumme.Size = New System.Drawing.Size(239, 124)
        Me.panelGesamtsumme.TabIndex = 134
        '
        'lblVersandkosten
        '
        Me.lblVersandkosten.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersandkosten.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblVersandkosten.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersandkosten.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblVersandkosten.Location = New System.Drawing.Point(157, 30)
        Me.lblVersandkosten.Name = "lblVersandkosten"
        Me.lblVersandkosten.Size = New System.Drawing.Size(79, 30)
        Me.lblVersandkosten.TabIndex = 130
        Me.lblVersandkosten.Text = "0,00 €"
        Me.lblVersandkosten.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVersandkostenText
        '
        Me.lblVersandkostenText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVersandkostenText.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblVersandkostenText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVersandkostenText.Location = New System.Drawing.Point(0, 30)
        Me.lblVersandkostenText.Name = "lblVersandkostenText"
        Me.lblVersandkostenText.Size = New System.Drawing.Size(167, 30)
        Me.lblVersandkostenText.TabIndex = 129
        Me.lblVersandkostenText.Text = "Versandkosten:"
        Me.lblVersandkostenText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGrundpreis
        '
        Me.lblGrundpreis.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrundpreis.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblGrundpreis.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrundpreis.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblGrundpreis.Location = New System.Drawing.Point(125, 0)
        Me.lblGrundpreis.Name = "lblGrundpreis"
        Me.lblGrundpreis.Size = New System.Drawing.Size(111, 30)
        Me.lblGrundpreis.TabIndex = 128
        Me.lblGrundpreis.Text = "0,00 €"
        Me.lblGrundpreis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblGrundpreisText
        '
        Me.lblGrundpreisText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGrundpreisText.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblGrundpreisText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGrundpreisText.Location = New System.Drawing.Point(0, 0)
        Me.lblGrundpreisText.Name = "lblGrundpreisText"
        Me.lblGrundpreisText.Size = New System.Drawing.Size(130, 30)
        Me.lblGrundpreisText.TabIndex = 127
        Me.lblGrundpreisText.Text = "Grundpreis:"
        Me.lblGrundpreisText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGesamtPreis
        '
        Me.lblGesamtPreis.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblGesamtPreis.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblGesamtPreis.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblGesamtPreis.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblGesamtPreis.Location = New System.Drawing.Point(125, 60)
        Me.lblGesamtPreis.Name = "lblGesamtPreis"
        Me.lblGesamtPreis.Size = New System.Drawing.Size(111, 30)
        Me.lblGesamtPreis.TabIndex = 126
        Me.lblGesamtPreis.Text = "0,00 €"
        Me.lblGesamtPreis.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVat
        '
        Me.lblVat.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVat.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblVat.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVat.ForeColor = System.Drawing.Color.RoyalBlue
        Me.lblVat.Location = New System.Drawing.Point(125, 90)
        Me.lblVat.Name = "lblVat"
        Me.lblVat.Size = New System.Drawing.Size(111, 30)
        Me.lblVat.TabIndex = 125
        Me.lblVat.Text = "0,00 €"
        Me.lblVat.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblVatText
        '
        Me.lblVatText.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblVatText.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblVatText.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVatText.Location = New System.Drawing.Point(0, 90)
        Me.lblVatText.Name = "lblVatText"
        Me.lblVatText.Size = New System.Drawing.Size(130, 30)
        Me.lblVatText.TabIndex = 124
        Me.lblVatText.Text = "incl. MwSt:"
        Me.lblVatText.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblTotalPrice.BackColor = System.Drawing.SystemColors.ControlDark
        Me.lblTotalPrice.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTotalPrice.Location = New System.Drawing.Point(0, 60)
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.Size = New System.Drawing.Size(130, 30)
        Me.lblTotalPrice.TabIndex = 122
        Me.lblTotalPrice.Text = "Gesamtpreis:"
        Me.lblTotalPrice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelInfo
        '
        Me.PanelInfo.Controls.Add(Me.Label1)
        Me.PanelInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelInfo.Location = New System.Drawing.Point(0, 0)
        Me.PanelInfo.Name = "PanelInfo"
        Me.PanelInfo.Size = New System.Drawing.Size(378, 45)
        Me.PanelInfo.TabIndex = 133
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(6, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(362, 23)
        Me.Label1.TabIndex = 134
        Me.Label1.Text = "Bestellübersicht:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'gridBasket
        '
        Me.gridBasket.AllowUserToAddRows = False
        Me.gridBasket.AllowUserToDeleteRows = False
        Me.gridBasket.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBasket.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridBasket.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridBasket.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FormatBasket, Me.AnzahlBasket, Me.PreisBasket})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBasket.DefaultCellStyle = DataGridViewCellStyle2
        Me.gridBasket.Location = New System.Drawing.Point(0, 51)
        Me.gridBasket.Name = "gridBasket"
        Me.gridBasket.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridBasket.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.gridBasket.RowHeadersWidth = 21
        Me.gridBasket.RowTemplate.Height = 40
        Me.gridBasket.RowTemplate.ReadOnly = True
        Me.gridBasket.Size = New System.Drawing.Size(368, 307)
        Me.gridBasket.TabIndex = 132
        '
        'FormatBasket
        '
        Me.FormatBasket.HeaderText = "Format"
        Me.FormatBasket.Name = "FormatBasket"
        Me.FormatBasket.ReadOnly = True
        Me.FormatBasket.Width = 200
        '
        'AnzahlBasket
        '
        Me.AnzahlBasket.HeaderText = "Anzahl"
        Me.AnzahlBasket.Name = "AnzahlBasket"
        Me.AnzahlBasket.ReadOnly = True
        Me.AnzahlBasket.Width = 60
        '
        'PreisBasket
        '
        Me.PreisBasket.HeaderText = "Preis"
        Me.PreisBasket.Name = "PreisBasket"
        Me.PreisBasket.ReadOnly = True
        Me.PreisBasket.Width = 60
        '
        'chkIndex
        '
        Me.chkIndex.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkIndex.Location = New System.Drawing.Point(400, 48)
        Me.chkIndex.Name = "chkIndex"
        Me.chkIndex.Size = New System.Drawing.Size(100, 24)
        Me.chkIndex.TabIndex = 124
        Me.chkIndex.Text = "Indexbild"
        Me.chkIndex.UseVisualStyleBackColor = True
        Me.chkIndex.Visible = False
        '
        'cboSurface
        '
        Me.cboSurface.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSurface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cboSurface.FormattingEnabled = True
        Me.cboSurface.ItemHeight = 13
        Me.cboSurface.Items.AddRange(New Object() {"Glänzend", "Matt"})
        Me.cboSurface.Location = New System.Drawing.Point(400, 165)
        Me.cboSurface.MaxDropDownItems = 20
        Me.cboSurface.Name = "cboSurface"
        Me.cboSurface.Size = New System.Drawing.Size(126, 21)
        Me.cboSurface.TabIndex = 128
        Me.cboSurface.Visible = False
        '
        'lblSurface
        '
        Me.lblSurface.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSurface.Location = New System.Drawing.Point(400, 143)
        Me.lblSurface.Name = "lblSurface"
        Me.lblSurface.Size = New System.Drawing.Size(123, 20)
        Me.lblSurface.TabIndex = 129
        Me.lblSurface.Text = "Oberfläche:"
        Me.lblSurface.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSurface.Visible = False
        '
        'chkBorder
        '
        Me.chkBorder.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkBorder.Location = New System.Drawing.Point(400, 105)
        Me.chkBorder.Name = "chkBorder"
        Me.chkBorder.Size = New System.Drawing.Size(100, 24)
        Me.chkBorder.TabIndex = 130
        Me.chkBorder.Text = "Rand"
        Me.chkBorder.UseVisualStyleBackColor = True
        Me.chkBorder.Visible = False
        '
        'chkDVD
        '
        Me.chkDVD.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDVD.Location = New System.Drawing.Point(400, 79)
        Me.chkDVD.Name = "chkDVD"
        Me.chkDVD.Size = New System.Drawing.Size(100, 24)
        Me.chkDVD.TabIndex = 125
        Me.chkDVD.Text = "CD/DVD"
        Me.chkDVD.UseVisualStyleBackColor = True
        Me.chkDVD.Visible = False
        '
        'panelButtons
        '
        Me.panelButtons.Controls.Add(Me.btnOkay)
        Me.panelButtons.Controls.Add(Me.btnCancel)
        Me.panelButtons.Location = New System.Drawing.Point(103, 359)
        Me.panelButtons.Name = "panelButtons"
        Me.panelButtons.Size = New System.Drawing.Size(200, 185)
        Me.panelButtons.TabIndex = 10
        '
        'btnOkay
        '
        Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOkay.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOkay.Location = New System.Drawing.Point(24, 13)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(156, 51)
        Me.btnOkay.TabIndex = 1
        Me.btnOkay.Text = "Auftrag bestätigen"
        Me.btnOkay.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(24, 146)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(156, 30)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Zurück"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lstShopadress
        '
        Me.lstShopadress.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lstShopadress.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstShopadress.FormattingEnabled = True
        Me.lstShopadress.ItemHeight = 16
        Me.lstShopadress.Location = New System.Drawing.Point(3, 107)
        Me.lstShopadress.Name = "lstShopadress"
        Me.lstShopadress.Size = New System.Drawing.Size(300, 244)
        Me.lstShopadress.TabIndex = 9
        '
        'lblAbholtext
        '
        Me.lblAbholtext.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAbholtext.Location = New System.Drawing.Point(3, -5)
        Me.lblAbholtext.Name = "lblAbholtext"
        Me.lblAbholtext.Size = New System.Drawing.Size(305, 110)
        Me.lblAbholtext.TabIndex = 8
        Me.lblAbholtext.Text = "Label2"
        Me.lblAbholtext.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'timerCreateThumb
        '
        Me.timerCreateThumb.Interval = 50
        '
        'BackgroundWorkerCreateThumb
        '
        Me.BackgroundWorkerCreateThumb.WorkerSupportsCancellation = True
        '
        'frmOrderConfirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(919, 638)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOrderConfirm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auftragszusammenfassung"
        Me.panelHeader.ResumeLayout(False)
        Me.panelHeaderLogo.ResumeLayout(False)
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel1.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.ResumeLayout(False)
        Me.SplitContainerAuswahl.ResumeLayout(False)
        Me.PanelRechts.ResumeLayout(False)
        Me.panelRabatt.ResumeLayout(False)
        Me.panelGesamtsumme.ResumeLayout(False)
        Me.PanelInfo.ResumeLayout(False)
        CType(Me.gridBasket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panelButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panelHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panelHeaderLogo As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerAuswahl As System.Windows.Forms.SplitContainer
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents timerCreateThumb As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents BackgroundWorkerCreateThumb As System.ComponentModel.BackgroundWorker
    Friend WithEvents PanelRechts As System.Windows.Forms.Panel
    Friend WithEvents panelGesamtsumme As System.Windows.Forms.Panel
    Friend WithEvents lblTotalPrice As System.Windows.Forms.Label
    Friend WithEvents PanelInfo As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gridBasket As System.Windows.Forms.DataGridView
    Friend WithEvents chkBorder As System.Windows.Forms.CheckBox
    Friend WithEvents lblSurface As System.Windows.Forms.Label
    Friend WithEvents cboSurface As System.Windows.Forms.ComboBox
    Friend WithEvents chkDVD As System.Windows.Forms.CheckBox
    Friend WithEvents chkIndex As System.Windows.Forms.CheckBox
    Friend WithEvents CheckColorEnhance As System.Windows.Forms.CheckBox
    Friend WithEvents lblAbholtext As System.Windows.Forms.Label
    Friend WithEvents lstShopadress As System.Windows.Forms.ListBox
    Friend WithEvents lblGesamtPreis As System.Windows.Forms.Label
    Friend WithEvents lblVat As System.Windows.Forms.Label
    Friend WithEvents lblVatText As System.Windows.Forms.Label
    Friend WithEvents panelButtons As System.Windows.Forms.Panel
    Friend WithEvents chkPostversand As System.Windows.Forms.CheckBox
    Friend WithEvents panelRabatt As System.Windows.Forms.Panel
    Friend WithEvents lblRabatt As System.Windows.Forms.Label
    Friend WithEvents lblZwischensumme As System.Windows.Forms.Label
    Friend WithEvents lblZwischensummeText As System.Windows.Forms.Label
    Friend WithEvents lblRabattText As System.Windows.Forms.Label
    Friend WithEvents lblGrundpreis As System.Windows.Forms.Label
    Friend WithEvents lblGrundpreisText As System.Windows.Forms.Label
    Friend WithEvents lblVersandkosten As System.Windows.Forms.Label
    Friend WithEvents lblVersandkostenText As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents FormatBasket As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AnzahlBasket As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PreisBasket As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
