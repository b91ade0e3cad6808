''' <summary>
''' Asks for a name and saves the current order under Orders\name (frmOrders, Speichern).
''' </summary>
Public Class frmSaveOrder
    Inherits System.Windows.Forms.Form
    Friend WithEvents txtOrderName As New TextBox
    Friend WithEvents btnOk As New Button

    Public Sub New()
        Me.Icon = ProgrammIcon
        Me.Text = "Auftrag speichern"
        Me.ClientSize = New Size(284, 79)
        txtOrderName.SetBounds(12, 12, 260, 20)
        btnOk.SetBounds(197, 44, 75, 23)
        btnOk.Text = "OK"
        Me.Controls.AddRange(New Control() {txtOrderName, btnOk})
        ' Pressing Enter in the name box clicks OK.
        Me.AcceptButton = btnOk
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' When OrderInfo returns False, nothing is saved and the dialog stays open.
        If Not OrderInfo(False, New ProgressBar, False) Then Return
        DoSaveOrder(txtOrderName.Text)
        ' Also reached when the user declined to overwrite an existing folder in DoSaveOrder,
        ' which then saves nothing; setting DialogResult closes a form shown with ShowDialog.
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
