' Collects the customer's billing address, and optionally a shipping address, before an order is
' sent. On load the fields are filled from the shared
' classCustomerInternalSettings.CustomerSettings object, and each caption is passed to
' SetClientText together with a /ClientText/Client path. The shipping group is shown only when
' Handling(0).Versand is true. Both the Back and Confirm buttons write the fields back through
' SaveXML to Customer.xml. Confirm first checks the required fields, and the chkAGB checkbox
' controls whether Confirm is enabled, so the caller gets DialogResult.OK or Cancel.
Imports System.Xml
Public Class FrmAdresse

#Region " Private Sub Form_Load "

    Private Sub FrmConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The empty Catch means any exception silently ends the rest of the setup, and controls
        ' after the failing step keep their designer values.
        Try
            Me.Icon = ProgrammIcon

            cboAnrede.Text = classCustomerInternalSettings.CustomerSettings.Anrede
            txtName.Text = classCustomerInternalSettings.CustomerSettings.Name
            txtVorname.Text = classCustomerInternalSettings.CustomerSettings.Vorname
            txtStrasse.Text = classCustomerInternalSettings.CustomerSettings.Street
            ' Trailing spaces are trimmed from the stored zip before it is shown, but SaveXML
            ' writes the box text back unchanged.
            txtPLZ.Text = RTrim(classCustomerInternalSettings.CustomerSettings.Zip)
            txtOrt.Text = classCustomerInternalSettings.CustomerSettings.City
            cboLand.Text = classCustomerInternalSettings.CustomerSettings.Country
            txtTelefon.Text = classCustomerInternalSettings.CustomerSettings.Phone
            txtMail.Text = classCustomerInternalSettings.CustomerSettings.Email

            ' This German hint is set before the SetClientText call for the same label, so it is
            ' the text that stays if that call does not change it.
            lblHinweis.Text = "Nach 'Auftrag bestätigen' baut die Software eine Verbindung zum Internet auf um Ihre Bestellung zu übertragen."

            SetClientText(Me.GrpAdresse.Text, "/ClientText/Client/Rechnungsadresse")
            SetClientText(Me.lblAnrede.Text, "/ClientText/Client/AddressSalutation")
            SetClientText(Me.lblInfo.Text, "/ClientText/Client/AddressInfo")
            SetClientText(Me.lblHinweis.Text, "/ClientText/Client/AddressMessage")
            SetClientText(Me.lblLand.Text, "/ClientText/Client/AddressCountry")
            SetClientText(Me.lblMail.Text, "/ClientText/Client/AddressEmail")
            SetClientText(Me.lblName.Text, "/ClientText/Client/AddressName")
            SetClientText(Me.lblPLZOrt.Text, "/ClientText/Client/AddressZipCity")
            SetClientText(Me.lblStrasse.Text, "/ClientText/Client/AddressStreet")
            SetClientText(Me.lblTelefon.Text, "/ClientText/Client/AddressFon")
            SetClientText(Me.lblVorname.Text, "/ClientText/Client/AddressFirstname")
            SetClientText(Me.lnkAGB.Text, "/ClientText/Client/AddressAGB")
            SetClientText(Me.chkAGB.Text, "/ClientText/Client/AddressAGBMessage")
            SetClientText(Me.btnCancel.Text, "/ClientText/Client/Back")
            SetClientText(Me.btnConfirm.Text, "/ClientText/Client/AddressConfirm")

            Me.cboAnrede.Items.Clear()
            ' The German literals are the salutations added to the list whenever SetClientText
            ' leaves these locals as they are.
            Dim strMrs As String = "Frau"
            Dim strMr As String = "Herr"
            SetClientText(strMrs, "/ClientText/Client/AddressSalutationMrs")
            SetClientText(strMr, "/ClientText/Client/AddressSalutationMr")

            Me.cboAnrede.Items.Add(strMrs)
            Me.cboAnrede.Items.Add(strMr)

            ' Only the first Handling entry decides whether shipping applies. The shipping boxes
            ' are prefilled from the billing values, not from the saved ShippingAddress.
            If Handling(0).Versand = True Then
                Me.GrpLieferadresse.Visible = True

                Me.txtLieferName.Text = classCustomerInternalSettings.CustomerSettings.Name
                Me.txtLieferVorname.Text = classCustomerInternalSettings.CustomerSettings.Vorname
                Me.txtLieferStrasse.Text = classCustomerInternalSettings.CustomerSettings.Street
                Me.txtLieferPLZ.Text = RTrim(classCustomerInternalSettings.CustomerSettings.Zip)
                Me.txtLieferOrt.Text = classCustomerInternalSettings.CustomerSettings.City
                Me.cboLieferLand.Text = classCustomerInternalSettings.CustomerSettings.Country

                SetClientText(Me.lblLieferLand.Text, "/ClientText/Client/AddressCountry")
                SetClientText(Me.lblLieferName.Text, "/ClientText/Client/AddressName")
                SetClientText(Me.lblLieferPLZOrt.Text, "/ClientText/Client/AddressZipCity")
                SetClientText(Me.lblLieferStrasse.Text, "/ClientText/Client/AddressStreet")
                SetClientText(Me.lblLieferVorname.Text, "/ClientText/Client/AddressFirstname")

                ' This rebuilds the salutation list from locals that already went through
                ' SetClientText, so the combo box again ends up with exactly these two entries.
                Me.cboAnrede.Items.Clear()
                SetClientText(strMrs, "/ClientText/Client/AddressSalutationMrs")
                SetClientText(strMr, "/ClientText/Client/AddressSalutationMr")

                Me.cboAnrede.Items.Add(strMrs)
                Me.cboAnrede.Items.Add(strMr)
            Else
                ' Without shipping, the form is given a fixed width of 507 instead of showing the
                ' shipping group.
                Me.Width = 507
            End If

        Catch
        End Try
    End Sub

