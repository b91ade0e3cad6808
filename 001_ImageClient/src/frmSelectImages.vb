' Lets the user browse folders in a tree, shows the pictures of the chosen folder as thumbnail
' panels, and marks images with a product, format and print count for an order. A folder click
' goes through FillThumbnail: GetDirectoryFiles appends the folder's files to the shared pwImages
' array and records their index range in pwDirectories, then CreateThumbnails builds one empty
' panel per image on the UI thread. A timer then hands panel positions one by one to two
' background workers, which create the thumbnails; their completion handlers put the bitmaps into
' the panels. The CancleCreateThumb flag stops this chain when the folder changes or the form is
' left.
Option Strict Off

Imports Leadtools
Imports Leadtools.Codecs
Imports Leadtools.ImageProcessing.Color
Imports Leadtools.ImageProcessing
Imports System
Imports System.IO
Imports System.Math
Imports System.Threading
Imports System.ComponentModel
Imports System.Windows.Forms


Public Class frmSelectImages
    ''' <summary>
    ''' Working references to the controls of the thumbnail panel being built. CreateThumbnails
    ''' reassigns them for each image, so after the loop they point only at the last panel.
    ''' </summary>
    Private Panel1Thumb As Panel
    Private mThumbPicBox As PictureBox
    Private mChkSelected As CheckBox
    Private mlblProduct As Label
    Private mlblNoOfPrints As Label
    ''' <summary>
    ''' Side length of the square picture box. Together with mSelectImageWidth and
    ''' mSelectImageHeight it fixes the layout: a 116 x 116 picture at (2,2), the checkbox at top
    ''' 120 and the labels at top 138, all inside a 116 x 160 panel.
    ''' </summary>
    Private mThumbSize As Integer = 116
    Private mSelectImageWidth As Integer = 116
    Private mSelectImageHeight As Integer = 160
    ''' <summary>
    ''' Background of the panel and checkbox for images that are large enough; undersized images get
    ''' a red panel instead.
    ''' </summary>
    Private THUMBBACKCOLOR As System.Drawing.Color = System.Drawing.Color.LightGray
    ''' <summary>
    ''' Zero-based panel position that worker 1 is handling; it is set in that worker's DoWork and
    ''' read again in its RunWorkerCompleted.
    ''' </summary>
    Private ThumbIndex1 As Integer
    ''' <summary>
    ''' Zero-based panel position that worker 2 is handling, used the same way as ThumbIndex1.
    ''' </summary>
    Private ThumbIndex2 As Integer
    ''' <summary>
    ''' Number of panel positions the timer has already handed to a worker. It is reset to 0 for
    ''' each folder, and the next position passed is ThumbIndex0 + 1, which is one-based.
    ''' </summary>
    Private ThumbIndex0 As Integer
    ''' <summary>
    ''' Slot in pwDirectories of the folder being shown, or -1 when GetDirectoryFiles found no
    ''' images. The select buttons and the workers read the image range of the current folder from
    ''' this slot.
    ''' </summary>
    Private pwDirectoriesIndex As Integer
    ''' <summary>
    ''' pwImages index and panel position of the thumbnail the mouse last entered; the shared
    ''' context menu acts on this image.
    ''' </summary>
    Private ltooltipPWwindex As Integer
    Private ltooltipThumbindex As Integer
    ''' <summary>
    ''' When True, the timer stops handing out positions, both workers are cancelled, and the
    ''' completion handlers drop their results. It is set on a folder click, when the form is left
    ''' and on any worker or timer error, and cleared by FillThumbnail once the new panels exist.
    ''' </summary>
    Private CancleCreateThumb As Boolean

    ' Form einstellungen
    Private Sub Form2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Colors come from the shared color settings, and the splitter between tree and thumbnails
        ' is fixed at 260 pixels.
        Try
            Me.BackColor = gBackcolor
            SplitContainerAuswahl.BackColor = gBackcolor
            SplitContainerAuswahl.Panel1.BackColor = gBackcolor
            SplitContainerAuswahl.Panel2.BackColor = gBackcolor
            SplitContainer1.BackColor = gBackcolor
            SplitContainer1.Panel1.BackColor = gBackcolor
            SplitContainer1.Panel2.BackColor = gBackcolor
            SplitContainerThumbMain.BackColor = gBackcolor
            SplitContainerThumbMain.Panel1.BackColor = gBackcolor
            SplitContainerThumbMain.Panel2.BackColor = gBackcolor
            SplitContainerAuswahl.SplitterDistance = 260

            ' An exception in this inner block skips the rest of it, but the caption setup in the
            ' next block still runs.
            Try
                lblFormat.ForeColor = gTextFeldColor
                lblAnzahl.ForeColor = gTextFeldColor
                lblProduktgruppe.ForeColor = gTextFeldColor
                lblKategorie.ForeColor = gTextFeldColor
                chkFit.ForeColor = gTextFeldColor
                GroupBox1.BackColor = gBackcolor
                GroupBox1.ForeColor = gTextFeldColor
                panelProgress.Visible = False
                panelProgress.BackColor = gHeaderBackColorColor
                lblProgress.ForeColor = gHeaderTextColor

                ' Setting the text of cboProduktgruppe to the first group selects it, and its
                ' SelectedIndexChanged handler then fills categories and formats. When the product
                ' XML has no group, the group and category controls are hidden and formats are
                ' read for products that have neither a group nor a category attribute.
                SetProduktgruppe()
                If cboProduktgruppe.Items.Count = 0 Then
                    lblProduktgruppe.Visible = False
                    cboProduktgruppe.Visible = False
                    cboKategorie.Visible = False
                    lblKategorie.Visible = False
                    SetFormat("", "", "")
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try

        Try
            ' Each caption is passed to SetClientText together with a key path under
            ' /ClientText/Client; every message on this form follows the same pattern.
            SetClientText(Me.lblAnzahl.Text, "/ClientText/Client/NoOfPrints")
            SetClientText(Me.lblFormat.Text, "/ClientText/Client/Format")
            SetClientText(Me.lblKategorie.Text, "/ClientText/Client/Category")
            SetClientText(Me.chkFit.Text, "/ClientText/Client/Fit")
            SetClientText(Me.lblProduktgruppe.Text, "/ClientText/Client/Productgroup")
            SetClientText(Me.GroupBox1.Text, "/ClientText/Client/SelectFormat")
            SetClientText(Me.lblProgress.Text, "/ClientText/Client/SelectProgress")
            SetClientText(Me.cmdSelectAll.Text, "/ClientText/Client/SelectSelectAll")
            SetClientText(Me.cmdDeselectAll.Text, "/ClientText/Client/SelectDeselect")
            SetClientText(Me.cmdGotoBestellung.Text, "/ClientText/Client/SelectContinue")
            ' The fit option is offered only when the kiosk settings enable FitFill. While hidden,
            ' chkFit keeps its designer state, and that state is still copied into each image that
            ' is selected.
            If classKioskSettings.GeneralSettings.MainFlags.FitFill = False Then
                chkFit.Visible = False
            End If
        Catch
        End Try
    End Sub
    ' Laufwerk verfügbar ?
    Public Function IsDriveReady(ByVal sDrive As String) As Boolean
        Try
            ' Drive A is reported as not ready without querying it. For any other path
            ' DriveInfo.IsReady decides, and an invalid path or any exception counts as not ready.
            If sDrive.ToLower = "a:\" Then Return False
            Return (New DriveInfo(sDrive).IsReady)
        Catch ex As Exception
            Return False
        End Try
    End Function
    ' Laufwerk füllen
    Private Sub fillDrive()
        ' Rebuilds the tree roots in this order: the user's Pictures folder, the Documents folder,
        ' then every logical drive that is ready. Each root gets at most one child, named after
        ' its first subfolder, only so that the tree shows an expand marker; BeforeExpand replaces
        ' these children with the real folder list.
        Try
            Dim iDrive As Integer
            Dim nNode As Integer
            Dim Drives() As DriveInfo
            Dim sDrive As String
            Dim nODE As TreeNode
            Dim eDIRI As DirectoryInfo
            Dim strPath As String
            With Me
                iDrive = 0
                nNode = 0
                ' DriveInfo.GetDrives and GetLogicalDrives are read as parallel lists, so nNode
                ' must count every drive, ready or not, for Drives(nNode) to describe sDrive.
                Drives = DriveInfo.GetDrives()
                .ExplorerTree.Nodes.Clear()
                Try
                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.MyPictures)
                    ' Tag keeps the folder path because the text is replaced by a display caption;
                    ' Read_Directory and the click handler read the folder from Tag.
                    nODE = ExplorerTree.Nodes.Add(strPath)
                    nODE.Tag = strPath
                    nODE.Text = "Bilder"
                    SetClientText(nODE.Text, "/ClientText/Client/SelectMyPictures")
                    Try
                        For Each eDIRI In (New DirectoryInfo(strPath).GetDirectories)
                            nODE.Nodes.Add(eDIRI.Name)
                            Exit For
                        Next
                    Catch
                    End Try
                Catch
                End Try

                Try
                    strPath = System.Environment.GetFolderPath(Environment.SpecialFolder.Personal)
                    nODE = ExplorerTree.Nodes.Add(strPath)
                    nODE.Tag = strPath
                    nODE.Text = "Dokumente"
                    SetClientText(nODE.Text, "/ClientText/Client/SelectMyDocuments")
                    Try
                        For Each eDIRI In (New DirectoryInfo(strPath).GetDirectories)
                            nODE.Nodes.Add(eDIRI.Name)
                            Exit For
                        Next
                    Catch
                    End Try
                Catch
                End Try

                For Each sDrive In System.Environment.GetLogicalDrives
                    If IsDriveReady(sDrive) = True Then
                        iDrive = iDrive + 1
                        Dim sDriveTyp As String
                        sDriveTyp = Drives(nNode).DriveType.ToString
                        ' Key and text are the drive root, such as C:\, and the drive type name,
                        ' such as Fixed or Removable, is used as the image key for both the normal
                        ' and the selected state.
                        nODE = ExplorerTree.Nodes.Add(sDrive, sDrive, sDriveTyp, sDriveTyp)
                        nODE.Tag = sDrive
                        Try
                            For Each eDIRI In (New DirectoryInfo(sDrive).GetDirectories)
                                nODE.Nodes.Add(eDIRI.Name)
                                Exit For
                            Next
                        Catch
                        End Try
                    End If
                    ' Counted outside the IsDriveReady check so that nNode stays aligned with the
                    ' GetDrives list.
                    nNode = nNode + 1
                Next
            End With
        Catch
        End Try
    End Sub
    ' Treeview öffnen und zu akt. ordner gehen
    Private Sub Recursive(ByVal n As TreeNode)
        ' Walks down from n along the path parts stored in cboOrdner. For each child, the parts
        ' from index 1 on are compared with the child's text, ignoring case. The first matching
        ' child is selected and expanded; expanding raises BeforeExpand, so Read_Directory loads
        ' its real subfolders, and the search then continues inside that child. Part 0, the drive,
        ' is skipped because CallRecursive has already matched it.
        Try
            With Me
                Dim node As TreeNode
                Dim suchen As Boolean = False
                For Each node In n.Nodes
                    For i As Integer = 1 To .cboOrdner.Items.Count - 1
                        If StrConv(.cboOrdner.Items.Item(i), VbStrConv.Lowercase) = StrConv(node.Text, VbStrConv.Lowercase) Then
                            suchen = True
                            With .ExplorerTree
                                .SelectedNode = node
                                .Select()
                            End With
                            node.Expand()
                            Recursive(node)
                            Exit For
                        End If
                    Next
                    ' Only the first matching child is followed; the outer loop stops once this
                    ' level has a match.
                    If suchen = True Then Exit For
                Next
            End With
        Catch ex As Exception
            ' Errors while walking the tree are shown to the user, whereas most handlers on this
            ' form swallow or only log them.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub
    ' Treeview öffnen und zu akt. ordner gehen
    Public Sub CallRecursive(ByVal aTreeView As TreeView, ByVal searchstr As String)
        ' Runs only for a folder that exists. The path is split at backslashes and the empty parts
        ' are dropped, so C:\Fotos\Urlaub\ gives C:, Fotos and Urlaub; these parts become the
        ' items of cboOrdner, which serves as the search list for Recursive.
        Try
            If My.Computer.FileSystem.DirectoryExists(searchstr) = True Then
                Dim node As TreeNode
                With Me.cboOrdner
                    .Items.Clear()
                    Dim zaehler As Integer = -1
                    Dim teile() As String = Split(searchstr, "\")
                    ' zaehler is the write position: non-empty parts are moved forward, then ReDim
                    ' Preserve cuts the array to zaehler + 1 entries, which is 3 in the example.
                    For i As Integer = 0 To teile.Length - 1
                        If teile(i) <> "" Then
                            zaehler += 1
                            teile(zaehler) = teile(i)
                        End If
                    Next
                    ReDim Preserve teile(zaehler)
                    For i As Integer = 0 To UBound(teile)
                        .Items.Add(teile(i))
                    Next
                    ' The whole tree is collapsed first, and redrawing is suspended while nodes
                    ' are expanded and loaded.
                    aTreeView.BeginUpdate()
                    aTreeView.CollapseAll()
                    Try
                        For Each node In aTreeView.Nodes
                            ' Root nodes are matched by drive text: the first part plus a
                            ' backslash, such as c:\, against a root such as C:\, both in lower
                            ' case. The Pictures and Documents roots carry a display caption as
                            ' their text, so they are not matched here.
                            If StrConv(.Items.Item(0).ToString & "\", VbStrConv.Lowercase) = StrConv(node.Text, VbStrConv.Lowercase) Then
                                node.Expand()
                                Recursive(node)
                                Exit For
                            End If
                        Next
                    Catch ex As Exception
                    End Try
                End With
                ' EndUpdate sits outside the inner Try, so painting resumes even when the search
                ' failed.
                aTreeView.EndUpdate()
            End If
        Catch
        End Try
    End Sub
    ' Before Expand wird ausgelöst
    Private Sub trvVerzeichnis_BeforeExpand(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles ExplorerTree.BeforeExpand
        ' Folders are loaded lazily: each expansion reads the node's folder from disk again and
        ' replaces its placeholder or earlier children.
        Try
            Dim Knoten As TreeNode = e.Node
            Read_Directory(Knoten)
        Catch
        End Try
    End Sub
    ' Treeview füllen
    Private Sub Read_Directory(ByVal Knoten As TreeNode)
        ' Every node built by fillDrive or by this method holds its full folder path in Tag. The
        ' placeholder children have no Tag, but they are removed before they could ever be
        ' expanded.
        Try
            Dim DIR As New System.IO.DirectoryInfo(CStr(Knoten.Tag))
            Me.ExplorerTree.BeginUpdate()
            Knoten.Nodes.Clear()
            Try
                Me.Cursor = Cursors.WaitCursor
                '2= untergeordnete Ordner auf Laufwerk oder  Ordner ermitteln
                Dim TE As String
                ' Folders whose attributes include Hidden or System are skipped. The check looks
                ' for those names, case-sensitively, in the text form of the attribute flags, for
                ' example "Hidden, Directory".
                For Each UO As System.IO.DirectoryInfo In DIR.GetDirectories
                    TE = UO.Attributes.ToString
                    If (InStr(TE, "Hidden", CompareMethod.Binary) > 0) Or (InStr(TE, "System", CompareMethod.Binary) > 0) Then Continue For
                    Dim NEU As TreeNode = Knoten.Nodes.Add(UO.Name)
                    ' The new node keeps its full path in Tag, so that its own expansion and a
                    ' click on it can find the folder.
                    NEU.Tag = UO.FullName
                    Try
                        ' One dummy child is added when the subfolder has a subfolder of its own,
                        ' so the tree shows an expand marker. Its text is never used, because the
                        ' next expansion clears it. A folder that cannot be read gets no marker.
                        For Each UO2 As System.IO.DirectoryInfo In New System.IO.DirectoryInfo(UO.FullName).GetDirectories
                            NEU.Nodes.Add(DIR.Name)
                            Exit For
                        Next
                    Catch
                    End Try
                Next
            Catch
            End Try
            ' EndUpdate and the normal cursor are restored after the inner block, also when
            ' listing the folder failed.
            ExplorerTree.EndUpdate()
            Me.Cursor = Cursors.Default
        Catch
        End Try
    End Sub
    ' Treeview auswählen
    Private Sub trvVerzeichnis_NodeMouseClick(ByVal sender As Object, _
      ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles ExplorerTree.NodeMouseClick
        Me.Cursor = Cursors.WaitCursor
        Try
            ' The flag is raised before the panels are replaced, so the timer stops handing out
            ' positions and results of running workers are not attached to the new panels.
            ' FillThumbnail clears the flag once the new panels exist.
            Me.CancleCreateThumb = True

            Dim Knoten As TreeNode = e.Node
            Dim DIR As New System.IO.DirectoryInfo(CStr(Knoten.Tag))
            ' The chosen folder becomes the shared current folder, which is opened again the next
            ' time the form is shown.
            aktOrdner = DIR.FullName
            FillThumbnail(aktOrdner)
            panelProgress.Visible = False
        Catch ex As Exception
            ' Errors here are shown to the user; the cursor is reset after the Try in both cases.
            MessageBox.Show(ex.Message, "Fehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        Me.Cursor = Cursors.Default
    End Sub
    ' Thumbnail füllen
    Private Sub FillThumbnail(ByVal tmpOrder As String)
        ' Shows one folder: it looks up or registers the folder's images, builds their empty
        ' panels, then starts the timer that fills the panels through the background workers. The
        ' folder is also stored as the customer's image path.
        Try
            Dim i As Integer
            Try
                ClearControl(Me.FlowLayoutPanel1)
            Catch ex As Exception
                MainExeptionLog(Me.Name + " FlowLayoutPanel1 Dispose Exception", ex.ToString())
            End Try
            classCustomerInternalSettings.CustomerSettings.ImagePath = tmpOrder
            ' The collection is emptied here as well, whatever ClearControl left in it.
            Me.FlowLayoutPanel1.Controls.Clear()
            panelProgress.BringToFront()
            ' Only the Selected flag of every image loaded so far is cleared. HasProduct, the
            ' product and the print count stay, and AddThumbnail shows the format and count again
            ' for images that still have HasProduct.
            For i = 0 To MaxpwImagesIndex - 1
                pwImages(i).Selected = False
            Next
            Me.lblThumbHeader.Text = ""
            ' GetDirectoryFiles returns the pwDirectories slot of the folder, reusing the slot of
            ' a folder seen before, or -1 when the folder holds no matching image.
            pwDirectoriesIndex = GetDirectoryFiles(tmpOrder, ".jpg;.bmp;.jpeg;.tiff")
            If pwDirectoriesIndex >= 0 Then
                Dim strtext As String = "Anzahl Bilder: "
                SetClientText(strtext, "/ClientText/Client/SelectNoOfImages")
                ' The image count is the size of the slot's range: for Von 40 and Bis 44 the
                ' header shows 5.
                Me.lblThumbHeader.Text = strtext + (pwDirectories(pwDirectoriesIndex).BisPwImagesOrder - pwDirectories(pwDirectoriesIndex).VonPwImagesOrder + 1).ToString
                ' The panel area is hidden and undocked while the panels are built, and the tree
                ' is disabled so that no other folder can be clicked in the meantime.
                Me.FlowLayoutPanel1.Visible = False
                Me.FlowLayoutPanel1.Dock = DockStyle.None
                Me.ExplorerTree.Enabled = False
                ProgressBar1.Value = ProgressBar1.Minimum
                ' Centers the progress panel in the thumbnail area. For an area 800 pixels wide
                ' and a panel 300 pixels wide, Left becomes (800 - 300) / 2 = 250; with Option
                ' Strict Off the Double result is converted back to Integer.
                Me.panelProgress.Left = (Me.SplitContainerThumbMain.Panel1.Width - Me.panelProgress.Width) / 2
                Me.panelProgress.Top = (Me.SplitContainerThumbMain.Panel1.Height - Me.panelProgress.Height) / 2
                Me.panelProgress.Visible = True
                Me.panelProgress.BringToFront()
                ' DoEvents and a short pause let the progress panel paint before the long
                ' CreateThumbnails loop starts.
                Application.DoEvents()
                System.Threading.Thread.Sleep(100)
                CreateThumbnails(pwDirectories(pwDirectoriesIndex).VonPwImagesOrder, pwDirectories(pwDirectoriesIndex).BisPwImagesOrder)
                Me.FlowLayoutPanel1.Visible = True
                Me.FlowLayoutPanel1.Dock = DockStyle.Fill
                Me.ExplorerTree.Enabled = True
                ' The flag is cleared only now, after the panels of the new folder exist, because
                ' the worker handlers index into those panels.
                Me.CancleCreateThumb = False
                ' Workers still busy from the previous folder are asked to stop. The wait below
                ' polls every 100 ms and gives up after 26 rounds, about 2.6 seconds; their DoWork
                ' then reports Cancel and the result is dropped.
                If BackgroundWorkerCreateThumb1.IsBusy = True Then BackgroundWorkerCreateThumb1.CancelAsync()
                If BackgroundWorkerCreateThumb2.IsBusy = True Then BackgroundWorkerCreateThumb2.CancelAsync()
                i = 0
                While (BackgroundWorkerCreateThumb1.IsBusy = True) Or (BackgroundWorkerCreateThumb2.IsBusy = True)
                    System.Threading.Thread.Sleep(100)
                    i += 1
                    If i > 25 Then Exit While
                End While
                ' Dispatch starts again at the first panel; the timer's first tick hands position
                ' 1 to a free worker.
                ThumbIndex0 = 0
                timerCreateThumb.Start()
                cmdDeselectAll.Enabled = True
                cmdSelectAll.Enabled = True
            Else
                ' A folder without images has nothing to select, so both bulk buttons are
                ' disabled.
                cmdDeselectAll.Enabled = False
                cmdSelectAll.Enabled = False
            End If
            panelProgress.Visible = False
        Catch
        End Try
    End Sub
    ' Auswahlstatus des Thumbnails setzen
    Private Sub SetThumbSelectStatus(ByVal chkThumb As CheckBox, ByVal lpwImagesOrder As Integer)
        ' The checkbox only mirrors the Selected flag of pwImages(lpwImagesOrder); the data in
        ' pwImages is what counts.
        Try
            chkThumb.Checked = pwImages(lpwImagesOrder).Selected
        Catch ex As Exception
            MainExeptionLog(Me.Name + " AddPanel Exception", ex.ToString())
        End Try
    End Sub
    ' Produktanzeige des Thumbnails setzen
    Private Sub SetThumbProdukt(ByVal pLabel As System.Windows.Forms.Label, ByVal Value As String, ByVal bVisible As Boolean)
        ' Value is a String; callers also pass the Integer print count, which Option Strict Off
        ' converts to text.
        Try
            pLabel.Text = Value
            pLabel.Visible = bVisible
        Catch ex As Exception
            MainExeptionLog(Me.Name + " AddPanel Exception", ex.ToString())
        End Try
    End Sub
    ' Click-Event auslösen von thumb
    Private Sub Thumb_Click(ByVal sender As Object, ByVal e As EventArgs)
        ' Shared by the picture box and the checkbox of each panel. Name holds the panel's
        ' position in FlowLayoutPanel1 and Tag holds the pwImages index. Both were made with Str
        ' and so start with a space, which the conversion to Integer accepts; for the third image
        ' of a folder starting at 40, Name is " 2" and Tag is " 42".
        Try
            Dim index As Integer = sender.name
            Dim i As Integer = sender.Tag
            ' Is height at least 500 ? no --> Image is too small for printing
            Dim strMsg As String
            ' Images whose width or height is below MINIMAGESIZE cannot be chosen; their size is
            ' shown instead and nothing else changes.
            If pwImages(i).Height < MINIMAGESIZE Or pwImages(i).Width < MINIMAGESIZE Then
                strMsg = "Das Bild hat eine zu geringe Auflösung. Bitte wählen Sie ein anderes aus. Auflösung:"
                SetClientText(strMsg, "/ClientText/Client/SelectImagesToSmall")
                MsgBox(strMsg + " (" & pwImages(i).Width & "x" & pwImages(i).Height & ")")
            Else
                Dim lSelected As Boolean
                ' A click toggles the selection. A selected image loses its product, print count,
                ' rotation and fit setting. An unselected image takes the format, category and
                ' product group as set in the controls below, plus the product ID from
                ' GetProduktID, the count and the fit choice.
                If pwImages(i).Selected = True Then
                    pwImages(i).Selected = False
                    pwImages(i).HasProduct = False
                    pwImages(i).Produkt.Formatname = ""
                    pwImages(i).Produkt.ProduktID = ""
                    pwImages(i).NoOfPrintsPerImage = 0
                    pwImages(i).Rotate = 0
                    pwImages(i).fit = False
                    lSelected = False
                Else
                    pwImages(i).Selected = True
                    pwImages(i).Produkt.Formatname = Me.cboFormat.Text
                    pwImages(i).Produkt.Kategorie = Me.cboKategorie.Text
                    pwImages(i).Produkt.Produktgruppe = Me.cboProduktgruppe.Text
                    pwImages(i).Produkt.ProduktID = GetProduktID(Me.cboProduktgruppe.Text, Me.cboKategorie.Text, Me.cboFormat.Text)
                    ' numAnzahl.Value is a Decimal; Convert.ToInt32 rounds it to the nearest
                    ' integer, with halves going to the even number.
                    pwImages(i).NoOfPrintsPerImage = Convert.ToInt32(Me.numAnzahl.Value)
                    pwImages(i).HasProduct = True
                    pwImages(i).fit = Me.chkFit.Checked
                    lSelected = True
                End If
                ' CreateThumbnails fixes the child order of every panel: 0 is the checkbox, 1 the
                ' picture box, 2 the format label and 3 the count label. Setting the checkbox from
                ' the data also undoes the toggle that a checkbox click made on its own before
                ' this handler ran.
                SetThumbSelectStatus(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(0), System.Windows.Forms.CheckBox), i)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(2), System.Windows.Forms.Label), pwImages(i).Produkt.Formatname, lSelected)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(3), System.Windows.Forms.Label), pwImages(i).NoOfPrintsPerImage, lSelected)
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name + " Thumb_Click Exception", ex.ToString())
        End Try
    End Sub
    ' Click-Event auslösen doupleclick
    Private Sub Thumb_DoubleClick(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A double click opens the full image of the pwImages entry named by Tag.
            Dim i As Integer = sender.Tag
            ShowVollbild(i)
        Catch ex As Exception
            MainExeptionLog(Me.Name + " Thumb_Click Exception", ex.ToString())
        End Try
    End Sub
    ' Welches bild ist focused
    Private Sub thumb_enter(ByVal sender As Object, ByVal e As EventArgs)
        ' The shared context menu has no link to a particular panel, so the last picture the mouse
        ' entered decides which image the remove and full-view menu items act on. Tag gives the
        ' pwImages index and Name gives the panel position.
        ltooltipPWwindex = sender.Tag
        ltooltipThumbindex = sender.name
    End Sub
    ' neue thumbnails erstellen
    Private Sub CreateThumbnails(ByVal VonPwImagesOrder As Integer, ByVal bisPwImagesOrder As Integer)
        ' Builds one panel per pwImages entry from VonPwImagesOrder to bisPwImagesOrder, in that
        ' order, so panel position p holds image Von + p. The picture boxes stay empty here; the
        ' workers create the images later. Width and height read from the file decide whether an
        ' image may be ordered.
        Try
            Dim codecs As RasterCodecs = New RasterCodecs
            Dim i As Integer
            Dim info As CodecsImageInfo
            Dim strTooltip As String = ""
            ' The logged value is Bis - Von, which is one less than the number of images.
            MainExeptionLog(Me.Name + " CreateThumbnails", "Start: " & (bisPwImagesOrder - VonPwImagesOrder).ToString)
            ' The progress bar runs over the pwImages indexes, so Value = i needs no conversion.
            ProgressBar1.Minimum = VonPwImagesOrder
            ProgressBar1.Maximum = bisPwImagesOrder

            For i = VonPwImagesOrder To bisPwImagesOrder
                Try
                    ' Thumb Panel erstellen .
                    mThumbPicBox = New PictureBox()
                    mChkSelected = New System.Windows.Forms.CheckBox
                    Panel1Thumb = New System.Windows.Forms.Panel
                    mlblProduct = New System.Windows.Forms.Label
                    mlblNoOfPrints = New System.Windows.Forms.Label
                    ' thumbsize
                    Panel1Thumb.Width = mSelectImageWidth
                    Panel1Thumb.Height = mSelectImageHeight
                    Panel1Thumb.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                    Panel1Thumb.BackColor = THUMBBACKCOLOR
                    strTooltip = ""
                    Try
                        ' Only image information is read here, not the pixels. When reading fails,
                        ' the entry keeps the Width and Height it already had and the error is
                        ' logged.
                        info = codecs.GetInformation(pwImages(i).SrcImagePath, True)
                        pwImages(i).Width = info.Width
                        pwImages(i).Height = info.Height
                        If pwImages(i).Height < MINIMAGESIZE Or pwImages(i).Width < MINIMAGESIZE Then
                            strTooltip = " Die Auflösung ist zu gering. Das Bild kann nicht bestellt werden"
                            SetClientText(strTooltip, "/ClientText/Client/SelectImagesToSmall1")
                        End If
                    Catch ex As Exception
                        MainExeptionLog(Me.Name + " CreateThumbnails codecs.GetInformation Exception", ex.ToString())
                    End Try
                    ' The tooltip shows the path and pixel size, plus the warning text for
                    ' undersized images.
                    ToolTip1.SetToolTip(mThumbPicBox, pwImages(i).SrcImagePath + " (" & pwImages(i).Width & "x" & pwImages(i).Height & ")" + strTooltip)
                    Panel1Thumb.BringToFront()
                    mChkSelected.BackColor = THUMBBACKCOLOR
                    mChkSelected.TextAlign = System.Drawing.ContentAlignment.TopLeft
                    ' The checkbox shows the file name as its caption. It sits below the picture
                    ' at top 120 (116 + 4), spans the full panel width, and has its box at the
                    ' right edge.
                    SetLabelProperties(mChkSelected, pwImages(i).CustomerFilename, mThumbSize + 4)
                    mChkSelected.Width = mSelectImageWidth
                    mChkSelected.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
                    mChkSelected.Enabled = True
                    mChkSelected.Checked = pwImages(i).Selected

                    mlblProduct.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                    mlblProduct.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
                    ' Both labels sit one pixel under the checkbox: 120 + 17 + 1 = 138. The format
                    ' label is 116 - 40 = 76 pixels wide; the count label starts at 76 and is 35
                    ' wide. Both stay hidden until the image has a product.
                    SetLabelProperties(mlblProduct, "", mChkSelected.Top + mChkSelected.Height + 1)
                    mlblProduct.Height = mChkSelected.Height
                    mlblProduct.Width = mChkSelected.Width - 40
                    mlblProduct.Visible = False
                    mlblProduct.ForeColor = gTextFeldColor
                    mlblProduct.BackColor = gBackcolor

                    mlblNoOfPrints.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                    mlblNoOfPrints.TextAlign = System.Drawing.ContentAlignment.MiddleRight
                    SetLabelProperties(mlblNoOfPrints, " ", mChkSelected.Top + mChkSelected.Height + 1)
                    mlblNoOfPrints.Left = mlblProduct.Width
                    mlblNoOfPrints.Height = mChkSelected.Height
                    mlblNoOfPrints.Width = 35
                    mlblNoOfPrints.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    mlblNoOfPrints.Text = "0"
                    mlblNoOfPrints.ForeColor = gTextFeldColor
                    mlblNoOfPrints.BackColor = gBackcolor
                    mlblNoOfPrints.Visible = False

                    ' Control Name weil bilder sortiert sind
                    mThumbPicBox.Name = Str(i - VonPwImagesOrder)
                    mThumbPicBox.Tag = Str(i)
                    mThumbPicBox.SizeMode = PictureBoxSizeMode.Zoom
                    mThumbPicBox.ContextMenuStrip = Me.Menü
                    Panel1Thumb.Name = mThumbPicBox.Name
                    Panel1Thumb.Tag = mThumbPicBox.Tag

                    mChkSelected.Name = mThumbPicBox.Name
                    mChkSelected.Tag = mThumbPicBox.Tag

                    ' select thumb by clicking
                    AddHandler mThumbPicBox.Click, AddressOf Thumb_Click
                    AddHandler mThumbPicBox.DoubleClick, AddressOf Thumb_DoubleClick
                    AddHandler mChkSelected.Click, AddressOf Thumb_Click
                    AddHandler mThumbPicBox.MouseEnter, AddressOf thumb_enter


                    'thumbnail position and size
                    mThumbPicBox.Top = 2
                    mThumbPicBox.Left = 2
                    mThumbPicBox.Width = mThumbSize
                    mThumbPicBox.Height = mThumbSize
                    mThumbPicBox.BorderStyle = BorderStyle.None
                    ' bei Image, das kleiner als 500 bei der höhe ist, Bildgröße ändern
                    If pwImages(i).Height < MINIMAGESIZE Or pwImages(i).Width < MINIMAGESIZE Then
                        mThumbPicBox.Top = 20
                        mThumbPicBox.Left = 20
                        mThumbPicBox.Width = mThumbSize - 36
                        mThumbPicBox.Height = mThumbSize - 36
                        Panel1Thumb.BackColor = System.Drawing.Color.Red

                    End If

                    ' addpanel, add mThumbPicBox picturebox and image caption
                    Panel1Thumb.Controls.Add(mChkSelected)
                    Panel1Thumb.Controls.Add(mThumbPicBox)
                    Panel1Thumb.Controls.Add(mlblProduct)
                    Panel1Thumb.Controls.Add(mlblNoOfPrints)
                    FlowLayoutPanel1.Controls.Add(Panel1Thumb)
                    ' DoEvents keeps the form and the progress bar responsive during the loop. An
                    ' error for one image is logged and the loop goes on with the next one.
                    Application.DoEvents()
                    ProgressBar1.Value = i
                Catch ex As Exception
                    MainExeptionLog(Me.Name + " CreateThumbnails Exception", ex.ToString())
                End Try
            Next
            MainExeptionLog(Me.Name + " CreateThumbnails", "Ende")
        Catch
        End Try
    End Sub
    ' Bild freigeben
    Private Function DisposelThumbs(ByVal Thumb As PictureBox) As Boolean
        ' Releases the bitmap of a picture box and clears the reference. A picture box without an
        ' image raises an exception, which is only logged.
        Try
            Thumb.Image.Dispose()
            Thumb.Image = Nothing
        Catch ex As Exception
            MainExeptionLog(Me.Name + " AddPanel Exception", ex.ToString())
        End Try
    End Function
    '  Caption Position setzen
    Private Sub SetLabelProperties(ByVal lbl As System.Windows.Forms.Control, ByVal strText As String, ByVal lbltop As Integer)
        ' Places a caption control at the left edge with the full panel width and a fixed height
        ' of 17 pixels, at the given top.
        Try
            lbl.Top = lbltop
            lbl.Text = strText
            lbl.Left = 0
            lbl.Width = mSelectImageWidth
            lbl.Height = 17
        Catch
        End Try
    End Sub
    ' Bild nachladen für hintergrundworker 1
    Private Sub BackgroundWorkerCreateThumb1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCreateThumb1.DoWork
        ' Runs on a worker thread for one panel. Positions outside 0 to Bis - Von are logged and
        ' skipped. Otherwise the pwImages index is read from the picture box Tag, and
        ' CreateThumbnail runs unless that entry already has its thumbnail, so a folder opened
        ' again reuses the earlier result.
        Dim lpwImagesIndex As Integer
        Try
            ' The position is the ThumbIndex0 that the timer handed over as the worker argument.
            ' RunWorkerCompleted reads ThumbIndex1 again to find the panel to fill.
            ThumbIndex1 = CInt(e.Argument) - 1
            If ThumbIndex1 < 0 Then
                MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb1_DoWork pwImagesIndex ungültig", ThumbIndex1.ToString)
                Exit Sub
            End If
            If ThumbIndex1 > pwDirectories(pwDirectoriesIndex).BisPwImagesOrder - pwDirectories(pwDirectoriesIndex).VonPwImagesOrder Then
                MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb1_DoWork pwImagesIndex ungültig", ThumbIndex1.ToString)
                Exit Sub
            End If
            lpwImagesIndex = Me.FlowLayoutPanel1.Controls.Item(ThumbIndex1).Controls.Item(1).Tag
            If pwImages(lpwImagesIndex).SrcImagePath.Length = 0 Then
                MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb1_DoWork pwImages(pwImagesIndex).DestinationPath.Length=0", "")
                Exit Sub
            End If
            ' ThumbCreated makes each image's thumbnail only once; the completion handler copies
            ' imThumbnailOrg in either case.
            If Not pwImages(lpwImagesIndex).ThumbCreated Then
                CreateThumbnail(lpwImagesIndex, pwImages(lpwImagesIndex).SrcImagePath)
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name + " AddThumbsToControl BackgroundWorkerCreateThumb1_DoWork ex", ex.ToString())
            MainExeptionLog(Me.Name + " AddThumbsToControl  BackgroundWorkerCreateThumb1_DoWork CancleCreateThumb ", "  index = " & ThumbIndex1.ToString)
            ' An error here ends the chain for this folder: the next timer tick sees the flag,
            ' cancels both workers and does not restart.
            Me.CancleCreateThumb = True
        Finally
            ' A run cancelled for another folder reports itself cancelled, so its result is
            ' dropped.
            e.Cancel = BackgroundWorkerCreateThumb1.CancellationPending
        End Try
    End Sub
    ' Fehlermeldung
    Private Sub BackgroundWorkerCreateThumb1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCreateThumb1.RunWorkerCompleted
        Try
            ' RunWorkerCompleted is raised on the UI thread, so the picture box is filled here.
            ' When CancleCreateThumb is set, or the run was cancelled for another folder, the
            ' result is not attached.
            If Me.CancleCreateThumb = True Or e.Cancelled Then Exit Sub
            ' The timer starts this worker only when it is not busy, so ThumbIndex1 still holds
            ' the position of the run that has just ended.
            AddThumbnail(CType(Me.FlowLayoutPanel1.Controls.Item(ThumbIndex1).Controls.Item(1), System.Windows.Forms.PictureBox), ThumbIndex1)
        Catch ex As Exception
            MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb1_RunWorkerCompleted BackgroundWorkerCreateThumb1_DoWork ex1", ex.ToString())
            MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb1_RunWorkerCompleted  BackgroundWorkerCreateThumb1_DoWork  ex1", "  index = " & ThumbIndex1.ToString)
            ' A failure while attaching the image stops further dispatch, just as a worker error
            ' does.
            Me.CancleCreateThumb = True
        End Try
    End Sub
    ' Bild nachladen für hintergrundworker 2
    Private Sub BackgroundWorkerCreateThumb2_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorkerCreateThumb2.DoWork
        Dim lpwImagesIndex As Integer
        Try
            ' The argument is the one-based position from the timer, so subtracting 1 gives the
            ' panel index; argument 1 means the first panel.
            ThumbIndex2 = CInt(e.Argument) - 1
            If ThumbIndex2 < 0 Then
                MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb2_DoWork pwImagesIndex ungültig", ThumbIndex2.ToString)
                Exit Sub
            End If
            ' The upper bound is the last panel position of the current folder; for a range 40 to
            ' 44 it is 4.
            If ThumbIndex2 > pwDirectories(pwDirectoriesIndex).BisPwImagesOrder - pwDirectories(pwDirectoriesIndex).VonPwImagesOrder Then
                MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb2_DoWork pwImagesIndex ungültig", ThumbIndex2.ToString)
                Exit Sub
            End If
            ' Same steps as in BackgroundWorkerCreateThumb1_DoWork; each worker gets its own
            ' position from the timer.
            lpwImagesIndex = Me.FlowLayoutPanel1.Controls.Item(ThumbIndex2).Controls.Item(1).Tag
            If pwImages(lpwImagesIndex).SrcImagePath.Length = 0 Then
                MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb2_DoWork pwImages(pwImagesIndex).DestinationPath.Length=0", "")
                Exit Sub
            End If
            If Not pwImages(lpwImagesIndex).ThumbCreated Then
                CreateThumbnail(lpwImagesIndex, pwImages(lpwImagesIndex).SrcImagePath)
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name + " AddThumbsToControl BackgroundWorkerCreateThumb2_DoWork ex", ex.ToString())
            MainExeptionLog(Me.Name + " AddThumbsToControl  BackgroundWorkerCreateThumb2_DoWork CancleCreateThumb ", "  index = " & ThumbIndex2.ToString)
            ' As in worker 1, an error raises the flag that ends dispatch for this folder.
            Me.CancleCreateThumb = True
        Finally
            ' A run cancelled for another folder reports itself cancelled, so its result is
            ' dropped.
            e.Cancel = BackgroundWorkerCreateThumb2.CancellationPending
        End Try
    End Sub
    ' Fehlermeldung
    Private Sub BackgroundWorkerCreateThumb2_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorkerCreateThumb2.RunWorkerCompleted
        Try
            ' Results are dropped after a folder change or a cancellation, just as for worker 1.
            If Me.CancleCreateThumb = True Or e.Cancelled Then Exit Sub
            AddThumbnail(CType(Me.FlowLayoutPanel1.Controls.Item(ThumbIndex2).Controls.Item(1), System.Windows.Forms.PictureBox), ThumbIndex2)
        Catch ex As Exception
            MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb2_RunWorkerCompleted BackgroundWorkerCreateThumb2_DoWork ex1", ex.ToString())
            MainExeptionLog(Me.Name + " BackgroundWorkerCreateThumb2_RunWorkerCompleted  BackgroundWorkerCreateThumb2_DoWork  ex1", "  index = " & ThumbIndex2.ToString)
            Me.CancleCreateThumb = True
        End Try
    End Sub
    ' Thumbnails hinzufügen
    Private Function AddThumbnail(ByVal Thumb As PictureBox, ByVal lThumbIndex As Integer) As Boolean
        ' A new Bitmap is made from imThumbnailOrg, so the picture box gets its own image object.
        ' For images that carry a product, the checkbox and both labels are brought in line with
        ' pwImages, which restores the marks when a folder is opened again.
        Try
            Dim lpwImagesIndex As Integer = Thumb.Tag
            ' übertrag thumbs
            Thumb.Image = New Bitmap(pwImages(lpwImagesIndex).imThumbnailOrg)
            If pwImages(lpwImagesIndex).HasProduct = True Then
                SetThumbSelectStatus(CType(Me.FlowLayoutPanel1.Controls.Item(lThumbIndex).Controls.Item(0), System.Windows.Forms.CheckBox), lpwImagesIndex)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(lThumbIndex).Controls.Item(2), System.Windows.Forms.Label), pwImages(lpwImagesIndex).Produkt.Formatname, True)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(lThumbIndex).Controls.Item(3), System.Windows.Forms.Label), pwImages(lpwImagesIndex).NoOfPrintsPerImage, True)
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name + " AddPanel Exception", ex.ToString())
        End Try
    End Function
    ' timecreate
    Private Sub timerCreateThumb_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timerCreateThumb.Tick
        ' The timer is stopped first so that no further tick arrives while this one decides; it is
        ' restarted only while positions remain.
        timerCreateThumb.Stop()
        Try
            ' With the flag set, both workers are told to cancel and the timer stays stopped; only
            ' FillThumbnail starts it again.
            If Me.CancleCreateThumb = True Then
                BackgroundWorkerCreateThumb1.CancelAsync()
                BackgroundWorkerCreateThumb2.CancelAsync()
                Exit Sub
            End If
            ' Dispatch continues while ThumbIndex0 is at most Bis - Von. For five images Bis - Von
            ' is 4, so ticks hand out positions 1 to 5; after the fifth, ThumbIndex0 is 5 and the
            ' chain ends without restarting the timer.
            If ThumbIndex0 <= pwDirectories(pwDirectoriesIndex).BisPwImagesOrder - pwDirectories(pwDirectoriesIndex).VonPwImagesOrder Then
                ' Worker 1 is preferred, and worker 2 gets the next position only while worker 1
                ' is busy. When both are busy, nothing is handed out and the tick only restarts
                ' the timer.
                If Not BackgroundWorkerCreateThumb1.IsBusy Then
                    ThumbIndex0 = ThumbIndex0 + 1
                    BackgroundWorkerCreateThumb1.RunWorkerAsync(ThumbIndex0)
                    timerCreateThumb.Start()
                    Exit Sub
                ElseIf Not BackgroundWorkerCreateThumb2.IsBusy Then
                    ThumbIndex0 = ThumbIndex0 + 1
                    BackgroundWorkerCreateThumb2.RunWorkerAsync(ThumbIndex0)
                End If
                timerCreateThumb.Start()
            End If
        Catch ex As Exception
            MainExeptionLog(Me.Name + "timerCreateThumb_Tick loadthumb", "index=" & ThumbIndex0.ToString & " " & ex.ToString())
            MainExeptionLog(Me.Name + "timerCreateThumb_Tick CancleCreateThumb", CancleCreateThumb.ToString)
            ' The timer is not restarted on this path, so dispatch ends until FillThumbnail runs
            ' again.
            CancleCreateThumb = True

        End Try
    End Sub
    ' Neue Bilder laden
    Public Function GetDirectoryFiles(ByVal strDirPath As String, ByVal strExtension As String) As Integer
        ' Returns the pwDirectories slot for strDirPath. A folder seen before is found by an
        ' exact, case-sensitive path comparison, and its slot is returned without reading the
        ' folder again.
        Dim i As Integer
        Dim rc As Integer = -1
        Dim lFileinfo As FileInfo
        Dim strExt, strName As String
        Try
            For i = 0 To maxDirectories - 1
                If strDirPath = pwDirectories(i).DirectoryName Then
                    Return i
                End If
            Next

        Catch ex As Exception
            MainExeptionLog("GetDirectoryFiles ex (strDirPath): ", ex.ToString)
        End Try
        Try
            ' Files are sorted by full path with the default string comparison, which fixes the
            ' order of images and panels.
            Dim strFiles() As String = Directory.GetFiles(strDirPath)
            Try
                Array.Sort(strFiles)
            Catch
            End Try
            Dim MaxpwImagesIndexStart As Integer = MaxpwImagesIndex

            For Each strName In strFiles
                ' pwImages holds at most MAX_ImagesOrder entries across all folders. When it is
                ' full, -1 is returned at once; the entries already added for this folder stay,
                ' but no slot records them.
                If MaxpwImagesIndex < MAX_ImagesOrder Then
                    Try
                        lFileinfo = New FileInfo(strName)
                        ' nur neue bilder
                        strExt = lFileinfo.Extension.ToLower
                        ' The extension is looked up as a substring of the list. So .jpg is found
                        ' in .jpg;.bmp;.jpeg;.tiff, and so is .tif, because it is part of .tiff.
                        ' Files without an extension are skipped.
                        If strExt <> "" And strExtension.ToLower.IndexOf(strExt) > -1 Then
                            pwImages(MaxpwImagesIndex).SrcImagePath = lFileinfo.FullName
                            pwImages(MaxpwImagesIndex).CustomerFilename = lFileinfo.Name
                            MaxpwImagesIndex += 1
                        End If
                    Catch ex As Exception
                        MainExeptionLog("GetDirectoryFiles (ex): ", ex.ToString)
                        MainExeptionLog("GetDirectoryFiles (strFileName): ", strName)
                    End Try
                Else
                    Return rc
                End If
            Next
            ' A slot is created only when at least one image was added: if MaxpwImagesIndex was 40
            ' before and is 45 after, the slot gets Von 40 and Bis 44. A folder without images is
            ' not recorded and is scanned again on each visit.
            If MaxpwImagesIndexStart < MaxpwImagesIndex Then
                pwDirectories(maxDirectories).VonPwImagesOrder = MaxpwImagesIndexStart
                pwDirectories(maxDirectories).BisPwImagesOrder = MaxpwImagesIndex - 1
                pwDirectories(maxDirectories).DirectoryName = strDirPath
                rc = maxDirectories
                maxDirectories = maxDirectories + 1
            End If
        Catch ex As Exception
            ' Errors while reading the folder are shown and logged; rc then stays -1 unless the
            ' slot had already been written.
            MsgBox(ex.Message)
            MainExeptionLog("GetDirectoryFiles ( ex Exists main): ", ex.ToString)

        End Try
        Return rc
    End Function
    ' Weiter zur Bestellübersicht  
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGotoBestellung.Click
        ' Before leaving the selection, when maxImagesOrder is 0, at least one loaded image, from
        ' any folder, must carry a product; otherwise a hint is shown and the form stays open.
        Try
            Dim lok As Boolean
            Dim i As Integer
            If maxImagesOrder = 0 Then
                For i = 0 To MaxpwImagesIndex - 1
                    If pwImages(i).HasProduct Then
                        lok = True
                        Exit For
                    End If
                Next

                If lok = False Then
                    Dim strMsg As String = "Sie haben bisher kein Bild für die Bestellung ausgewählt. Bitte wählen Sie unten das gewünschte Format und klicken anschließend auf die Bilder, die Sie bestellen möchten."
                    SetClientText(strMsg, "/ClientText/Client/SelectnoImagesSelected")
                    MsgBox(strMsg)
                    Exit Sub
                End If
            End If


            ' Busy workers are asked to cancel and given 500 ms each. The cancel flag set below
            ' also makes any later completion drop its result before the form is hidden.
            If Me.BackgroundWorkerCreateThumb1.IsBusy = True Then
                Me.BackgroundWorkerCreateThumb1.CancelAsync()
                Thread.Sleep(500)
            End If
        Catch
        End Try
        Try
            If Me.BackgroundWorkerCreateThumb2.IsBusy = True Then
                Me.BackgroundWorkerCreateThumb2.CancelAsync()
                Thread.Sleep(500)
            End If
        Catch
        End Try
        Try
            Me.CancleCreateThumb = True
            Me.Visible = False
        Catch
        End Try
    End Sub
    ' Alles auswählen
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        ' Applies the current format, category, product group, count and fit to every panel of the
        ' folder being shown. The pwImages index comes from the checkbox Tag, and undersized
        ' images are skipped.
        Try
            If pwDirectoriesIndex < 0 Then
                Exit Sub
            End If

            ' index is the panel position, which is used to reach the checkbox and both labels of
            ' the same panel.
            For index = 0 To Me.FlowLayoutPanel1.Controls.Count - 1
                Dim i As Integer = Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(0).Tag
                If pwImages(i).Height < MINIMAGESIZE Or pwImages(i).Width < MINIMAGESIZE Then
                    Continue For
                End If
                pwImages(i).Selected = True
                pwImages(i).Produkt.Formatname = Me.cboFormat.Text
                pwImages(i).Produkt.Kategorie = Me.cboKategorie.Text
                pwImages(i).Produkt.Produktgruppe = Me.cboProduktgruppe.Text
                pwImages(i).Produkt.ProduktID = GetProduktID(Me.cboProduktgruppe.Text, Me.cboKategorie.Text, Me.cboFormat.Text)
                pwImages(i).NoOfPrintsPerImage = Convert.ToInt32(Me.numAnzahl.Value)
                pwImages(i).HasProduct = True
                pwImages(i).fit = Me.chkFit.Checked
                SetThumbSelectStatus(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(0), System.Windows.Forms.CheckBox), i)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(2), System.Windows.Forms.Label), pwImages(i).Produkt.Formatname, True)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(3), System.Windows.Forms.Label), pwImages(i).NoOfPrintsPerImage, True)
            Next
        Catch
        End Try
    End Sub
    ' Alles abwählen
    Private Sub cmdDeselectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDeselectAll.Click
        ' Removes the product and count from every image of the folder being shown, undersized
        ' ones included. Unlike a single click, this leaves Rotate and fit at their current
        ' values.
        Try
            If pwDirectoriesIndex < 0 Then
                Exit Sub
            End If
            For index = 0 To Me.FlowLayoutPanel1.Controls.Count - 1
                Dim i As Integer = Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(0).Tag
                pwImages(i).Selected = False
                pwImages(i).Produkt.Formatname = ""
                pwImages(i).Produkt.ProduktID = ""
                pwImages(i).NoOfPrintsPerImage = 0
                pwImages(i).HasProduct = False
                SetThumbSelectStatus(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(0), System.Windows.Forms.CheckBox), i)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(2), System.Windows.Forms.Label), pwImages(i).Produkt.Formatname, False)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(index).Controls.Item(3), System.Windows.Forms.Label), pwImages(i).NoOfPrintsPerImage, False)
            Next
        Catch
        End Try
    End Sub
    ' Kontextmenu Bild entfernen
    Private Sub mnuEntfernen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEntfernen.Click
        ' Removes the product from the image the mouse last entered, if it has one, and hides its
        ' labels. The panel is found by the recorded position and the data by the recorded
        ' pwImages index.
        Try
            Dim lSelected As Boolean
            Dim pwImageIndex As Integer
            pwImageIndex = ltooltipPWwindex
            If pwImages(pwImageIndex).HasProduct = True Then
                pwImages(pwImageIndex).Selected = False
                pwImages(pwImageIndex).HasProduct = False
                pwImages(pwImageIndex).Produkt.Formatname = ""
                pwImages(pwImageIndex).Produkt.ProduktID = ""
                pwImages(pwImageIndex).NoOfPrintsPerImage = 0
                pwImages(pwImageIndex).Rotate = 0
                pwImages(pwImageIndex).fit = False
                lSelected = False

                SetThumbSelectStatus(CType(Me.FlowLayoutPanel1.Controls.Item(ltooltipThumbindex).Controls.Item(0), System.Windows.Forms.CheckBox), ltooltipPWwindex)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(ltooltipThumbindex).Controls.Item(2), System.Windows.Forms.Label), pwImages(ltooltipPWwindex).Produkt.Formatname, lSelected)
                SetThumbProdukt(CType(Me.FlowLayoutPanel1.Controls.Item(ltooltipThumbindex).Controls.Item(3), System.Windows.Forms.Label), pwImages(ltooltipPWwindex).NoOfPrintsPerImage, lSelected)
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Opens the full view for the image the mouse last entered, which is the one the context menu
    ''' was opened on.
    ''' </summary>
    Private Sub VollbildToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VollbildToolStripMenuItem.Click
        Try
            ShowVollbild(ltooltipPWwindex)
        Catch ex As Exception
        End Try
    End Sub
    ' Vollbild zeigen
    Private Sub ShowVollbild(ByVal pwImageIndex As Integer)
        ' Loads the full image with RasterCodecs into the viewer form, shows the form maximized
        ' and modal, and disposes the loaded image after the dialog closes. Any error, such as an
        ' unreadable file, is swallowed, and the cursor is reset in every case.
        Try
            MOUSEWAIT()
            Dim codecs As RasterCodecs = New RasterCodecs
            Dim lImageView As frmVollbild = New frmVollbild
            lImageView.Text = pwImages(pwImageIndex).CustomerFilename
            lImageView.ltBigThumb.Image = codecs.Load(pwImages(pwImageIndex).SrcImagePath)
            lImageView.WindowState = FormWindowState.Maximized
            lImageView.ShowDialog()
            lImageView.ltBigThumb.Image.Dispose()
        Catch ex As Exception
        End Try
        MOUSEDEFAULT()
    End Sub
    ' Form1 is visible -> formdaten neu aufnehmen
    Private Sub frmSelectImages_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Each time the form becomes visible, the tree is rebuilt, the last folder is opened again
        ' and its thumbnails are reloaded. Without a current folder, the root of the application
        ' path is used.
        If Me.Visible = True Then
            MOUSEWAIT()
            Try
                MainExeptionLog("filldrive", "")
                fillDrive()
                MainExeptionLog("CallRecursive", "")
                ' CallRecursive does nothing unless aktOrdner names an existing folder.
                CallRecursive(Me.ExplorerTree, aktOrdner)
                panelProgress.BringToFront()
                If IsNothing(aktOrdner) Then
                    aktOrdner = IO.Path.GetPathRoot(AppPath)
                End If
                FillThumbnail(aktOrdner)
                MainExeptionLog("CallRecursive", " fertig ")
            Catch ex As Exception
            End Try
            MOUSEDEFAULT()
        End If
    End Sub
    ' Produktgruppe füllen
    Private Sub SetProduktgruppe()
        ' Collects each distinct non-empty Produktgruppe attribute of the /Produkte/Produkt
        ' elements, compared without regard to case and kept in document order. The text is then
        ' set to the first group; with no group, Items(0) throws and the list stays empty.
        Try
            Dim bfound As Boolean
            Dim j As System.Int32
            Dim produktgruppe, kategorie, produkt, produktgruppe1 As String
            Dim ProduktgruppeNode As System.Xml.XmlNode
            Me.cboProduktgruppe.Items.Clear()
            For Each ProduktgruppeNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If ProduktgruppeNode.NodeType = System.Xml.XmlNodeType.Element Then
                    Dim attributes As System.Xml.XmlNamedNodeMap = ProduktgruppeNode.Attributes
                    produktgruppe = "" : kategorie = "" : produkt = ""
                    ' Attributes are read by name; a missing attribute leaves its variable empty.
                    For Each attribute As Object In attributes
                        Select Case attribute.Name
                            Case "Produktgruppe" : produktgruppe = attribute.value
                            Case "Kategorie" : kategorie = attribute.value
                            Case "ProduktName" : produkt = attribute.value
                        End Select
                    Next
                    bfound = False
                    For j = 0 To Me.cboProduktgruppe.Items.Count - 1
                        produktgruppe1 = CStr(Me.cboProduktgruppe.Items(j))
                        Try
                            If produktgruppe.Length > 0 Then
                                If produktgruppe.ToLower = produktgruppe1.ToLower Then
                                    bfound = True
                                    Exit For
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                    Next
                    If bfound = False Then
                        Try
                            If produktgruppe.Length > 0 Then
                                Me.cboProduktgruppe.Items.Add(produktgruppe)
                            End If
                        Catch
                        End Try
                    End If
                End If
            Next
            Me.cboProduktgruppe.Text = CStr(Me.cboProduktgruppe.Items.Item(0))
        Catch
        End Try
    End Sub
    ' Kategorie füllen
    Private Sub SetKategorie(ByVal Produktgruppe As String, ByVal AlteKategorie As String)
        ' Fills cboKategorie with the distinct non-empty categories of the products in the given
        ' group, ignoring case. AlteKategorie stays chosen when an exactly equal category is still
        ' listed; otherwise the first category is chosen. With no category, Items(0) throws and
        ' the list stays empty, which the caller uses to hide the category controls.
        Try
            Dim bfound As Boolean
            Dim j As System.Int32
            Dim lProduktgruppe, kategorie, produkt As String
            Dim ltsetKategorie As Boolean
            Dim KategorieNodeX As System.Xml.XmlNode
            Me.cboKategorie.Items.Clear()
            For Each KategorieNodeX In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If KategorieNodeX.NodeType = System.Xml.XmlNodeType.Element Then
                    Dim attributes As System.Xml.XmlNamedNodeMap = KategorieNodeX.Attributes
                    kategorie = "" : produkt = "" : lProduktgruppe = ""
                    For Each attribute As Object In attributes
                        Select Case attribute.Name
                            Case "Produktgruppe" : lProduktgruppe = attribute.value
                            Case "Kategorie" : kategorie = attribute.value
                            Case "ProduktName" : produkt = attribute.value
                        End Select
                    Next
                    Try
                        ' Compared in lower case; a product without a group attribute matches only
                        ' an empty Produktgruppe.
                        If lProduktgruppe.ToLower = Produktgruppe.ToLower And kategorie.Length > 0 Then
                            bfound = False
                            For j = 0 To Me.cboKategorie.Items.Count - 1
                                Try
                                    If kategorie.ToLower = Me.cboKategorie.Items(j).ToLower Then
                                        bfound = True
                                        Exit For
                                    End If
                                Catch ex As Exception
                                End Try
                            Next
                            If bfound = False Then
                                Me.cboKategorie.Items.Add(kategorie)
                                Try
                                    If AlteKategorie.Length > 0 Then
                                        If kategorie = AlteKategorie Then ltsetKategorie = True
                                    End If
                                Catch ex As Exception
                                End Try
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            ' The first category is set first and then, when the old category was found, replaced
            ' by it.
            Me.cboKategorie.Text = CStr(Me.cboKategorie.Items.Item(0))
            If Not ltsetKategorie Then
                Me.cboKategorie.Text = CStr(Me.cboKategorie.Items.Item(0))
            Else
                Me.cboKategorie.Text = AlteKategorie
            End If
        Catch ex As Exception
        End Try
    End Sub
    ' Format füllen
    Private Sub SetFormat(ByVal Produktgruppe As String, ByVal Kategorie As String, ByVal AltesFormat As String)
        ' Fills cboFormat with the distinct ProduktName values of products whose group and
        ' category both match, ignoring case. Empty arguments match products that lack those
        ' attributes, which is how the call with three empty strings works when no groups exist.
        ' AltesFormat stays chosen when it is listed; otherwise the first format is set.
        Try
            Dim bfound As Boolean
            Dim j As System.Int32
            Dim lProduktgruppe, lKategorie, produkt As String
            Dim ltsetFormat As Boolean

            Dim ProduktNode As System.Xml.XmlNode
            Me.cboFormat.Items.Clear()
            For Each ProduktNode In xdocProduktKategorie.SelectNodes("/Produkte/Produkt")
                If ProduktNode.NodeType = System.Xml.XmlNodeType.Element Then
                    Dim attributes As System.Xml.XmlNamedNodeMap = ProduktNode.Attributes
                    lKategorie = "" : produkt = "" : lProduktgruppe = ""
                    For Each attribute As Object In attributes
                        Select Case attribute.Name
                            Case "Produktgruppe" : lProduktgruppe = attribute.value
                            Case "Kategorie" : lKategorie = attribute.value
                            Case "ProduktName" : produkt = attribute.value
                        End Select
                    Next
                    Try
                        If lProduktgruppe.ToLower = Produktgruppe.ToLower Then
                            If lKategorie.ToLower = Kategorie.ToLower And produkt.Length > 0 Then
                                bfound = False
                                For j = 0 To Me.cboFormat.Items.Count - 1
                                    Try
                                        If produkt.ToLower = Me.cboFormat.Items(j).ToLower Then
                                            bfound = True
                                            Exit For
                                        End If
                                    Catch ex As Exception
                                    End Try
                                Next
                                If bfound = False Then
                                    Me.cboFormat.Items.Add(produkt)
                                    Try
                                        If AltesFormat.Length > 0 Then
                                            If produkt = AltesFormat Then ltsetFormat = True
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        End If
                    Catch ex As Exception
                    End Try
                End If
            Next
            If Not ltsetFormat Then
                Me.cboFormat.Text = CStr(Me.cboFormat.Items.Item(0))
            Else
                Me.cboFormat.Text = AltesFormat
            End If
        Catch ex As Exception
        End Try
    End Sub
    ' format reset nach wechsel produktgruppe
    Private Sub cboProduktgruppe_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboProduktgruppe.SelectedIndexChanged
        ' After a group change, categories and formats are rebuilt, keeping the previous category
        ' and format when the new group still offers them.
        Try
            Dim lAltesFormat As String
            Dim lAlteKategorie As String
            lAltesFormat = ""
            lAlteKategorie = ""
            Try
                lAltesFormat = Me.cboFormat.SelectedItem
                lAlteKategorie = Me.cboKategorie.SelectedItem
            Catch ex As Exception
            End Try
            If Me.cboProduktgruppe.SelectedItem.Length > 0 Then
                SetKategorie(Me.cboProduktgruppe.SelectedItem, Me.cboKategorie.SelectedItem)
                ' A group without categories hides the category controls, and formats are then
                ' read with an empty category.
                If Me.cboKategorie.Items.Count = 0 Then
                    Me.cboKategorie.Visible = False
                    Me.lblKategorie.Visible = False
                    lAlteKategorie = ""
                Else
                    Me.cboKategorie.Visible = True
                    Me.lblKategorie.Visible = True
                    lAlteKategorie = Me.cboKategorie.SelectedItem
                End If
            End If
            If IsNothing(lAlteKategorie) Then
                lAlteKategorie = Me.cboKategorie.SelectedItem
            End If
            ' SetFormat may already have run through the category change inside SetKategorie; this
            ' call builds the list again with the remembered format.
            SetFormat(Me.cboProduktgruppe.SelectedItem, lAlteKategorie, lAltesFormat)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A category change rebuilds the formats for the current group, keeping the chosen format when
    ''' it is still offered.
    ''' </summary>
    Private Sub cboKategorie_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboKategorie.SelectedIndexChanged
        Try
            If Me.cboKategorie.SelectedItem.Length > 0 Then
                SetFormat(Me.cboProduktgruppe.SelectedItem, Me.cboKategorie.SelectedItem, Me.cboFormat.SelectedItem)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A format change needs no action here, because the format is read from cboFormat.Text when an
    ''' image is selected.
    ''' </summary>
    Private Sub cboFormat_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboFormat.SelectedIndexChanged
    End Sub
End Class
