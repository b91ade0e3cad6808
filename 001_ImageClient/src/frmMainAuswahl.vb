' Main window of the ordering client. On load it starts and unlocks the Leadtools codecs, installs
' a delivered start_neu.exe, reads the order number from the command line and localizes texts from
' pwClientText.xml. It then shows either a notice dialog or a splash form followed by the XML
' loading. It hosts an order overview form and an image selection form inside
' SplitContainerMain.Panel2 and switches between them through their VisibleChanged events. Hiding
' one form makes the other visible. Every switch, resize and menu action uses the two control
' indexes recorded by SetFormIndex, where -1 means not yet known.
Imports Leadtools
Imports Leadtools.WinForms
Imports Leadtools.Codecs
Imports Leadtools.ImageProcessing.Color
Imports Leadtools.ImageProcessing

Public Class frmMainAuswahl
    ''' <summary>
    ''' Index of the order overview form in SplitContainerMain.Panel2.Controls, set by SetFormIndex;
    ''' while it is -1 the visibility and resize handlers return at once.
    ''' </summary>
    Private FormBestelluebersicht As Integer = -1
    ''' <summary>
    ''' Index of the image selection form in SplitContainerMain.Panel2.Controls, set by
    ''' SetFormIndex; -1 has the same meaning as above.
    ''' </summary>
    Private FormSelectImage As Integer = -1
    Private FormEditImageProdukt As Integer = -1


    ''' <summary>
    ''' Deletes the cached product, category and shipping-group files, so the next start finds no
    ''' pwPriceProducts.xml unless it is created again. All three deletes share one Try, so a
    ''' failure on one skips the ones after it.
    ''' </summary>
    Private Sub frmMainAuswahl_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            System.IO.File.Delete(ApplicationLocalDataPath & "pwPriceProducts.xml")
            System.IO.File.Delete(ApplicationLocalDataPath & "pwProductKategorie.xml")
            System.IO.File.Delete(ApplicationLocalDataPath & "pwVersandkostengruppe.xml")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim FormStartForm As New frmStartForm
            Dim FormHinweis As New frmHinweis
            ' Shared by both relaunch paths below; unlike the existence checks, which use AppPath,
            ' it holds only a bare file name.
            Dim StartInfo As New ProcessStartInfo
            StartInfo.FileName = "start.exe"

            Me.Text = "Foto Service Daldanor Bestellsoftware  " & constVersion

            'RasterSupport Startup (INITIALISIEREN - 1. SCHRITT)
            RasterCodecs.Startup()

            'RasterSupport Unlock (FREISCHALTEN - 2. SCHRITT)
            RasterSupport.Unlock(CType(22, RasterSupportType), "YOUR_LEADTOOLS_UNLOCK_KEY")

            ' When a new start program is present, File.Replace moves it over start.exe and keeps
            ' the old one as start_alt.exe, then launches it. Only a failed launch ends this
            ' program; an exception from Replace is swallowed and loading goes on.
            Try
                If (System.IO.File.Exists(AppPath & "start_neu.exe")) Then
                    System.IO.File.Replace(AppPath & "start_neu.exe", AppPath & "start.exe", AppPath & "start_alt.exe")
                    Try
                        Process.Start(StartInfo)
                    Catch
                        End
                    End Try
                End If
            Catch ex As Exception

            End Try


            Try
                SetFormHeader(panelHeader, panelHeaderLogo, LinkLabel1, lblHeader)
                Me.BackColor = gBackcolor
            Catch ex As Exception
            End Try

            ' mnuNeu_Click makes the same call when the user starts a new order.
            InitPWImages()

            ' The order number must be the first real argument, because args(0) is the program
            ' path. Example: started as "client.exe 1234", gOrderNumber becomes 1234. If the
            ' argument is missing or CLng cannot convert it, start.exe is launched when present
            ' and this process ends either way.
            Try
                Dim args() As String = System.Environment.GetCommandLineArgs()
                gOrderNumber = CLng(args(1))
            Catch
                If (System.IO.File.Exists(AppPath & "start.exe")) Then
                    Try
                        Process.Start(StartInfo)
                    Catch
                        End
                    End Try
                End If
                End
            End Try

            ' The ".\" path is resolved against the current working directory, not AppPath; a load
            ' failure is ignored.
            Try
                docClientText.Load(".\pwClientText.xml")
            Catch
            End Try

            ' Each call passes the control's current German text with an XPath into the client
            ' text document. All calls share one Try, so the first exception skips every later
            ' one.
            Try
                With lblHeader
                    SetClientText(.Text, "/ClientText/Client/Header")
                End With

                With mnuDatei
                    SetClientText(.Text, "/ClientText/ClientMenu/File")
                End With

                With mnuBildbearbeiten
                    SetClientText(.Text, "/ClientText/ClientMenu/Edit")
                End With

                With mnuBeenden
                    SetClientText(.Text, "/ClientText/ClientMenu/Exit")
                End With

                With mnuDel
                    SetClientText(.Text, "/ClientText/ClientMenu/DeleteImage")
                End With

                With mnuEditImage
                    SetClientText(.Text, "/ClientText/ClientMenu/EditImage")
                End With

                With mnuImageDuplicate
                    SetClientText(.Text, "/ClientText/ClientMenu/DuplicateImage")
                End With

                With mnuImagesAdd
                    SetClientText(.Text, "/ClientText/ClientMenu/AddImages")
                End With

                With mnuNeu
                    SetClientText(.Text, "/ClientText/ClientMenu/NewOrder")
                End With

                With mnuOrders
                    SetClientText(.Text, "/ClientText/ClientMenu/Orders")
                End With

                ' QualityText slots 0, 1 and 2 are filled from the good, medium and bad nodes,
                ' with the XPaths spelled exactly as written here.
                SetClientText(QualityText(0), "/ClientText/Client/QualtiyGood")
                SetClientText(QualityText(1), "/ClientText/Client/QualtiyMedium")
                SetClientText(QualityText(2), "/ClientText/Client/QualtiyBad")
            Catch
            End Try

            ' This has no Try of its own, so a failure jumps to the outer Catch and skips the
            ' product check and notice below.
            Me.Icon = System.Drawing.Icon.FromHandle(CType(Me.ImageListIcons.Images(IconFromImageList), Bitmap).GetHicon)
            ProgrammIcon = Me.Icon


            ' The price file decides whether the client can run. Without it the user sees an error
            ' and the process ends.
            If System.IO.File.Exists(ApplicationLocalDataPath & "pwPriceProducts.xml") Then
                ' Stays False during loading and is set True only in the last block of this
                ' method.
                bCloseForm = False
                classFilialeSettings.LoadOptions(ApplicationLocalDataPath & "Filiale.xml")
                Try
                    Dim showHinweis As Boolean = False
                    FormHinweis.Label2.Text = ""
                    Try
                        classCustomerInternalSettings.LoadOptions(ApplicationLocalDataPath & "Customer.xml")
                    Catch
                    End Try
                    ' The discount hint wins only when no customer e-mail is stored and a hint
                    ' text exists; otherwise the promotion text is used if it is non-empty.
                    ' Example: empty Email and a set RabattHinweistext show the hint even when
                    ' AktionText is also set.
                    If (classCustomerInternalSettings.CustomerSettings.Email.Length = 0) And (classFilialeSettings.GeneralSettings.RabattHinweistext.Length > 0) Then
                        FormHinweis.Label2.Text = classFilialeSettings.GeneralSettings.RabattHinweistext
                        showHinweis = True
                    Else
                        If (classFilialeSettings.GeneralSettings.AktionText.Length > 0) Then
                            FormHinweis.Label2.Text = classFilialeSettings.GeneralSettings.AktionText
                            showHinweis = True
                        End If
                    End If

                    If showHinweis = True Then

                        ' Any result other than OK ends the program. In this branch neither the
                        ' splash form nor LoadAllXMLs runs.
                        If (FormHinweis.ShowDialog() <> System.Windows.Forms.DialogResult.OK) Then
                            End
                        End If
                    Else
                        Try
                            ' DoEvents paints the splash form, and the 300 ms sleep keeps it on
                            ' screen before the blocking LoadAllXMLs call.
                            FormStartForm.Show()
                            Application.DoEvents()
                            Threading.Thread.Sleep(300)
                        Catch
                        End Try
                        Try
                            LoadAllXMLs()
                        Catch
                        End Try
                    End If

                    Try
                        LinkLabel1.Text = classFilialeSettings.GeneralSettings.Web
                        ' The whole text becomes one link whose LinkData is the URL itself.
                        ' Example: a 20-character address covers characters 0 to 19, and
                        ' LinkLabel1_LinkClicked opens it.
                        LinkLabel1.Links.Add(0, classFilialeSettings.GeneralSettings.Web.Length, classFilialeSettings.GeneralSettings.Web)
                        LinkLabel1.LinkColor = gLinkColor
                        LinkLabel1.TextAlign = gLinkContentAlignment
                    Catch
                    End Try

                Catch
                End Try
            Else
                ' SetClientText gets this German default and the XPath of the localized error
                ' text.
                Dim showText As String = "Die Produkte konnten nicht geladen werden." & Chr(13) & Chr(10) & "Bitte überprüfen Sie Ihre Verbindung zum Internet und starten die Software neu."
                SetClientText(showText, "/ClientText/Client/LoadProductError")
                MessageBox.Show(showText, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name & " frmMain_Load Exception", ex.ToString)
        End Try


        ' This block runs even after the first block failed and logged its exception.
        Try

            ' A local form variable; the Integer field with the same name gets its value later
            ' from SetFormIndex.
            Dim FormBestelluebersicht As New frmBestelluebersicht
            ' TopLevel must be False before a form can be added to Panel2 as a child control;
            ' ShowForm later gives it the panel's size.
            FormBestelluebersicht.TopLevel = False
            FormBestelluebersicht.ControlBox = False
            FormBestelluebersicht.Text = " "
            FormBestelluebersicht.Height = 1
            FormBestelluebersicht.Width = 1

            ' The handler is attached before Show. The VisibleChanged events raised now are
            ' ignored because both indexes are still -1.
            AddHandler FormBestelluebersicht.VisibleChanged, AddressOf Me.Hide_frmBestelluebersicht
            FormBestelluebersicht.Show()
            SplitContainerMain.Panel2.Controls.Add(FormBestelluebersicht)

            Dim FormSelectImages As New frmSelectImages
            FormSelectImages.TopLevel = False
            FormSelectImages.ControlBox = False
            FormSelectImages.Text = " "
            FormSelectImages.Tag = "aktiv"
            FormSelectImages.Visible = False
            AddHandler FormSelectImages.VisibleChanged, AddressOf Me.Hide_frmSelectImages
            FormSelectImages.Show()
            SplitContainerMain.Panel2.Controls.Add(FormSelectImages)
            ' Runs only after both forms are in Panel2, so both indexes are valid and the
            ' visibility handlers start acting.
            SetFormIndex()
            ' This hide raises Hide_frmBestelluebersicht, which shows the image selection form and
            ' disables the image menu items. That is the first screen the user sees.
            FormBestelluebersicht.Visible = False
            Application.DoEvents()

        Catch ex As Exception
            MainExeptionLog(Me.Name & " frmMain_Load Exception", ex.ToString)
        End Try

        Try
            bCloseForm = True
            ' Closes the splash form now that loading is finished.
            frmStartForm.Dispose()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds the two child forms by their Name, so their order in Panel2.Controls does not matter.
    ''' </summary>
    Private Sub SetFormIndex()
        Dim i As Integer
        For i = 0 To SplitContainerMain.Panel2.Controls.Count - 1
            Select Case GetFormName(SplitContainerMain.Panel2.Controls(i))
                Case "frmBestelluebersicht"
                    FormBestelluebersicht = i
                Case "frmSelectImages"
                    FormSelectImage = i
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Returns the form's Name, or an empty string after logging if reading it fails; SetFormIndex
    ''' then matches no case.
    ''' </summary>
    Private Function GetFormName(ByVal f As Form) As String
        Dim rValue As String = ""
        Try
            rValue = f.Name
        Catch ex As Exception
            MainExeptionLog(Me.Name & " GetFormNames Exception", ex.ToString)
        End Try
        Return rValue
    End Function

    ''' <summary>
    ''' Acts only when the overview has just become hidden. It writes the three-step instructions to
    ''' the header and shows the image selection form. It also disables duplicate, add, delete and
    ''' edit, which all act on the overview form.
    ''' </summary>
    Private Sub Hide_frmBestelluebersicht(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (FormSelectImage < 0) Or (FormBestelluebersicht < 0) Then
                Exit Sub
            End If
            If (sender.visible = False) Then
                lblHeader.Text = "1. Wählen Sie links ein Verzeichnis mit Bilder aus." & Chr(13) & Chr(10)
                lblHeader.Text = lblHeader.Text & "2. Wählen Sie ein Format und die Anzahl kopieren." & Chr(13) & Chr(10)
                lblHeader.Text = lblHeader.Text & "3. Wählen Sie rechts die Bilder aus, indem Sie auf die Vorschaubilder klicken."

                With lblHeader
                    SetClientText(.Text, "/ClientText/Client/HeaderBasket")
                End With
                ShowForm(SplitContainerMain.Panel2.Controls(FormSelectImage))

                mnuImageDuplicate.Enabled = False
                mnuImagesAdd.Enabled = False
                mnuDel.Enabled = False
                mnuEditImage.Enabled = False
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name & " Hide_frmSelectImages Exception", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Counterpart to Hide_frmBestelluebersicht. When the image selection form becomes hidden, it
    ''' brings back the overview and re-enables the image menu items.
    ''' </summary>
    Private Sub Hide_frmSelectImages(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            If (FormSelectImage < 0) Or (FormBestelluebersicht < 0) Then
                Exit Sub
            End If

            ' Runs on every visibility change in the Normal window state, before the sender is
            ' checked. Example: a width of 800 becomes 801 and raises Resize.
            If Me.WindowState = FormWindowState.Normal Then
                'Workaround damit die Resize funktion wirklich aufgerufen wird ! 
                Me.Width = Me.Width + 1
            End If

            If (sender.visible = False) Then

                lblHeader.Text = "Bilderauswahl" & Chr(13) & Chr(10)
                lblHeader.Text = lblHeader.Text & "Durch Klick auf ein Vorschaubild können Sie das Bild bearbeiten."
                With lblHeader
                    SetClientText(.Text, "/ClientText/Client/HeaderSelectImage")
                End With
                ShowForm(SplitContainerMain.Panel2.Controls(FormBestelluebersicht))
                mnuImageDuplicate.Enabled = True
                mnuImagesAdd.Enabled = True
                mnuDel.Enabled = True
                mnuEditImage.Enabled = True
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name & " Hide_frmSelectImages Exception", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The "aktiv" tag lets SetFormParameter keep this form sized to the panel on later resizes.
    ''' </summary>
    Private Sub ShowForm(ByVal f As Form)
        Try
            f.Tag = "aktiv"
            f.Size = SplitContainerMain.Panel2.Size
            f.Top = 0
            f.Left = 0
            f.Text = ""
            f.Visible = True
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the tag excludes the form from resizing. Setting Visible to False raises
    ''' VisibleChanged, so the handlers show the other form; an already hidden form raises no event.
    ''' </summary>
    Private Sub HideForm(ByVal f As Form)
        Try
            f.Tag = ""
            f.Height = 0
            f.Width = 0
            f.Top = -100
            f.Left = -100
            f.Text = ""
            f.Visible = False
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Only the form tagged "aktiv" is stretched to fill Panel2; the hidden one keeps its zero
    ''' size.
    ''' </summary>
    Private Sub SetFormParameter(ByVal f As Form)
        Try
            If CType(f.Tag, String) = "aktiv" Then
                f.Size = SplitContainerMain.Panel2.Size
                f.Top = 0
                f.Left = 0
                f.Text = ""
            End If

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Resizes only once both indexes are known and Panel2 holds exactly the two child forms.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        If (FormSelectImage < 0) Or (FormBestelluebersicht < 0) Then
            Exit Sub
        End If

        If (SplitContainerMain.Panel2.Controls.Count <> 2) Then
            Exit Sub
        End If

        SetFormParameter(SplitContainerMain.Panel2.Controls(FormBestelluebersicht))
        SetFormParameter(SplitContainerMain.Panel2.Controls(FormSelectImage))
    End Sub

    Private Sub lblHeaderLogo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHeaderLogo.Click
        Link2Homepage(classFilialeSettings.GeneralSettings.Web)
    End Sub

    ''' <summary>
    ''' Opens the URL stored as LinkData by the shell's default handler; failures are ignored.
    ''' </summary>
    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            Dim MyInfo As New ProcessStartInfo(e.Link.LinkData.ToString)
            Process.Start(MyInfo)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' End stops the process at once, so frmMainAuswahl_FormClosed does not run and the cached XML
    ''' files stay.
    ''' </summary>
    Private Sub BeendenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBeenden.Click
        Try
            End
        Catch ex As Exception
        End Try
    End Sub

    Private Sub PreiseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreiseToolStripMenuItem.Click
        Try
            FrmInfo.ShowDialog()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Hiding the overview makes Hide_frmBestelluebersicht show the image selection form.
    ''' </summary>
    Private Sub mnuImagesAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImagesAdd.Click
        Try
            Me.HideForm(SplitContainerMain.Panel2.Controls(FormBestelluebersicht))
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The order of the hides matters. Hiding the overview first shows the image selection form,
    ''' and hiding that form then shows the overview, which stays on screen.
    ''' </summary>
    Private Sub mnuOrders_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOrders.Click
        Try
            Dim fo As New frmOrders
            If (fo.ShowDialog = Windows.Forms.DialogResult.OK) Then
                Me.HideForm(SplitContainerMain.Panel2.Controls(FormBestelluebersicht))
                Me.HideForm(SplitContainerMain.Panel2.Controls(FormSelectImage))
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Here the image selection form is hidden first, which shows the overview. Hiding the overview
    ''' then leaves the image selection form on screen for the new order.
    ''' </summary>
    Private Sub mnuNeu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNeu.Click
        Try
            Dim Meldung As String = "Alle Änderungen gehen verloren. Wollen trotzdem fortfahren?"
            SetClientText(Meldung, "/ClientText/ClientMenu/NewOrderMessage")
            If MsgBox(Meldung, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                InitPWImages()
                Me.HideForm(SplitContainerMain.Panel2.Controls(FormSelectImage))
                Me.HideForm(SplitContainerMain.Panel2.Controls(FormBestelluebersicht))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuEditImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEditImage.Click
        Try
            ' The number passed to BildBearbeiten picks the action: 2 from Edit, 1 from Delete and
            ' 0 from Duplicate.
            BildBearbeiten(SplitContainerMain.Panel2.Controls(FormBestelluebersicht), 2)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDel.Click
        Try
            BildBearbeiten(SplitContainerMain.Panel2.Controls(FormBestelluebersicht), 1)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub mnuImageDuplicate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImageDuplicate.Click
        Try
            BildBearbeiten(SplitContainerMain.Panel2.Controls(FormBestelluebersicht), 0)
        Catch ex As Exception
        End Try
    End Sub

End Class
