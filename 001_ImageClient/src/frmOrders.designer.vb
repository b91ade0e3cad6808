<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOrders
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.lblHeader = New System.Windows.Forms.Label
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer
        Me.panelHeader = New System.Windows.Forms.Panel
        Me.panelHeaderLogo = New System.Windows.Forms.Panel
        Me.lblHeaderLogo = New System.Windows.Forms.Label
        Me.SplitContainerAuswahl = New System.Windows.Forms.SplitContainer
        Me.gridOrders = New System.Windows.Forms.DataGridView
        Me.btnContinue = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.btnLoad = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.OrderName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OrderDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OrderSendDate = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.OrderFilenName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.panelHeader.SuspendLayout()
        Me.panelHeaderLogo.SuspendLayout()
        Me.SplitContainerAuswahl.Panel1.SuspendLayout()
        Me.SplitContainerAuswahl.Panel2.SuspendLayout()
        Me.SplitContainerAuswahl.SuspendLayout()
        CType(Me.gridOrders, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(0, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(319, 82)
        Me.lblHeader.TabIndex = 26
        Me.lblHeader.Text = "Auftragsverwaltung"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.SplitContainerMain.Size = New System.Drawing.Size(514, 434)
        Me.SplitContainerMain.SplitterDistance = 82
        Me.SplitContainerMain.TabIndex = 133
        '
        'panelHeader
        '
        Me.panelHeader.BackColor = System.Drawing.Color.Transparent
        Me.panelHeader.Controls.Add(Me.lblHeader)
        Me.panelHeader.Controls.Add(Me.panelHeaderLogo)
        Me.panelHeader.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelHeader.Location = New System.Drawing.Point(0, 0)
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Size = New System.Drawing.Size(514, 82)
        Me.panelHeader.TabIndex = 55
        '
        'panelHeaderLogo
        '
        Me.panelHeaderLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelHeaderLogo.Controls.Add(Me.lblHeaderLogo)
        Me.panelHeaderLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelHeaderLogo.Location = New System.Drawing.Point(319, 0)
        Me.panelHeaderLogo.Name = "panelHeaderLogo"
        Me.panelHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.panelHeaderLogo.TabIndex = 32
        '
        'lblHeaderLogo
        '
        Me.lblHeaderLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderLogo.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderLogo.Name = "lblHeaderLogo"
        Me.lblHeaderLogo.Size = New System.Drawing.Size(195, 82)
        Me.lblHeaderLogo.TabIndex = 1
        '
        'SplitContainerAuswahl
        '
        Me.SplitContainerAuswahl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainerAuswahl.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainerAuswahl.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainerAuswahl.Name = "SplitContainerAuswahl"
        Me.SplitContainerAuswahl.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainerAuswahl.Panel1
        '
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.gridOrders)
        '
        'SplitContainerAuswahl.Panel2
        '
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnContinue)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnDel)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnLoad)
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.btnSave)
        Me.SplitContainerAuswahl.Size = New System.Drawing.Size(514, 348)
        Me.SplitContainerAuswahl.SplitterDistance = 199
        Me.SplitContainerAuswahl.TabIndex = 128
        '
        'gridOrders
        '
        Me.gridOrders.AllowUserToAddRows = False
        Me.gridOrders.AllowUserToDeleteRows = False
        Me.gridOrders.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridOrders.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridOrders.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.gridOrders.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OrderName, Me.OrderDate, Me.OrderSendDate, Me.OrderFilenName})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridOrders.DefaultCellStyle = DataGridViewCellStyle2
        Me.gridOrders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridOrders.Location = New System.Drawing.Point(0, 0)
        Me.gridOrders.MultiSelect = False
        Me.gridOrders.Name = "gridOrders"
        Me.gridOrders.ReadOnly = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridOrders.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.gridOrders.RowHeadersWidth = 21
        Me.gridOrders.RowTemplate.Height = 40
        Me.gridOrders.RowTemplate.ReadOnly = True
        Me.gridOrders.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridOrders.Size = New System.Drawing.Size(514, 199)
        Me.gridOrders.TabIndex = 133
        '
        'btnContinue
        '
        Me.btnContinue.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnContinue.Location = New System.Drawing.Point(359, 103)
        Me.btnContinue.Name = "btnContinue"
        Me.btnContinue.Size = New System.Drawing.Size(120, 30)
        Me.btnContinue.TabIndex = 22
        Me.btnContinue.Text = "Weiter"
        Me.btnContinue.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Enabled = False
        Me.btnDel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDel.Location = New System.Drawing.Point(359, 29)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(120, 30)
        Me.btnDel.TabIndex = 21
        Me.btnDel.Text = "Löschen"
        Me.btnDel.UseVisualStyleBackColor = True
        '
        'btnLoad
        '
        Me.btnLoad.Enabled = False
        Me.btnLoad.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnLoad.Location = New System.Drawing.Point(199, 29)
        Me.btnLoad.Name = "btnLoad"
        Me.btnLoad.Size = New System.Drawing.Size(120, 30)
        Me.btnLoad.TabIndex = 20
        Me.btnLoad.Text = "Laden"
        Me.btnLoad.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(39, 29)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(120, 30)
        Me.btnSave.TabIndex = 19
        Me.btnSave.Text = "Speichern"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'OrderName
        '
        Me.OrderName.HeaderText = "Name"
        Me.OrderName.Name = "OrderName"
        Me.OrderName.ReadOnly = True
        Me.OrderName.Width = 290
        '
        'OrderDate
        '
        Me.OrderDate.HeaderText = "Datum"
        Me.OrderDate.Name = "OrderDate"
        Me.OrderDate.ReadOnly = True
        Me.OrderDate.Width = 180
        '
        'OrderSendDate
        '
        Me.OrderSendDate.HeaderText = "Versendet am"
        Me.OrderSendDate.Name = "OrderSendDate"
        Me.OrderSendDate.ReadOnly = True
        Me.OrderSendDate.Visible = False
        Me.OrderSendDate.Width = 120
        '
        'OrderFilenName
        '
        Me.OrderFilenName.HeaderText = "OrderFilenName"
        Me.OrderFilenName.Name = "OrderFilenName"
        Me.OrderFilenName.ReadOnly = True
        Me.OrderFilenName.Visible = False
        '
        'frmOrders
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(514, 434)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Name = "frmOrders"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Auftragsverwaltung"
        Me.TopMost = True
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.panelHeader.ResumeLayout(False)
        Me.panelHeaderLogo.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel1.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.ResumeLayout(False)
        Me.SplitContainerAuswahl.ResumeLayout(False)
        CType(Me.gridOrders, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents panelHeader As System.Windows.Forms.Panel
    Friend WithEvents panelHeaderLogo As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderLogo As System.Windows.Forms.Label
    Friend WithEvents SplitContainerAuswahl As System.Windows.Forms.SplitContainer
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnContinue As System.Windows.Forms.Button
    Friend WithEvents gridOrders As System.Windows.Forms.DataGridView
    Friend WithEvents OrderName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrderDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrderSendDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents OrderFilenName As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
