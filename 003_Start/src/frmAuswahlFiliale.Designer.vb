<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAuswahlFiliale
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
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer
        Me.panelHeader = New System.Windows.Forms.Panel
        Me.lblHeader = New System.Windows.Forms.Label
        Me.panelHeaderLogo = New System.Windows.Forms.Panel
        Me.lblHeaderLogo = New System.Windows.Forms.Label
        Me.SplitContainerAuswahl = New System.Windows.Forms.SplitContainer
        Me.FlowLayoutPanel1 = New System.Windows.Forms.FlowLayoutPanel
        Me.Button1 = New System.Windows.Forms.Button
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        Me.panelHeader.SuspendLayout()
        Me.panelHeaderLogo.SuspendLayout()
        Me.SplitContainerAuswahl.Panel1.SuspendLayout()
        Me.SplitContainerAuswahl.Panel2.SuspendLayout()
        Me.SplitContainerAuswahl.SuspendLayout()
        Me.SuspendLayout()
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
        Me.SplitContainerMain.Size = New System.Drawing.Size(701, 566)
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
        Me.panelHeader.Size = New System.Drawing.Size(701, 82)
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
        Me.lblHeader.Size = New System.Drawing.Size(506, 82)
        Me.lblHeader.TabIndex = 26
        Me.lblHeader.Text = "Bestellsoftware"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelHeaderLogo
        '
        Me.panelHeaderLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelHeaderLogo.Controls.Add(Me.lblHeaderLogo)
        Me.panelHeaderLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelHeaderLogo.Location = New System.Drawing.Point(506, 0)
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
        Me.lblHeaderLogo.TabIndex = 2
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
        Me.SplitContainerAuswahl.Panel1.Controls.Add(Me.FlowLayoutPanel1)
        '
        'SplitContainerAuswahl.Panel2
        '
        Me.SplitContainerAuswahl.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainerAuswahl.Size = New System.Drawing.Size(701, 480)
        Me.SplitContainerAuswahl.SplitterDistance = 530
        Me.SplitContainerAuswahl.TabIndex = 128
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
        Me.FlowLayoutPanel1.Size = New System.Drawing.Size(530, 480)
        Me.FlowLayoutPanel1.TabIndex = 1
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Button1.Location = New System.Drawing.Point(20, 420)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 30)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Abbrechen"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'frmAuswahlFiliale
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(701, 566)
        Me.Controls.Add(Me.SplitContainerMain)
        Me.Name = "frmAuswahlFiliale"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Filialauswahl"
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        Me.SplitContainerMain.ResumeLayout(False)
        Me.panelHeader.ResumeLayout(False)
        Me.panelHeaderLogo.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel1.ResumeLayout(False)
        Me.SplitContainerAuswahl.Panel2.ResumeLayout(False)
        Me.SplitContainerAuswahl.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents panelHeader As System.Windows.Forms.Panel
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panelHeaderLogo As System.Windows.Forms.Panel
    Friend WithEvents SplitContainerAuswahl As System.Windows.Forms.SplitContainer
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents FlowLayoutPanel1 As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblHeaderLogo As System.Windows.Forms.Label

End Class