#End Region

#Region " Private Sub SaveXML "

    ''' <summary>
    ''' The billing data is saved before the shipping fields are assigned, so it reaches
    ''' Customer.xml even if the shipping part throws. The shipping boxes are copied even when their
    ''' group was hidden. Info is saved here but is not loaded on form load.
    ''' </summary>
    Private Sub SaveXML()

        Try
            classCustomerInternalSettings.CustomerSettings.Anrede = Me.cboAnrede.Text
            classCustomerInternalSettings.CustomerSettings.Name = Me.txtName.Text
            classCustomerInternalSettings.CustomerSettings.Vorname = Me.txtVorname.Text
            classCustomerInternalSettings.CustomerSettings.Street = Me.txtStrasse.Text
            classCustomerInternalSettings.CustomerSettings.Zip = Me.txtPLZ.Text
            classCustomerInternalSettings.CustomerSettings.City = Me.txtOrt.Text
            classCustomerInternalSettings.CustomerSettings.Country = Me.cboLand.Text
            classCustomerInternalSettings.CustomerSettings.Phone = Me.txtTelefon.Text
            classCustomerInternalSettings.CustomerSettings.Email = Me.txtMail.Text
            classCustomerInternalSettings.CustomerSettings.Info = Me.txtInfo.Text
            classCustomerInternalSettings.SaveOptions(ApplicationLocalDataPath & "Customer.xml")

            classCustomerInternalSettings.CustomerSettings.ShippingAddress.Name = Me.txtLieferName.Text
            classCustomerInternalSettings.CustomerSettings.ShippingAddress.Vorname = Me.txtLieferVorname.Text
            classCustomerInternalSettings.CustomerSettings.ShippingAddress.Street = Me.txtLieferStrasse.Text
            classCustomerInternalSettings.CustomerSettings.ShippingAddress.Zip = Me.txtLieferPLZ.Text
            classCustomerInternalSettings.CustomerSettings.ShippingAddress.City = Me.txtLieferOrt.Text
            classCustomerInternalSettings.CustomerSettings.ShippingAddress.Country = Me.cboLieferLand.Text
            classCustomerInternalSettings.SaveOptions(ApplicationLocalDataPath & "Customer.xml")

        Catch
        End Try
    End Sub

#End Region

#Region " Private Sub btnCancel_Click "

    ''' <summary>
    ''' The dialog returns Cancel, but the typed data is still saved, so edits persist even when the
    ''' user goes back.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        SaveXML()

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region " Private Sub btnCornfirm_Click "

    Private Sub btnCornfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        ' An empty Text equals Nothing in VB string comparison, so any blank required box fails
        ' the check. Whitespace-only text passes. Phone and country are not checked. For example,
        ' an empty txtMail shows the warning, leaves the form open and saves nothing.
        If Me.txtName.Text = Nothing Or _
           Me.txtVorname.Text = Nothing Or _
           Me.txtStrasse.Text = Nothing Or _
           Me.txtPLZ.Text = Nothing Or _
           Me.txtOrt.Text = Nothing Or _
           Me.txtMail.Text = Nothing Then
            MessageBox.Show("Bitte geben Sie Ihre Adressdaten vollständig ein.", "Auftragsbestätigung", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Else
            SaveXML()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

#End Region

#Region " Private Sub chkAGB_CheckedChanged "

    ''' <summary>
    ''' Confirm stays enabled exactly while the terms checkbox is ticked, so the order cannot be
    ''' confirmed without accepting it.
    ''' </summary>
    Private Sub chkAGB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAGB.CheckedChanged
        If Me.chkAGB.Checked = True Then
            Me.btnConfirm.Enabled = True
        Else
            Me.btnConfirm.Enabled = False
        End If
    End Sub

#End Region

#Region " Private Sub lnkAGB_LinkClicked "

    Private Sub lnkAGB_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAGB.LinkClicked
        ' The default FrmInfo instance is shown modally, so the address form waits until it is
        ' closed.
        FrmInfo.ShowDialog()
    End Sub

#End Region

End Class
