' Startup splash form that checks the server's software version, downloads new software when it
' differs, and settles on a branch. It then writes the branch, category, shipping and price XML
' files, may launch ImageClient.exe, and ends the whole program. Form load starts bgwVersion,
' whose completion handler starts bgwProdukte, whose completion handler starts ImageClient.exe and
' ends the process. The two workers report failure to their completion handlers through StatusBGW.
#Region " Imports "
Imports System.Xml
#End Region

Public Class frmMainStart

#Region " Form Events "
    ''' <summary>
    ''' Set to 1 on a worker thread to mark failure; read by the completion handlers, which run only
    ''' after the matching DoWork has returned.
    ''' </summary>
    Private StatusBGW As Integer
    ''' <summary>
    ''' Starts at 1, so ImageClient.exe gets argument "1" unless OnlyStarnberg replaces it with an
    ''' order number; a value of 0 or less launches nothing.
    ''' </summary>
    Private AuftragsID As Long
    Dim Canceled As Boolean = False

    ''' <summary>
    ''' Only marks the request; the running workers are not stopped, and the flag is checked after
    ''' the product worker has finished.
    ''' </summary>
    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Canceled = True
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A missing or unreadable client text file is swallowed, so loading goes on.
            Try
                Dim FileClientText As String = ".\pwClientText.xml"
                docClientText.Load(FileClientText)
            Catch ex As Exception
            End Try

            Me.Icon = Icon.FromHandle(CType(ImageListIcons.Images(IconFromImageList), Bitmap).GetHicon)
            ProgrammIcon = Icon

            Me.Text = ProgrammText & " " & constVersion
            SetFormHeader(panelHeader, panelHeaderLogo, lblHeaderLogo, lblHeader)
            ' Centres the header, e.g. form width 500 and panel width 300 give Left 100.
            panelHeader.Left = (Me.Width - panelHeader.Width) / 2
            lblCenter.Text = "Die Software baut eine Verbindung zum Internet auf, um die aktuellen Produkt und Preisinformationen zu beziehen."
            lblCenter.ForeColor = gTextFeldColor

        Catch Exeption As Exception
        End Try
        Try
            ' Form-Farben initialisieren
            Me.BackColor = gBackcolor

            ' The bar is shown full at once instead of reporting real progress.
            ProgressBar1.Value = ProgressBar1.Maximum
        Catch ex As Exception
        End Try
        Try
            'ClientText initialisieren.
            SetClientText(lblHeader.Text, "/ClientText/Start/Header")
            SetClientText(lblCenter.Text, "/ClientText/Start/Connect")
        Catch
        End Try
        Try
            ' If the worker cannot start, the error is swallowed and the form stays open with no
            ' further step.
            bgwVersion.RunWorkerAsync()
        Catch ex As Exception
        End Try
    End Sub
    Private Sub bgwVersion_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwVersion.DoWork
        Try
            Dim DBVersion As String
            Try
                ' An empty version counts as no connection, while an exception falls back to
                ' constVersion, which skips the download but lets startup continue.
                DBVersion = GetVersion(ShopID)

                If (DBVersion.Length = 0) Then
                    StatusBGW = 1
                    Exit Sub
                End If
            Catch ex As Exception
                LogDB(Programm, "bgwVersion_DoWork GetVersion ex", LogType.Exception, ex.ToString)
                DBVersion = constVersion
            End Try
            StatusBGW = 0

            ' Software is downloaded only when the versions differ; a failed download is reported
            ' as a connection failure.
            If (constVersion <> DBVersion) Then
                If Not DownloadSoftware(DBVersion) Then
                    StatusBGW = 1
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            LogDB(Programm, "bgwVersion_DoWork", LogType.Exception, ex.ToString)
        End Try

    End Sub

    Private Sub bgwVersion_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwVersion.RunWorkerCompleted
        ' End terminates the whole application after the message, so the product step never runs.
        If (StatusBGW = 1) Then
            Dim s As String = "Es konnte keine Verbindung zum Server hergestellt werden. Zum Starten des Programms ist eine Verbindung zu unserem Server notwendig. Möglich Ursache könnte sein, dass der Server nicht bereit ist oder Sie keine Verbindung zum Internet haben."
            SetClientText(s, "/ClientText/Start/NoConnection")
            MsgBox(s)
            End
        End If

        lblCenter.Text = "Produkte werden geladen"
        SetClientText(lblCenter.Text, "/ClientText/Start/GetProducts")
        bgwProdukte.RunWorkerAsync()
    End Sub
    Private Sub bgwProdukte_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgwProdukte.DoWork
        Try
            Dim FrmAuswahl As frmAuswahlFiliale

            ' A fixed branch ID skips the lookup; otherwise, when more than one branch exists, the
            ' user must pick one or the program ends.
            If constFilialeID.Length > 0 Then
                gFilialeID = constFilialeID

            ElseIf Not GetFilialen(ShopID) Then
                ' Fehler
                StatusBGW = 1
                Exit Sub
            ElseIf MaxFilialen > 1 Then
                FrmAuswahl = New frmAuswahlFiliale
                If FrmAuswahl.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                    End
                End If

            End If
            ' All four files use the branch chosen above, so they are written only after
            ' gFilialeID is settled.
            WriteFilialeXML(ShopID, gFilialeID)
            WritePriceProductKategorieXML(ShopID, gFilialeID)
            WriteVersandkostengruppeXML(ShopID)
            WritePriceProductXML(ShopID, gFilialeID)
            AuftragsID = 1
            If OnlyStarnberg Then
                AuftragsID = GetAuftragsnummer(ShopID, gFilialeID, 0)
            End If
        Catch ex As Exception
            LogDB(Programm, "TimerStart_Tick", LogType.Exception, ex.ToString)
        End Try
    End Sub


    Private Sub bgwProdukte_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwProdukte.RunWorkerCompleted
        If (StatusBGW = 1) Then
            Dim s As String = "Es sind keine Filialen angelegt."
            SetClientText(s, "/ClientText/Start/NoStore")
            MsgBox(s)
            End
        End If
        ' Closing the form during loading ends the program here, before ImageClient.exe is
        ' started.
        If Canceled = True Then
            End
        End If
        If AuftragsID > 0 Then
            Try
                ' auf Filiale Starnberg muss ein spezieller Auftrag geöffnet werden
                Dim p As New Process()
                ' The program is started by relative name, with the order number as its only
                ' argument; whether or not it starts, the program ends right after.
                p.StartInfo.FileName = "ImageClient.exe"
                p.StartInfo.WindowStyle = ProcessWindowStyle.Normal
                p.StartInfo.Arguments = AuftragsID.ToString
                p.Start()
            Catch ex As Exception
                LogDB(Programm, "WritePriceProductXML", LogType.Exception, ex.ToString)
            End Try
        End If
        End
    End Sub

    ''' <summary>
    ''' Lays out the controls for the new size, e.g. width 600 gives a bar and panel width of 560
    ''' and a panel Left of (600 - 560) / 2 - 5 = 15.
    ''' </summary>
    Private Sub Main_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ProgressBar1.Left = 15
        ProgressBar1.Width = Me.Width - 40
        lblCenter.Left = 15
        lblCenter.Width = ProgressBar1.Width
        panelHeader.Top = 10
        panelHeader.Width = Me.Width - 40
        panelHeader.Left = ((Me.Width - panelHeader.Width) / 2) - 5
        lblHeader.Width = panelHeader.Width - panelHeaderLogo.Width

    End Sub
#End Region

End Class
