''' <summary>
''' Shows a start window titled with the version and a centred header, whose text is replaced from
''' client text where possible; a timer pumps window messages each tick and closes the window once
''' the shared bCloseForm flag is set.
''' </summary>
Public Class frmStartForm

    Private Sub frmStartForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Icon = ProgrammIcon
        Me.Text = "Fotolabor Muster Bestellsoftware  " & constVersion
        SetFormHeader(panelHeader, panelHeaderLogo, lblHeaderLogo, lblHeader)
        panelHeader.Left = (Me.Width - panelHeader.Width) / 2
        Try
            SetClientText(Me.lblHeader.Text, "/ClientText/Client/StartFormHeader")
        Catch

        End Try

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If bCloseForm Then
            Me.Timer1.Stop()
            Me.Close()
        End If
        Application.DoEvents()
    End Sub
End Class
