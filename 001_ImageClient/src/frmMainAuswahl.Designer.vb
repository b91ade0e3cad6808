<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMainAuswahl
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMainAuswahl))
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.panelHeader = New System.Windows.Forms.Panel()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.panelHeaderLogo = New System.Windows.Forms.Panel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.lblHeaderLogo = New System.Windows.Forms.Label()
        Me.ImageListIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.mnuDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuNeu = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuImagesAdd = New System.Windows.Forms.ToolStripMenuItem()
        Me.AustragSpeichernToolStripMenuItem = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuOrders = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuBeenden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBildbearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEditImage = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImageDuplicate = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.PreiseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.panelHeader.SuspendLayout()
        Me.panelHeaderLogo.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        Me.SplitContainerMain.IsSplitterFixed = True
        Me.SplitContainerMain.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainerMain.Name = "SplitContainerMain"
        Me.SplitContainerMain.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.BackColor = System.Drawing.Color.White
        Me.SplitContainerMain.Panel1.Controls.Add(Me.panelHeader)
        Me.SplitContainerMain.Size = New System.Drawing.Size(904, 718)
        Me.SplitContainerMain.SplitterDistance = 82
        Me.SplitContainerMain.TabIndex = 132
        '
        'panelHeader
        '
        Me.panelHeader.BackColor = System.Drawing.Color.Transparent
        Me.panelHeader.Controls.Add(Me.lblHeader)
        Me.panelHeader.Controls.Add(Me.panelHeaderLogo)
        Me.panelHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelHeader.Location = New System.Drawing.Point(0, 0)
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Size = New System.Drawing.Size(904, 82)
        Me.panelHeader.TabIndex = 54
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(709, 82)
        Me.lblHeader.TabIndex = 26
        Me.lblHeader.Text = "Online Bilderservice"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelHeaderLogo
        '
        Me.panelHeaderLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelHeaderLogo.Controls.Add(Me.LinkLabel1)
        Me.panelHeaderLogo.Controls.Add(Me.lblHeaderLogo)
        Me.panelHeaderLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelHeaderLogo.Location = New System.Drawing.Point(709, 0)
        Me.panelHeaderLogo.Name = "panelHeaderLogo"
        Me.panelHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.panelHeaderLogo.TabIndex = 32
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LinkLabel1.Location = New System.Drawing.Point(0, 0)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(195, 82)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'lblHeaderLogo
        '
        Me.lblHeaderLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderLogo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeaderLogo.ForeColor = System.Drawing.Color.Blue
        Me.lblHeaderLogo.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderLogo.Name = "lblHeaderLogo"
        Me.lblHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.lblHeaderLogo.TabIndex = 0
        Me.lblHeaderLogo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'ImageListIcons
        '
        Me.ImageListIcons.ImageStream = CType(resources.GetObject("ImageListIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageListIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageListIcons.Images.SetKeyName(0, "client_icon.ico")
        Me.ImageListIcons.Images.SetKeyName(1, "FotomarktIcon.ico")
        Me.ImageListIcons.Images.SetKeyName(2, "FotoEvvilioIcon.ico")
        Me.ImageListIcons.Images.SetKeyName(3, "DraraRio_lt.ico")
        Me.ImageListIcons.Images.SetKeyName(4, "PrineNiaFX.ico")
        Me.ImageListIcons.Images.SetKeyName(5, "torriro_icon.ico")
        Me.ImageListIcons.Images.SetKeyName(6, "pellerel1.ico")
        Me.ImageListIcons.Images.SetKeyName(7, "renrotra_icon.ico")
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatei, Me.mnuBildbearbeiten, Me.ToolStripMenuItem2})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(904, 24)
        Me.MenuStrip1.TabIndex = 133
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'mnuDatei
        '
        Me.mnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNeu, Me.ToolStripSeparator1, Me.mnuImagesAdd, Me.AustragSpeichernToolStripMenuItem, Me.mnuOrders, Me.ToolStripMenuItem1, Me.mnuBeenden})
        Me.mnuDatei.Name = "mnuDatei"
        Me.mnuDatei.Size = New System.Drawing.Size(46, 20)
        Me.mnuDatei.Text = "Datei"
        '
        'mnuNeu
        '
        Me.mnuNeu.Name = "mnuNeu"
        Me.mnuNeu.Size = New System.Drawing.Size(178, 22)
        Me.mnuNeu.Text = "Neu"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(175, 6)
        '
        'mnuImagesAdd
        '
        Me.mnuImagesAdd.Enabled = False
        Me.mnuImagesAdd.Name = "mnuImagesAdd"
        Me.mnuImagesAdd.Size = New System.Drawing.Size(178, 22)
        Me.mnuImagesAdd.Text = "Bilder hinzufügen"
        '
        'AustragSpeichernToolStripMenuItem
        '
        Me.AustragSpeichernToolStripMenuItem.Name = "AustragSpeichernToolStripMenuItem"
        Me.AustragSpeichernToolStripMenuItem.Size = New System.Drawing.Size(175, 6)
        '
        'mnuOrders
        '
        Me.mnuOrders.Name = "mnuOrders"
        Me.mnuOrders.Size = New System.Drawing.Size(178, 22)
        Me.mnuOrders.Text = "Auftragsverwaltung"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(175, 6)
        '
        'mnuBeenden
        '
        Me.mnuBeenden.Name = "mnuBeenden"
        Me.mnuBeenden.Size = New System.Drawing.Size(178, 22)
        Me.mnuBeenden.Text = "Beenden"
        '
        'mnuBildbearbeiten
        '
        Me.mnuBildbearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEditImage, Me.mnuImageDuplicate, Me.mnuDel})
        Me.mnuBildbearbeiten.Name = "mnuBildbearbeiten"
        Me.mnuBildbearbeiten.Size = New System.Drawing.Size(98, 20)
        Me.mnuBildbearbeiten.Text = "Bild bearbeiten"
        '
        'mnuEditImage
        '
        Me.mnuEditImage.Enabled = False
        Me.mnuEditImage.Name = "mnuEditImage"
        Me.mnuEditImage.Size = New System.Drawing.Size(132, 22)
        Me.mnuEditImage.Text = "bearbeiten"
        '
        'mnuImageDuplicate
        '
        Me.mnuImageDuplicate.Enabled = False
        Me.mnuImageDuplicate.Name = "mnuImageDuplicate"
        Me.mnuImageDuplicate.Size = New System.Drawing.Size(132, 22)
        Me.mnuImageDuplicate.Text = "duplizieren"
        '
        'mnuDel
        '
        Me.mnuDel.Enabled = False
        Me.mnuDel.Name = "mnuDel"
        Me.mnuDel.Size = New System.Drawing.Size(132, 22)
        Me.mnuDel.Text = "löschen"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.PreiseToolStripMenuItem})
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem2.Text = "?"
        '
        'PreiseToolStripMenuItem
        '
        Me.PreiseToolStripMenuItem.Name = "PreiseToolStripMenuItem"
        Me.PreiseToolStripMenuItem.Size = New System.Drawing.Size(105, 22)
        Me.PreiseToolStripMenuItem.Text = "Preise"
        '
        'frmMainAuswahl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 742)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "frmMainAuswahl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Foto Bestellsoftware"
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.panelHeader.ResumeLayout(False)
        Me.panelHeaderLogo.ResumeLayout(False)
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents panelHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panelHeaderLogo As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderLogo As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents ImageListIcons As System.Windows.Forms.ImageList
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuDatei As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImagesAdd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AustragSpeichernToolStripMenuItem As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuOrders As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBeenden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PreiseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNeu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuBildbearbeiten As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEditImage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuImageDuplicate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDel As System.Windows.Forms.ToolStripMenuItem
End Class
