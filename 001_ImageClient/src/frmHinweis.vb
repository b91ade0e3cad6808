' Shows a notice dialog. On load it styles itself, fills the header and OK text from client text
' entries, and adds an optional background image. It then shows either a sales-action text or
' Label2's own text, and sets up the web link. Finally it starts a background worker that calls
' LoadAllXMLs. OK is enabled once that worker finishes.
Imports System.IO

Public Class frmHinweis
    Private Rabatthinweis As Boolean = False

    Private Sub frmHinweis_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            'Progammicon
            Me.Icon = ProgrammIcon

            Me.BackColor = gBackcolor
            ' Centres OK horizontally: a form 400 wide with a 100-wide button gives Left = (400 -
            ' 100) / 2 = 150.
            Me.btnOk.Left = ((Me.Width - (Me.btnOk.Width)) / 2)

            'Labeltexte


            Me.Text = "Bilderwerk Musterstadt Bestellsoftware "

        Catch ex As Exception

        End Try

        Try
            With Me.lblHeader
                SetClientText(.Text, "/ClientText/Client/SellInfoHeader")
            End With

            With Me.btnOk
                SetClientText(.Text, "/ClientText/Client/Ok")
            End With
        Catch
        End Try

        Try
            ' The relative path resolves against the process's current directory, not necessarily
            ' the program folder.
            If File.Exists(".\bg.jpg") Then
                SplitContainerMain.Panel2.BackgroundImage = Image.FromFile(".\bg.jpg")
                SplitContainerMain.Panel2.BackgroundImageLayout = ImageLayout.Center
            End If
        Catch ex As Exception

        End Try

        Try
            ' Non-empty Label2 text takes priority, hiding Label1 and replacing the header text
            ' set above.
            If Label2.Text.Length > 0 Then
                Label1.Visible = False
                Label2.Visible = True
                lblHeader.Text = "Aktuelle Aktionen"

                Label2.ForeColor = gTextFeldColor
            End If
        Catch ex As Exception

        End Try


        Try
            ' Stellt einheitliche Header Controls zur Verfügung. 
            SetFormHeader(panelHeader, panelHeaderLogo, LinkLabel1, lblHeader)


            SplitContainerMain.Panel1.BackColor = Color.White
            SplitContainerMain.Panel2.BackColor = gBackcolor


            SplitContainerMain.Panel2.BackColor = gBackcolor

        Catch ex As Exception

        End Try

        Try
            Label1.BackColor = Color.White
            Label1.BorderStyle = BorderStyle.Fixed3D

            ' Label1 gets the action text even when it was hidden above.
            Label1.Text = classFilialeSettings.GeneralSettings.AktionText
            LinkLabel1.Text = classFilialeSettings.GeneralSettings.Web
            ' The link spans the whole text. If Web is Nothing, Length throws and the catch skips
            ' the colour and alignment settings.
            LinkLabel1.Links.Add(0, classFilialeSettings.GeneralSettings.Web.Length, classFilialeSettings.GeneralSettings.Web)
            LinkLabel1.LinkColor = gLinkColor
            LinkLabel1.TextAlign = gLinkContentAlignment


        Catch ex As Exception

        End Try


        ' LoadAllXMLs runs off the UI thread. DoWork swallows its exceptions, so
        ' RunWorkerCompleted still fires and enables OK even when loading fails.
        BackgroundWorker1.RunWorkerAsync()



    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            LoadAllXMLs()
        Catch ex As Exception

        End Try
        btnOk.Enabled = True
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Try
            LoadAllXMLs()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted

        btnOk.Enabled = True

    End Sub


End Class
