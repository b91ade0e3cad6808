<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAdresse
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

    'Hinweis: die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAdresse))
        Me.GrpAdresse = New System.Windows.Forms.GroupBox
        Me.cboAnrede = New System.Windows.Forms.ComboBox
        Me.lblAnrede = New System.Windows.Forms.Label
        Me.lblInfo = New System.Windows.Forms.Label
        Me.txtInfo = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.cboLand = New System.Windows.Forms.ComboBox
        Me.lblLand = New System.Windows.Forms.Label
        Me.lblMail = New System.Windows.Forms.Label
        Me.txtMail = New System.Windows.Forms.TextBox
        Me.lblTelefon = New System.Windows.Forms.Label
        Me.txtTelefon = New System.Windows.Forms.TextBox
        Me.lblStrasse = New System.Windows.Forms.Label
        Me.txtStrasse = New System.Windows.Forms.TextBox
        Me.txtOrt = New System.Windows.Forms.TextBox
        Me.lblPLZOrt = New System.Windows.Forms.Label
        Me.txtPLZ = New System.Windows.Forms.TextBox
        Me.lblVorname = New System.Windows.Forms.Label
        Me.txtVorname = New System.Windows.Forms.TextBox
        Me.btnConfirm = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.chkAGB = New System.Windows.Forms.CheckBox
        Me.lnkAGB = New System.Windows.Forms.LinkLabel
        Me.lblHinweis = New System.Windows.Forms.Label
        Me.GrpLieferadresse = New System.Windows.Forms.GroupBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblLieferName = New System.Windows.Forms.Label
        Me.txtLieferName = New System.Windows.Forms.TextBox
        Me.cboLieferLand = New System.Windows.Forms.ComboBox
        Me.lblLieferLand = New System.Windows.Forms.Label
        Me.lblLieferStrasse = New System.Windows.Forms.Label
        Me.txtLieferStrasse = New System.Windows.Forms.TextBox
        Me.txtLieferOrt = New System.Windows.Forms.TextBox
        Me.lblLieferPLZOrt = New System.Windows.Forms.Label
        Me.txtLieferPLZ = New System.Windows.Forms.TextBox
        Me.lblLieferVorname = New System.Windows.Forms.Label
        Me.txtLieferVorname = New System.Windows.Forms.TextBox
        Me.GrpAdresse.SuspendLayout()
        Me.GrpLieferadresse.SuspendLayout()
        Me.SuspendLayout()
        '
        'GrpAdresse
        '
        Me.GrpAdresse.Controls.Add(Me.cboAnrede)
        Me.GrpAdresse.Controls.Add(Me.lblAnrede)
        Me.GrpAdresse.Controls.Add(Me.lblInfo)
        Me.GrpAdresse.Controls.Add(Me.txtInfo)
        Me.GrpAdresse.Controls.Add(Me.lblName)
        Me.GrpAdresse.Controls.Add(Me.txtName)
        Me.GrpAdresse.Controls.Add(Me.cboLand)
        Me.GrpAdresse.Controls.Add(Me.lblLand)
        Me.GrpAdresse.Controls.Add(Me.lblMail)
        Me.GrpAdresse.Controls.Add(Me.txtMail)
        Me.GrpAdresse.Controls.Add(Me.lblTelefon)
        Me.GrpAdresse.Controls.Add(Me.txtTelefon)
        Me.GrpAdresse.Controls.Add(Me.lblStrasse)
        Me.GrpAdresse.Controls.Add(Me.txtStrasse)
        Me.GrpAdresse.Controls.Add(Me.txtOrt)
        Me.GrpAdresse.Controls.Add(Me.lblPLZOrt)
        Me.GrpAdresse.Controls.Add(Me.txtPLZ)
        Me.GrpAdresse.Controls.Add(Me.lblVorname)
        Me.GrpAdresse.Controls.Add(Me.txtVorname)
        Me.GrpAdresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpAdresse.Location = New System.Drawing.Point(9, 12)
        Me.GrpAdresse.Name = "GrpAdresse"
        Me.GrpAdresse.Size = New System.Drawing.Size(478, 437)
        Me.GrpAdresse.TabIndex = 21
        Me.GrpAdresse.TabStop = False
        Me.GrpAdresse.Text = "Rechnungsanschrift"
        '
        'cboAnrede
        '
        Me.cboAnrede.Items.AddRange(New Object() {"Frau", "Herr"})
        Me.cboAnrede.Location = New System.Drawing.Point(160, 22)
        Me.cboAnrede.Name = "cboAnrede"
        Me.cboAnrede.Size = New System.Drawing.Size(296, 24)
        Me.cboAnrede.TabIndex = 104
        '
        'lblAnrede
        '
        Me.lblAnrede.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnrede.Location = New System.Drawing.Point(16, 26)
        Me.lblAnrede.Name = "lblAnrede"
        Me.lblAnrede.Size = New System.Drawing.Size(132, 16)
        Me.lblAnrede.TabIndex = 105
        Me.lblAnrede.Text = "Anrede:"
        Me.lblAnrede.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfo
        '
        Me.lblInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.Location = New System.Drawing.Point(16, 341)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(132, 16)
        Me.lblInfo.TabIndex = 103
        Me.lblInfo.Text = "Hinweise:"
        Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtInfo
        '
        Me.txtInfo.AcceptsReturn = True
        Me.txtInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInfo.Location = New System.Drawing.Point(160, 337)
        Me.txtInfo.MaxLength = 255
        Me.txtInfo.Multiline = True
        Me.txtInfo.Name = "txtInfo"
        Me.txtInfo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtInfo.Size = New System.Drawing.Size(296, 90)
        Me.txtInfo.TabIndex = 102
        '
        'lblName
        '
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(16, 98)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(132, 16)
        Me.lblName.TabIndex = 101
        Me.lblName.Text = "Name:"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtName
        '
        Me.txtName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.Location = New System.Drawing.Point(160, 94)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(296, 23)
        Me.txtName.TabIndex = 2
        '
        'cboLand
        '
        Me.cboLand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLand.Items.AddRange(New Object() {"Deutschland", "Österreich", "Schweiz"})
        Me.cboLand.Location = New System.Drawing.Point(160, 220)
        Me.cboLand.Name = "cboLand"
        Me.cboLand.Size = New System.Drawing.Size(296, 24)
        Me.cboLand.TabIndex = 6
        '
        'lblLand
        '
        Me.lblLand.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLand.Location = New System.Drawing.Point(16, 224)
        Me.lblLand.Name = "lblLand"
        Me.lblLand.Size = New System.Drawing.Size(132, 16)
        Me.lblLand.TabIndex = 99
        Me.lblLand.Text = "Land:"
        Me.lblLand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMail
        '
        Me.lblMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMail.Location = New System.Drawing.Point(16, 304)
        Me.lblMail.Name = "lblMail"
        Me.lblMail.Size = New System.Drawing.Size(132, 16)
        Me.lblMail.TabIndex = 99
        Me.lblMail.Text = "Email:"
        Me.lblMail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMail
        '
        Me.txtMail.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMail.Location = New System.Drawing.Point(160, 298)
        Me.txtMail.Name = "txtMail"
        Me.txtMail.Size = New System.Drawing.Size(296, 23)
        Me.txtMail.TabIndex = 8
        '
        'lblTelefon
        '
        Me.lblTelefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTelefon.Location = New System.Drawing.Point(16, 264)
        Me.lblTelefon.Name = "lblTelefon"
        Me.lblTelefon.Size = New System.Drawing.Size(132, 16)
        Me.lblTelefon.TabIndex = 99
        Me.lblTelefon.Text = "Telefon:"
        Me.lblTelefon.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTelefon
        '
        Me.txtTelefon.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTelefon.Location = New System.Drawing.Point(160, 260)
        Me.txtTelefon.Name = "txtTelefon"
        Me.txtTelefon.Size = New System.Drawing.Size(296, 23)
        Me.txtTelefon.TabIndex = 7
        '
        'lblStrasse
        '
        Me.lblStrasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStrasse.Location = New System.Drawing.Point(16, 144)
        Me.lblStrasse.Name = "lblStrasse"
        Me.lblStrasse.Size = New System.Drawing.Size(132, 16)
        Me.lblStrasse.TabIndex = 99
        Me.lblStrasse.Text = "Straße:"
        Me.lblStrasse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtStrasse
        '
        Me.txtStrasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtStrasse.Location = New System.Drawing.Point(160, 140)
        Me.txtStrasse.Name = "txtStrasse"
        Me.txtStrasse.Size = New System.Drawing.Size(296, 23)
        Me.txtStrasse.TabIndex = 3
        '
        'txtOrt
        '
        Me.txtOrt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrt.Location = New System.Drawing.Point(216, 180)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(240, 23)
        Me.txtOrt.TabIndex = 5
        '
        'lblPLZOrt
        '
        Me.lblPLZOrt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPLZOrt.Location = New System.Drawing.Point(16, 180)
        Me.lblPLZOrt.Name = "lblPLZOrt"
        Me.lblPLZOrt.Size = New System.Drawing.Size(132, 16)
        Me.lblPLZOrt.TabIndex = 99
        Me.lblPLZOrt.Text = "PLZ / Ort:"
        Me.lblPLZOrt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPLZ
        '
        Me.txtPLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPLZ.Location = New System.Drawing.Point(160, 180)
        Me.txtPLZ.MaxLength = 5
        Me.txtPLZ.Name = "txtPLZ"
        Me.txtPLZ.Size = New System.Drawing.Size(50, 23)
        Me.txtPLZ.TabIndex = 4
        '
        'lblVorname
        '
        Me.lblVorname.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVorname.Location = New System.Drawing.Point(16, 59)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Size = New System.Drawing.Size(132, 16)
        Me.lblVorname.TabIndex = 99
        Me.lblVorname.Text = "Vorname:"
        Me.lblVorname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtVorname
        '
        Me.txtVorname.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVorname.Location = New System.Drawing.Point(160, 55)
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Size = New System.Drawing.Size(296, 23)
        Me.txtVorname.TabIndex = 1
        '
        'btnConfirm
        '
        Me.btnConfirm.AutoSize = True
        Me.btnConfirm.Enabled = False
        Me.btnConfirm.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnConfirm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnConfirm.Location = New System.Drawing.Point(289, 584)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(150, 34)
        Me.btnConfirm.TabIndex = 9
        Me.btnConfirm.Text = "Auftrag abschicken"
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(58, 584)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(150, 34)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "Zurück"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkAGB
        '
        Me.chkAGB.AutoSize = True
        Me.chkAGB.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAGB.Location = New System.Drawing.Point(28, 543)
        Me.chkAGB.Name = "chkAGB"
        Me.chkAGB.Size = New System.Drawing.Size(333, 21)
        Me.chkAGB.TabIndex = 22
        Me.chkAGB.Text = "Ich akzeptiere die Geschäftsbedingungen:"
        Me.chkAGB.UseVisualStyleBackColor = True
        '
        'lnkAGB
        '
        Me.lnkAGB.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnkAGB.Location = New System.Drawing.Point(385, 543)
        Me.lnkAGB.Name = "lnkAGB"
        Me.lnkAGB.Size = New System.Drawing.Size(102, 38)
        Me.lnkAGB.TabIndex = 23
        Me.lnkAGB.TabStop = True
        Me.lnkAGB.Text = "AGB"
        Me.lnkAGB.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHinweis
        '
        Me.lblHinweis.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblHinweis.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHinweis.Location = New System.Drawing.Point(28, 467)
        Me.lblHinweis.Name = "lblHinweis"
        Me.lblHinweis.Size = New System.Drawing.Size(437, 61)
        Me.lblHinweis.TabIndex = 100
        Me.lblHinweis.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GrpLieferadresse
        '
        Me.GrpLieferadresse.Controls.Add(Me.ComboBox1)
        Me.GrpLieferadresse.Controls.Add(Me.Label1)
        Me.GrpLieferadresse.Controls.Add(Me.lblLieferName)
        Me.GrpLieferadresse.Controls.Add(Me.txtLieferName)
        Me.GrpLieferadresse.Controls.Add(Me.cboLieferLand)
        Me.GrpLieferadresse.Controls.Add(Me.lblLieferLand)
        Me.GrpLieferadresse.Controls.Add(Me.lblLieferStrasse)
        Me.GrpLieferadresse.Controls.Add(Me.txtLieferStrasse)
        Me.GrpLieferadresse.Controls.Add(Me.txtLieferOrt)
        Me.GrpLieferadresse.Controls.Add(Me.lblLieferPLZOrt)
        Me.GrpLieferadresse.Controls.Add(Me.txtLieferPLZ)
        Me.GrpLieferadresse.Controls.Add(Me.lblLieferVorname)
        Me.GrpLieferadresse.Controls.Add(Me.txtLieferVorname)
        Me.GrpLieferadresse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GrpLieferadresse.Location = New System.Drawing.Point(493, 12)
        Me.GrpLieferadresse.Name = "GrpLieferadresse"
        Me.GrpLieferadresse.Size = New System.Drawing.Size(478, 268)
        Me.GrpLieferadresse.TabIndex = 101
        Me.GrpLieferadresse.TabStop = False
        Me.GrpLieferadresse.Text = "Lieferanschrift"
        Me.GrpLieferadresse.Visible = False
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {"Frau", "Herr"})
        Me.ComboBox1.Location = New System.Drawing.Point(160, 22)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(296, 24)
        Me.ComboBox1.TabIndex = 104
        Me.ComboBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(16, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(132, 16)
        Me.Label1.TabIndex = 105
        Me.Label1.Text = "Anrede:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.Visible = False
        '
        'lblLieferName
        '
        Me.lblLieferName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLieferName.Location = New System.Drawing.Point(16, 98)
        Me.lblLieferName.Name = "lblLieferName"
        Me.lblLieferName.Size = New System.Drawing.Size(132, 16)
        Me.lblLieferName.TabIndex = 101
        Me.lblLieferName.Text = "Name:"
        Me.lblLieferName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLieferName
        '
        Me.txtLieferName.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLieferName.Location = New System.Drawing.Point(160, 94)
        Me.txtLieferName.Name = "txtLieferName"
        Me.txtLieferName.Size = New System.Drawing.Size(296, 23)
        Me.txtLieferName.TabIndex = 2
        '
        'cboLieferLand
        '
        Me.cboLieferLand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLieferLand.Items.AddRange(New Object() {"Deutschland", "Österreich", "Schweiz"})
        Me.cboLieferLand.Location = New System.Drawing.Point(160, 220)
        Me.cboLieferLand.Name = "cboLieferLand"
        Me.cboLieferLand.Size = New System.Drawing.Size(296, 24)
        Me.cboLieferLand.TabIndex = 6
        '
        'lblLieferLand
        '
        Me.lblLieferLand.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLieferLand.Location = New System.Drawing.Point(16, 224)
        Me.lblLieferLand.Name = "lblLieferLand"
        Me.lblLieferLand.Size = New System.Drawing.Size(132, 16)
        Me.lblLieferLand.TabIndex = 99
        Me.lblLieferLand.Text = "Land:"
        Me.lblLieferLand.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLieferStrasse
        '
        Me.lblLieferStrasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLieferStrasse.Location = New System.Drawing.Point(16, 144)
        Me.lblLieferStrasse.Name = "lblLieferStrasse"
        Me.lblLieferStrasse.Size = New System.Drawing.Size(132, 16)
        Me.lblLieferStrasse.TabIndex = 99
        Me.lblLieferStrasse.Text = "Straße:"
        Me.lblLieferStrasse.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLieferStrasse
        '
        Me.txtLieferStrasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLieferStrasse.Location = New System.Drawing.Point(160, 140)
        Me.txtLieferStrasse.Name = "txtLieferStrasse"
        Me.txtLieferStrasse.Size = New System.Drawing.Size(296, 23)
        Me.txtLieferStrasse.TabIndex = 3
        '
        'txtLieferOrt
        '
        Me.txtLieferOrt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLieferOrt.Location = New System.Drawing.Point(216, 180)
        Me.txtLieferOrt.Name = "txtLieferOrt"
        Me.txtLieferOrt.Size = New System.Drawing.Size(240, 23)
        Me.txtLieferOrt.TabIndex = 5
        '
        'lblLieferPLZOrt
        '
        Me.lblLieferPLZOrt.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLieferPLZOrt.Location = New System.Drawing.Point(16, 180)
        Me.lblLieferPLZOrt.Name = "lblLieferPLZOrt"
        Me.lblLieferPLZOrt.Size = New System.Drawing.Size(132, 16)
        Me.lblLieferPLZOrt.TabIndex = 99
        Me.lblLieferPLZOrt.Text = "PLZ / Ort:"
        Me.lblLieferPLZOrt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLieferPLZ
        '
        Me.txtLieferPLZ.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLieferPLZ.Location = New System.Drawing.Point(160, 180)
        Me.txtLieferPLZ.MaxLength = 5
        Me.txtLieferPLZ.Name = "txtLieferPLZ"
        Me.txtLieferPLZ.Size = New System.Drawing.Size(50, 23)
        Me.txtLieferPLZ.TabIndex = 4
        '
        'lblLieferVorname
        '
        Me.lblLieferVorname.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLieferVorname.Location = New System.Drawing.Point(16, 59)
        Me.lblLieferVorname.Name = "lblLieferVorname"
        Me.lblLieferVorname.Size = New System.Drawing.Size(132, 16)
        Me.lblLieferVorname.TabIndex = 99
        Me.lblLieferVorname.Text = "Vorname:"
        Me.lblLieferVorname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLieferVorname
        '
        Me.txtLieferVorname.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLieferVorname.Location = New System.Drawing.Point(160, 55)
        Me.txtLieferVorname.Name = "txtLieferVorname"
        Me.txtLieferVorname.Size = New System.Drawing.Size(296, 23)
        Me.txtLieferVorname.TabIndex = 1
        '
        'FrmAdresse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(979, 641)
        Me.Controls.Add(Me.GrpLieferadresse)
        Me.Controls.Add(Me.lblHinweis)
        Me.Controls.Add(Me.lnkAGB)
        Me.Controls.Add(Me.chkAGB)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfirm)
        Me.Controls.Add(Me.GrpAdresse)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAdresse"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.GrpAdresse.ResumeLayout(False)
        Me.GrpAdresse.PerformLayout()
        Me.GrpLieferadresse.ResumeLayout(False)
        Me.GrpLieferadresse.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GrpAdresse As System.Windows.Forms.GroupBox
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents cboLand As System.Windows.Forms.ComboBox
    Friend WithEvents lblLand As System.Windows.Forms.Label
    Friend WithEvents lblMail As System.Windows.Forms.Label
    Friend WithEvents txtMail As System.Windows.Forms.TextBox
    Friend WithEvents lblTelefon As System.Windows.Forms.Label
    Friend WithEvents txtTelefon As System.Windows.Forms.TextBox
    Friend WithEvents lblStrasse As System.Windows.Forms.Label
    Friend WithEvents txtStrasse As System.Windows.Forms.TextBox
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents lblPLZOrt As System.Windows.Forms.Label
    Friend WithEvents txtPLZ As System.Windows.Forms.TextBox
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents txtVorname As System.Windows.Forms.TextBox
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents txtInfo As System.Windows.Forms.TextBox
    Friend WithEvents chkAGB As System.Windows.Forms.CheckBox
    Friend WithEvents lnkAGB As System.Windows.Forms.LinkLabel
    Friend WithEvents lblHinweis As System.Windows.Forms.Label
    Friend WithEvents cboAnrede As System.Windows.Forms.ComboBox
    Friend WithEvents lblAnrede As System.Windows.Forms.Label
    Friend WithEvents GrpLieferadresse As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblLieferName As System.Windows.Forms.Label
    Friend WithEvents txtLieferName As System.Windows.Forms.TextBox
    Friend WithEvents cboLieferLand As System.Windows.Forms.ComboBox
    Friend WithEvents lblLieferLand As System.Windows.Forms.Label
    Friend WithEvents lblLieferStrasse As System.Windows.Forms.Label
    Friend WithEvents txtLieferStrasse As System.Windows.Forms.TextBox
    Friend WithEvents txtLieferOrt As System.Windows.Forms.TextBox
    Friend WithEvents lblLieferPLZOrt As System.Windows.Forms.Label
    Friend WithEvents txtLieferPLZ As System.Windows.Forms.TextBox
    Friend WithEvents lblLieferVorname As System.Windows.Forms.Label
    Friend WithEvents txtLieferVorname As System.Windows.Forms.TextBox
End Class
