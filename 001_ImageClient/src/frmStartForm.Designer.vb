<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartForm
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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.panelHeaderLogo = New System.Windows.Forms.Panel
        Me.lblHeaderLogo = New System.Windows.Forms.Label
        Me.lblHeader = New System.Windows.Forms.Label
        Me.panelHeader = New System.Windows.Forms.Panel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.panelHeaderLogo.SuspendLayout()
        Me.panelHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(19, 81)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(443, 35)
        Me.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressBar1.TabIndex = 55
        Me.ProgressBar1.Value = 100
        '
        'panelHeaderLogo
        '
        Me.panelHeaderLogo.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.panelHeaderLogo.Controls.Add(Me.lblHeaderLogo)
        Me.panelHeaderLogo.Dock = System.Windows.Forms.DockStyle.Right
        Me.panelHeaderLogo.Location = New System.Drawing.Point(255, 0)
        Me.panelHeaderLogo.Name = "panelHeaderLogo"
        Me.panelHeaderLogo.Size = New System.Drawing.Size(195, 63)
        Me.panelHeaderLogo.TabIndex = 32
        '
        'lblHeaderLogo
        '
        Me.lblHeaderLogo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblHeaderLogo.Location = New System.Drawing.Point(0, 0)
        Me.lblHeaderLogo.Name = "lblHeaderLogo"
        Me.lblHeaderLogo.Size = New System.Drawing.Size(195, 63)
        Me.lblHeaderLogo.TabIndex = 2
        '
        'lblHeader
        '
        Me.lblHeader.BackColor = System.Drawing.Color.Transparent
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.ForeColor = System.Drawing.Color.Black
        Me.lblHeader.Location = New System.Drawing.Point(3, 0)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(223, 63)
        Me.lblHeader.TabIndex = 26
        Me.lblHeader.Text = "Software wird gestartet"
        Me.lblHeader.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panelHeader
        '
        Me.panelHeader.BackColor = System.Drawing.Color.Transparent
        Me.panelHeader.Controls.Add(Me.lblHeader)
        Me.panelHeader.Controls.Add(Me.panelHeaderLogo)
        Me.panelHeader.Location = New System.Drawing.Point(12, 12)
        Me.panelHeader.Name = "panelHeader"
        Me.panelHeader.Size = New System.Drawing.Size(450, 63)
        Me.panelHeader.TabIndex = 57
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'frmStartForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 124)
        Me.Controls.Add(Me.panelHeader)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Name = "frmStartForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmStartForm"
        Me.TopMost = True
        Me.panelHeaderLogo.ResumeLayout(False)
        Me.panelHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents panelHeaderLogo As System.Windows.Forms.Panel
    Friend WithEvents lblHeaderLogo As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panelHeader As System.Windows.Forms.Panel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
