<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmInfo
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmInfo))
        Me.btnOK = New System.Windows.Forms.Button
        Me.lstProduct = New System.Windows.Forms.ListView
        Me.colProdukt = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colPreis = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colMenge1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colPreis1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colMenge2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colPreis2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colMenge3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.colPreis3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.tabInfo = New System.Windows.Forms.TabControl
        Me.tabPrice = New System.Windows.Forms.TabPage
        Me.tabAGB = New System.Windows.Forms.TabPage
        Me.lstAGB = New System.Windows.Forms.ListBox
        Me.tabAdresse = New System.Windows.Forms.TabPage
        Me.lstShopadress = New System.Windows.Forms.ListBox
        Me.tabÖffnungszeiten = New System.Windows.Forms.TabPage
        Me.txtFreeText = New System.Windows.Forms.TextBox
        Me.tabInfo.SuspendLayout()
        Me.tabPrice.SuspendLayout()
        Me.tabAGB.SuspendLayout()
        Me.tabAdresse.SuspendLayout()
        Me.tabÖffnungszeiten.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(227, 570)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(150, 34)
        Me.btnOK.TabIndex = 9
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lstProduct
        '
        Me.lstProduct.AutoArrange = False
        Me.lstProduct.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colProdukt, Me.colPreis, Me.colMenge1, Me.colPreis1, Me.colMenge2, Me.colPreis2, Me.colMenge3, Me.colPreis3})
        Me.lstProduct.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstProduct.FullRowSelect = True
        Me.lstProduct.GridLines = True
        Me.lstProduct.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.lstProduct.LabelWrap = False
        Me.lstProduct.Location = New System.Drawing.Point(3, 3)
        Me.lstProduct.MultiSelect = False
        Me.lstProduct.Name = "lstProduct"
        Me.lstProduct.Size = New System.Drawing.Size(599, 522)
        Me.lstProduct.TabIndex = 0
        Me.lstProduct.UseCompatibleStateImageBehavior = False
        Me.lstProduct.View = System.Windows.Forms.View.Details
        '
        'colProdukt
        '
        Me.colProdukt.Text = "Produkt"
        Me.colProdukt.Width = 150
        '
        'colPreis
        '
        Me.colPreis.Text = "Preis"
        Me.colPreis.Width = 79
        '
        'colMenge1
        '
        Me.colMenge1.Text = "Menge1"
        '
        'colPreis1
        '
        Me.colPreis1.Text = "Preis1"
        '
        'colMenge2
        '
        Me.colMenge2.Text = "Menge2"
        '
        'colPreis2
        '
        Me.colPreis2.Text = "Preis2"
        '
        'colMenge3
        '
        Me.colMenge3.Text = "Menge3"
        '
        'colPreis3
        '
        Me.colPreis3.Text = "Preis3"
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.tabPrice)
        Me.tabInfo.Controls.Add(Me.tabAGB)
        Me.tabInfo.Controls.Add(Me.tabAdresse)
        Me.tabInfo.Controls.Add(Me.tabÖffnungszeiten)
        Me.tabInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.tabInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tabInfo.Location = New System.Drawing.Point(0, 0)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.SelectedIndex = 0
        Me.tabInfo.Size = New System.Drawing.Size(613, 554)
        Me.tabInfo.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabInfo.TabIndex = 10
        '
        'tabPrice
        '
        Me.tabPrice.Controls.Add(Me.lstProduct)
        Me.tabPrice.Location = New System.Drawing.Point(4, 22)
        Me.tabPrice.Name = "tabPrice"
        Me.tabPrice.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPrice.Size = New System.Drawing.Size(605, 528)
        Me.tabPrice.TabIndex = 0
        Me.tabPrice.Text = "Preisübersicht"
        Me.tabPrice.UseVisualStyleBackColor = True
        '
        'tabAGB
        '
        Me.tabAGB.Controls.Add(Me.lstAGB)
        Me.tabAGB.Location = New System.Drawing.Point(4, 22)
        Me.tabAGB.Name = "tabAGB"
        Me.tabAGB.Padding = New System.Windows.Forms.Padding(3)
        Me.tabAGB.Size = New System.Drawing.Size(605, 528)
        Me.tabAGB.TabIndex = 1
        Me.tabAGB.Text = "AGBs"
        Me.tabAGB.UseVisualStyleBackColor = True
        '
        'lstAGB
        '
        Me.lstAGB.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstAGB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstAGB.FormattingEnabled = True
        Me.lstAGB.Location = New System.Drawing.Point(3, 3)
        Me.lstAGB.Name = "lstAGB"
        Me.lstAGB.ScrollAlwaysVisible = True
        Me.lstAGB.Size = New System.Drawing.Size(599, 522)
        Me.lstAGB.TabIndex = 1
        '
        'tabAdresse
        '
        Me.tabAdresse.Controls.Add(Me.lstShopadress)
        Me.tabAdresse.Location = New System.Drawing.Point(4, 22)
        Me.tabAdresse.Name = "tabAdresse"
        Me.tabAdresse.Size = New System.Drawing.Size(605, 528)
        Me.tabAdresse.TabIndex = 2
        Me.tabAdresse.Text = "Geschäftsadresse"
        Me.tabAdresse.UseVisualStyleBackColor = True
        '
        'lstShopadress
        '
        Me.lstShopadress.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lstShopadress.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstShopadress.FormattingEnabled = True
        Me.lstShopadress.ItemHeight = 16
        Me.lstShopadress.Location = New System.Drawing.Point(0, 0)
        Me.lstShopadress.Name = "lstShopadress"
        Me.lstShopadress.Size = New System.Drawing.Size(605, 516)
        Me.lstShopadress.TabIndex = 0
        '
        'tabÖffnungszeiten
        '
        Me.tabÖffnungszeiten.Controls.Add(Me.txtFreeText)
        Me.tabÖffnungszeiten.Location = New System.Drawing.Point(4, 22)
        Me.tabÖffnungszeiten.Name = "tabÖffnungszeiten"
        Me.tabÖffnungszeiten.Size = New System.Drawing.Size(605, 528)
        Me.tabÖffnungszeiten.TabIndex = 3
        Me.tabÖffnungszeiten.Text = "Öffnungszeiten"
        Me.tabÖffnungszeiten.UseVisualStyleBackColor = True
        '
        'txtFreeText
        '
        Me.txtFreeText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFreeText.Font = New System.Drawing.Font("Courier New", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFreeText.Location = New System.Drawing.Point(0, 0)
        Me.txtFreeText.Multiline = True
        Me.txtFreeText.Name = "txtFreeText"
        Me.txtFreeText.Size = New System.Drawing.Size(605, 528)
        Me.txtFreeText.TabIndex = 2
        Me.txtFreeText.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'FrmInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(613, 616)
        Me.Controls.Add(Me.tabInfo)
        Me.Controls.Add(Me.btnOK)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmInfo"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Info"
        Me.tabInfo.ResumeLayout(False)
        Me.tabPrice.ResumeLayout(False)
        Me.tabAGB.ResumeLayout(False)
        Me.tabAdresse.ResumeLayout(False)
        Me.tabÖffnungszeiten.ResumeLayout(False)
        Me.tabÖffnungszeiten.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lstProduct As System.Windows.Forms.ListView
    Friend WithEvents colProdukt As System.Windows.Forms.ColumnHeader
    Friend WithEvents tabInfo As System.Windows.Forms.TabControl
    Friend WithEvents tabPrice As System.Windows.Forms.TabPage
    Friend WithEvents tabAGB As System.Windows.Forms.TabPage
    Friend WithEvents lstAGB As System.Windows.Forms.ListBox
    Friend WithEvents tabAdresse As System.Windows.Forms.TabPage
    Friend WithEvents lstShopadress As System.Windows.Forms.ListBox
    Friend WithEvents tabÖffnungszeiten As System.Windows.Forms.TabPage
    Friend WithEvents txtFreeText As System.Windows.Forms.TextBox
    Friend WithEvents colPreis As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMenge1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPreis1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMenge2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPreis2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colMenge3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents colPreis3 As System.Windows.Forms.ColumnHeader
End Class
