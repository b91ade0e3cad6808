Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Reflection
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Xml
Imports ImageClient
Imports Xunit

''' <summary>ImageClient: start gate, notice, splash, main window, choosing photos, full view (issue 4).</summary>
Public Class ImageClientStartTests

    ' ---- Start gate and main window: ImageClient.exe run as Start runs it ----

    <Fact>
    Public Sub WithoutNoticeTheSplashLeadsToTheMainWindowAndClosingDeletesTheProductFiles()
        Dim folder = ClientFolder("kunde@localhost", "")
        Dim client = StartProgram("ImageClient.exe", "1", folder)
        Try
            ' The splash must show first, then the main window and a window named after the branch
            ' page's address, and within five seconds the splash must be gone.
            Assert.True(WaitForWindow("^Fotolabor Muster Bestellsoftware", 30))
            Assert.True(WaitForWindow("^Foto Service Daldanor Bestellsoftware", 30))
            Assert.True(WaitForWindow("^http://localhost/renrotra$", 5))
            Assert.True(WaitFor(Function() ShownWindows("^Fotolabor Muster Bestellsoftware").Length = 0, 5))
            ' No window with the campaign heading may show when the campaign text is empty.
            Assert.Empty(ShownWindows("^Aktuelle Aktionen$"))
            ' The main window is closed as a window manager's close button would close it, and
            ' that must end the process within 15 seconds.
            CloseWindow("^Foto Service Daldanor Bestellsoftware")
            Assert.True(client.WaitForExit(15000))
            ' Closing removes the price, category and shipping files and keeps Filiale.xml; the
            ' expected array lines up with the file names by position.
            Assert.Equal({False, False, False, True}, {"pwPriceProducts.xml", "pwProductKategorie.xml", "pwVersandkostengruppe.xml", "Filiale.xml"}.Select(Function(f) File.Exists(Path.Combine(folder, f))))
        Finally
            If Not client.HasExited Then client.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CustomerWithoutEmailSeesTheDiscountNoticeAndOkLeadsToTheMainWindow()
        ' Nothing as e-mail writes no Customer.xml, and this case must show the first-order
        ' discount notice.
        Dim folder = ClientFolder(Nothing, "")
        Dim client = StartProgram("ImageClient.exe", "1", folder)
        Try
            Assert.True(WaitForWindow("^Ihre erste Bestellung", 30))
            ' Click returns False until the Ok button's window exists, and AndAlso then skips the
            ' one-second wait; the pair is retried for up to 20 seconds until a click is followed
            ' by the main window.
            Assert.True(WaitFor(Function() Click("^Ok$") AndAlso WaitForWindow("^Foto Service Daldanor Bestellsoftware", 1), 20))
        Finally
            If Not client.HasExited Then client.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub CustomerWithEmailSeesTheCampaignTextAndClosingTheNoticeEndsImageClient()
        Dim folder = ClientFolder("kunde@localhost", "Diese Woche Poster zum halben Preis")
        Dim client = StartProgram("ImageClient.exe", "1", folder)
        Try
            ' The campaign text written into Filiale.xml becomes a window's whole name, and the
            ' discount notice must not show for a customer with an e-mail.
            Assert.True(WaitForWindow("^Diese Woche Poster zum halben Preis$", 30))
            Assert.Empty(ShownWindows("^Ihre erste Bestellung"))
            ' Here closing this window, not the main window, must end the process.
            CloseWindow("^Bilderwerk Musterstadt Bestellsoftware")
            Assert.True(client.WaitForExit(15000))
        Finally
            If Not client.HasExited Then client.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub WithoutOrderNumberImageClientStartsStartAndEnds()
        ' Without a database start.exe stays at its message, so it can be found and ended here.
        Dim folder = CopyOfPrograms("Server=127.0.0.1;Port=1;Database=pwwebshop;Uid=x;Password=x;Connection Timeout=2")
        ' An empty argument list means no order number.
        Dim client = StartProgram("ImageClient.exe", "", folder)
        Try
            Assert.True(client.WaitForExit(30000))
        Finally
            If Not client.HasExited Then client.Kill()
        End Try
        ' RunningProgram also matches on the current folder, so only the start.exe launched from
        ' this copy is found and killed.
        Dim start = RunningProgram("start.exe", folder)
        Assert.NotNull(start)
        start.Kill()
    End Sub

    <Fact>
    Public Sub WithoutPriceProductsImageClientShowsItsMessageAndEnds()
        Dim folder = ClientFolder("kunde@localhost", "")
        ' The price file is removed after Start's files are written, so it is the only one
        ' missing.
        File.Delete(Path.Combine(folder, "pwPriceProducts.xml"))
        Dim client = StartProgram("ImageClient.exe", "1", folder)
        Try
            ' Mono names the message box's button window after its text, so a window named OK
            ' marks the message; the process must still be running while it shows.
            Assert.True(WaitForWindow("^OK$", 30))
            Assert.False(client.HasExited)
            Click("^OK$")
            Assert.True(client.WaitForExit(15000))
        Finally
            If Not client.HasExited Then client.Kill()
        End Try
    End Sub

    ' ---- frmSelectImages, in this process as the main window holds it ----

    <Fact>
    Public Sub BrowsingAFolderInTheTreeShowsItsPicturesAsThumbnailsAndTheirCount()
        ' LoadedClient makes a scratch folder current and loads the branch data into ImageClient's
        ' shared state inside this test process.
        Dim folder = LoadedClient()
        Dim photos = Directory.CreateDirectory(Path.Combine(folder, "Urlaub")).FullName
        Photo(photos, "a.jpg", 1200, 800, ImageFormat.Jpeg)
        Photo(photos, "b.bmp", 800, 600, ImageFormat.Bmp)
        Photo(photos, "c.tiff", 600, 900, ImageFormat.Tiff)
        ' A .txt file sits beside JPEG, BMP and TIFF pictures and must not be counted, so three
        ' pictures give three panels.
        File.WriteAllText(Path.Combine(photos, "d.txt"), "")
        Using form = SelectionOn(folder)
            ClickFolder(form, photos)
            Dim panels = Thumbnails(form)
            Assert.Equal("Anzahl Bilder: 3", form.lblThumbHeader.Text)
            ' Each panel holds the file name in its first control and the thumbnail in its second,
            ' and the names come back in alphabetical order.
            Assert.Equal({"a.jpg", "b.bmp", "c.tiff"}, panels.Select(Function(p) p.Controls(0).Text))
            ' Thumbnails are scaled down, so even a 1200-pixel-wide photo must come out between 1
            ' and 116 pixels wide.
            Assert.All(panels, Sub(p) Assert.InRange(CType(p.Controls(1), PictureBox).Image.Width, 1, 116))
        End Using
    End Sub

    <Fact>
    Public Sub AFolderChosenWhileAnotherStillLoadsGetsAllItsThumbnails()
        ' The last photo is so large that its worker is still busy when the other folder shows.
        Dim folder = LoadedClient()
        ' Three ordinary photos and one of 12000 by 8000 pixels go into the folder the form opens
        ' on.
        For i = 1 To 3
            Photo(folder, "p" & i & ".jpg", 1200, 800, ImageFormat.Jpeg)
        Next
        Photo(folder, "z.jpg", 12000, 8000, ImageFormat.Jpeg)
        ' The second folder lies inside the first, so the tree can reach it along its path.
        Dim small = Directory.CreateDirectory(Path.Combine(folder, "Urlaub")).FullName
        Photo(small, "a.jpg", 1200, 800, ImageFormat.Jpeg)
        Photo(small, "b.jpg", 1200, 800, ImageFormat.Jpeg)
        Using form = SelectionOn(folder)
            ' The panels are read before the wait; index 2 is p3.jpg, since the four panels sort
            ' as p1, p2, p3 and z.
            Dim large = form.FlowLayoutPanel1.Controls.Cast(Of Control).ToArray()
            ' This waits until p3's thumbnail exists while one of the two workers is still busy,
            ' so the folder switch below happens in the middle of loading.
            Assert.True(WaitFor(Function() CType(large(2).Controls(1), PictureBox).Image IsNot Nothing AndAlso (form.BackgroundWorkerCreateThumb1.IsBusy Or form.BackgroundWorkerCreateThumb2.IsBusy), 60))
            ClickFolder(form, small)
            Dim panels = Thumbnails(form)
            ' Only the new folder's two pictures may be shown, each with its image, even though a
            ' worker of the old folder was still running.
            Assert.Equal(2, panels.Length)
            Assert.All(panels, Sub(p) Assert.NotNull(CType(p.Controls(1), PictureBox).Image))
        End Using
    End Sub

    <Fact>
    Public Sub ClickingAPictureChoosesItWithTheChosenProductAndASecondClickDeselectsIt()
        Dim folder = LoadedClient()
        Photo(folder, "a.jpg", 1200, 800, ImageFormat.Jpeg)
        Using form = SelectionOn(folder)
            ' Thumbnails waits until the worker has filled the image, so the click acts on a
            ' loaded panel.
            Dim panel = Thumbnails(form)(0)
            ' The product choices are set before the click, so the click can take them from the
            ' combo boxes.
            form.cboProduktgruppe.Text = "Fotos"
            form.cboKategorie.Text = "Standard"
            form.cboFormat.Text = "13x18"
            form.numAnzahl.Value = 3
            form.chkFit.Checked = True
            ' The protected OnClick of the thumbnail's PictureBox is called, as a user's click
            ' would raise it.
            Raise(panel.Controls(1), "OnClick", EventArgs.Empty)
            With pwImages(0)
                Assert.True(.Selected AndAlso .HasProduct AndAlso .fit)
                ' The seeded data maps Fotos, Standard and 13x18 to product 103.
                Assert.Equal({"Fotos", "Standard", "13x18", "103"}, {.Produkt.Produktgruppe, .Produkt.Kategorie, .Produkt.Formatname, .Produkt.ProduktID})
                Assert.Equal(3, .NoOfPrintsPerImage)
            End With
            Assert.True(CType(panel.Controls(0), CheckBox).Checked)
            ' Format and count show in the panel's third and fourth controls.
            Assert.Equal({"13x18", "3"}, {panel.Controls(2).Text, panel.Controls(3).Text})
            Assert.True(panel.Controls(2).Visible AndAlso panel.Controls(3).Visible)

            ' A second click on the same picture undoes the choice.
            Raise(panel.Controls(1), "OnClick", EventArgs.Empty)
            Assert.False(pwImages(0).Selected OrElse pwImages(0).HasProduct)
            Assert.False(CType(panel.Controls(0), CheckBox).Checked OrElse panel.Controls(2).Visible)
        End Using
    End Sub

    <Fact>
    Public Sub SelectAllTheContextMenusRemoveAndDeselectAllActOnTheFolder()
        Dim folder = LoadedClient()
        Photo(folder, "a.jpg", 1200, 800, ImageFormat.Jpeg)
        Photo(folder, "b.jpg", 800, 1200, ImageFormat.Jpeg)
        Using form = SelectionOn(folder)
            Dim panels = Thumbnails(form)
            ' Both photos are at least 500 pixels on each side, so select all gives each of them a
            ' product.
            form.cmdSelectAll.PerformClick()
            Assert.True(pwImages(0).HasProduct AndAlso pwImages(1).HasProduct)
            Assert.True(CType(panels(1).Controls(0), CheckBox).Checked)

            ' The pointer is made to enter the second thumbnail first, as a user's would before
            ' right-clicking, so Entfernen acts on that picture only.
            Raise(panels(1).Controls(1), "OnMouseEnter", EventArgs.Empty)
            form.mnuEntfernen.PerformClick()
            Assert.True(pwImages(0).HasProduct)
            Assert.False(pwImages(1).HasProduct OrElse CType(panels(1).Controls(0), CheckBox).Checked)

            form.cmdDeselectAll.PerformClick()
            Assert.False(pwImages(0).HasProduct OrElse CType(panels(0).Controls(0), CheckBox).Checked)
        End Using
    End Sub

    <Fact>
    Public Sub DoubleClickOrContextMenuShowsThePictureFullSizeAndAClickOrKeyClosesIt()
        Dim folder = LoadedClient()
        Photo(folder, "a.jpg", 1200, 800, ImageFormat.Jpeg)
        Using form = SelectionOn(folder)
            Dim thumb = Thumbnails(form)(0).Controls(1)
            Dim seen As New List(Of String)
            ' The first full view is opened by double-click; the answer records its title and
            ' image width and then closes the view by clicking the image.
            Dim shown = ModalWindows(Sub() Raise(thumb, "OnDoubleClick", EventArgs.Empty),
                                     Sub(view As frmVollbild)
                                         seen.Add(view.Text & " " & view.ltBigThumb.Image.Width)
                                         Raise(view.ltBigThumb, "OnClick", EventArgs.Empty)
                                     End Sub)
            ' The second view is opened from the context menu after entering the thumbnail, and it
            ' is closed by releasing Escape; its answer records nothing.
            shown += ModalWindows(Sub()
                                      Raise(thumb, "OnMouseEnter", EventArgs.Empty)
                                      form.VollbildToolStripMenuItem.PerformClick()
                                  End Sub,
                                  Sub(view As frmVollbild) Raise(view.ltBigThumb, "OnKeyUp", New KeyEventArgs(Keys.Escape)))
            ' A count of two means both views were closed by their own click or key, not by
            ' ModalWindows.
            Assert.Equal(2, shown)
            ' A width of 1200 shows that the full view holds the photo at its own size, not the
            ' thumbnail.
            Assert.Equal({"a.jpg 1200"}, seen)
            Assert.Empty(Application.OpenForms.OfType(Of frmVollbild))
        End Using
    End Sub

    <Fact>
    Public Sub ContinueWithNothingChosenShowsItsMessageAndWithAChosenPhotoLeavesTheSelection()
        Dim folder = LoadedClient()
        Photo(folder, "a.jpg", 1200, 800, ImageFormat.Jpeg)
        Using form = SelectionOn(folder)
            Dim thumb = Thumbnails(form)(0).Controls(1)
            ' With nothing chosen, continuing shows one modal message, which is answered by
            ' closing it, and the form stays visible.
            Assert.Equal(1, ModalWindows(Sub() form.cmdGotoBestellung.PerformClick(), Sub(message As Form) message.Close()))
            Assert.True(form.Visible)
            Raise(thumb, "OnClick", EventArgs.Empty)
            ' Once a photo is chosen, no message appears and the form hides.
            Assert.Equal(0, ModalWindows(Sub() form.cmdGotoBestellung.PerformClick(), Sub(message As Form) message.Close()))
            Assert.False(form.Visible)
        End Using
    End Sub

    ' ---- Rules the jobs rest on ----

    <Fact>
    Public Sub PicturesUnder500PixelsAreMarkedRedAndCannotBeChosen()
        Dim folder = LoadedClient()
        ' Exactly 500 pixels passes, and 499 fails on either side, whichever side is the short
        ' one.
        Photo(folder, "a.jpg", 500, 500, ImageFormat.Jpeg)
        Photo(folder, "b.jpg", 1200, 499, ImageFormat.Jpeg)
        Photo(folder, "c.jpg", 499, 1200, ImageFormat.Jpeg)
        Using form = SelectionOn(folder)
            Dim panels = Thumbnails(form)
            ' A red back colour marks a picture that is too small.
            Assert.Equal({False, True, True}, panels.Select(Function(p) p.BackColor = Color.Red))
            ' Clicking a red picture shows one message and leaves the picture unselected.
            Assert.Equal(1, ModalWindows(Sub() Raise(panels(1).Controls(1), "OnClick", EventArgs.Empty), Sub(message As Form) message.Close()))
            Assert.False(pwImages(1).Selected)
            form.cmdSelectAll.PerformClick()
            ' Select all gives a product only to the picture that passed the size rule.
            Assert.Equal({True, False, False}, pwImages.Take(3).Select(Function(p) p.HasProduct))
        End Using
    End Sub

    <Fact>
    Public Sub ProductIdIsFoundByGroupCategoryAndFormatTogether()
        ' Only the loaded data is needed here; the folder that is returned is not used.
        LoadedClient()
        Assert.Equal("102", GetProduktID("Fotos", "Standard", "10x15"))
        Assert.Equal("105", GetProduktID("Poster", "Poster", "20x30"))
        ' Panorama exists in the group Fotos but has no 10x15, so the lookup gives an empty string
        ' instead of falling back to another match.
        Assert.Equal("", GetProduktID("Fotos", "Panorama", "10x15"))
    End Sub

    <Fact>
    Public Sub ProductGroupAndCategoryOfferOnlyTheirOwnCategoriesAndFormats()
        Dim folder = LoadedClient()
        Using form = SelectionOn(folder)
            Assert.Equal({"Fotos", "Poster"}, form.cboProduktgruppe.Items.Cast(Of String))
            form.cboProduktgruppe.Text = "Fotos"
            form.cboKategorie.Text = "Standard"
            ' Formats come in the data's size order, not in string order, which would put 9x13
            ' last.
            Assert.Equal({"Panorama", "Standard"}, form.cboKategorie.Items.Cast(Of String))
            Assert.Equal({"9x13", "10x15", "13x18"}, form.cboFormat.Items.Cast(Of String))
            ' Changing the group refills both lower lists, so Poster offers only its own category
            ' and formats.
            form.cboProduktgruppe.Text = "Poster"
            Assert.Equal({"Poster"}, form.cboKategorie.Items.Cast(Of String))
            Assert.Equal({"20x30", "30x45"}, form.cboFormat.Items.Cast(Of String))
        End Using
    End Sub

    ' ---- Helpers ----

    Private Sub WriteDataFiles()
        ' These Start routines write the branch's four data files into the current folder, which
        ' each caller has just set.
        Start.modDataBase.WriteFilialeXML(10, "Renrotra")
        Start.modDataBase.WritePriceProductKategorieXML(10, "Renrotra")
        Start.modDataBase.WriteVersandkostengruppeXML(10)
        Start.modDataBase.WritePriceProductXML(10, "Renrotra")
    End Sub

    ''' <summary>A copy of the programs with the files Start writes, a campaign text if one is given and,
    ''' if an e-mail is given, a Customer.xml with it.</summary>
    Private Function ClientFolder(ByVal email As String, ByVal aktionText As String) As String
        ' CopyOfPrograms makes the copy the current folder, so the files below are written next to
        ' the copied programs.
        Dim folder = CopyOfPrograms(ConnectionString)
        WriteDataFiles()
        ' An empty campaign text leaves Filiale.xml as it was written; the text must not be
        ' Nothing.
        If aktionText.Length > 0 Then
            Dim filiale As New XmlDocument
            filiale.Load(Path.Combine(folder, "Filiale.xml"))
            filiale.SelectSingleNode("//GeneralSettings/AktionText").InnerText = aktionText
            filiale.Save(Path.Combine(folder, "Filiale.xml"))
        End If
        ' Nothing writes no Customer.xml, which is the case where ImageClient shows the discount
        ' notice.
        If email IsNot Nothing Then
            Dim customer As New SerialCustomerPWSettings
            customer.CustomerSettings.Email = email
            customer.SaveOptions(Path.Combine(folder, "Customer.xml"))
        End If
        Return folder
    End Function

    ''' <summary>A scratch folder with the branch's files loaded as ImageClient's start loads them.</summary>
    Private Function LoadedClient() As String
        Dim folder = ScratchFolder()
        WriteDataFiles()
        ' The relative path works only because ScratchFolder made this folder current.
        ImageClient.modDataBase.classFilialeSettings.LoadOptions(".\Filiale.xml")
        ' The tests then read pwImages and call GetProduktID, and both rely on the state loaded
        ' here.
        InitPWImages()
        LoadAllXMLs()
        Return folder
    End Function

    Private Sub Photo(ByVal folder As String, ByVal name As String, ByVal width As Integer, ByVal height As Integer, ByVal format As ImageFormat)
        ' The picture is one solid colour of the given size; only its size and format matter to
        ' the tests.
        Using picture As New Bitmap(width, height)
            Using g = Graphics.FromImage(picture)
                g.Clear(Color.SteelBlue)
            End Using
            picture.Save(Path.Combine(folder, name), format)
        End Using
    End Sub

    ''' <summary>frmSelectImages shown on a folder, as the main window shows it.</summary>
    Private Function SelectionOn(ByVal folder As String) As frmSelectImages
        ' aktOrdner is set before the form is made and shown, because the form opens on that
        ' folder.
        aktOrdner = folder
        Dim form As New frmSelectImages
        form.Show()
        Return form
    End Function

    ''' <summary>Opens the tree down to the folder and clicks it, as a user chooses a folder.</summary>
    Private Sub ClickFolder(ByVal form As frmSelectImages, ByVal folder As String)
        ' The walk starts at the root node tagged "/" and goes one path part at a time; for
        ' /tmp/pwtest_x/Urlaub the parts are tmp, pwtest_x and Urlaub.
        Dim node = form.ExplorerTree.Nodes.Cast(Of TreeNode).First(Function(n) CStr(n.Tag) = "/")
        For Each part In folder.Split({"/"c}, StringSplitOptions.RemoveEmptyEntries)
            ' Each node is expanded before its children are searched by their text.
            node.Expand()
            node = node.Nodes.Cast(Of TreeNode).First(Function(n) n.Text = part)
        Next
        ' A left single click at 0,0 on the found node is sent through the tree's protected
        ' handler.
        Raise(form.ExplorerTree, "OnNodeMouseClick", New TreeNodeMouseClickEventArgs(node, MouseButtons.Left, 1, 0, 0))
    End Sub

    ''' <summary>The folder's thumbnail panels once the background workers have filled them.</summary>
    Private Function Thumbnails(ByVal form As frmSelectImages) As Control()
        ' The panels are taken once, before waiting, and the workers then fill images into these
        ' existing panels.
        Dim panels = form.FlowLayoutPanel1.Controls.Cast(Of Control).ToArray()
        ' The wait's result is ignored: after 30 seconds the panels are returned as they are, and
        ' the assertions report any gap.
        WaitFor(Function() panels.All(Function(p) CType(p.Controls(1), PictureBox).Image IsNot Nothing), 30)
        Return panels
    End Function

    ''' <summary>Raises a control's event as a user's click, key or mouse does (its protected On... method).</summary>
    Private Sub Raise(ByVal target As Object, ByVal onEvent As String, ByVal e As EventArgs)
        ' NonPublic is needed to reach the protected On... methods, and the event args are passed
        ' as the only argument.
        target.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(target, {e})
    End Sub

    ''' <summary>Runs action; each modal window of type T it opens is handed to answer inside the modal
    ''' loop. Returns how many were handed over and then closed; one that stays open is closed here
    ''' and not counted.</summary>
    Private Function ModalWindows(Of T As Form)(ByVal action As Action, ByVal answer As Action(Of T)) As Integer
        ' seen holds every dialog handed to answer, and stuck counts those that are still visible
        ' a tick later.
        Dim seen As New List(Of Form)
        Dim stuck As Integer
        ' A Windows Forms timer ticks on this thread's message loop, which keeps running inside
        ' the dialog's modal loop while action is blocked.
        Using timer As New Timer With {.Interval = 300}
            AddHandler timer.Tick, Sub()
                                       ' Any dialog that was answered but is still visible is
                                       ' first closed and counted as stuck, so a test never hangs
                                       ' on it.
                                       For Each open In seen.Where(Function(f) f.Visible).ToList()
                                           stuck += 1
                                           open.Close()
                                       Next
                                       ' The Modal check leaves out the form under test and other
                                       ' modeless windows, and seen makes sure each dialog is
                                       ' answered only once.
                                       Dim dialog = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(f) f.Modal AndAlso f.Visible AndAlso Not seen.Contains(f))
                                       If dialog IsNot Nothing Then
                                           seen.Add(dialog)
                                           answer(dialog)
                                       End If
                                   End Sub
            timer.Start()
            ' action returns once its modal windows have closed, and leaving the Using block
            ' disposes the timer.
            action()
        End Using
        ' For example, two dialogs that were answered and closed give 2 minus 0; one left open and
        ' then closed by the timer gives 1 minus 1, which is zero.
        Return seen.Count - stuck
    End Function

    Private Function WaitForWindow(ByVal name As String, ByVal seconds As Integer) As Boolean
        Return WaitFor(Function() ShownWindows(name).Length > 0, seconds)
    End Function

    ''' <summary>The visible windows of the display whose name matches (Mono names each control's window after its text).</summary>
    Private Function ShownWindows(ByVal name As String) As String()
        ' name is a regular expression passed quoted to xdotool, which prints one window id per
        ' line; no match gives an empty array.
        Return Xdotool("search --onlyvisible --name """ & name & """").Split({ChrW(10)}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Clicks the first visible window whose name matches, as a user clicks a button.</summary>
    Private Function Click(ByVal name As String) As Boolean
        Dim found = ShownWindows(name)
        If found.Length = 0 Then Return False
        ' The pointer moves 10 pixels into the first matching window, and button 1 is pressed
        ' there.
        Xdotool("mousemove --window " & found(0) & " 10 10 click 1")
        Return True
    End Function

    ''' <summary>
    ''' This is the explicit layout of Xlib's 64-bit XClientMessageEvent inside the 192-byte XEvent;
    ''' serial, send_event and display at offsets 8 to 24 stay zero.
    ''' </summary>
    <StructLayout(LayoutKind.Explicit, Size:=192)>
    Private Structure XClientMessageEvent
        <FieldOffset(0)> Public Type As Integer
        <FieldOffset(32)> Public Window As IntPtr
        <FieldOffset(40)> Public MessageType As IntPtr
        <FieldOffset(48)> Public Format As Integer
        <FieldOffset(56)> Public Data0 As IntPtr
    End Structure
    Private Declare Function XOpenDisplay Lib "libX11.so.6" (ByVal name As IntPtr) As IntPtr
    Private Declare Ansi Function XInternAtom Lib "libX11.so.6" (ByVal display As IntPtr, ByVal name As String, ByVal onlyIfExists As Boolean) As IntPtr
    Private Declare Function XSendEvent Lib "libX11.so.6" (ByVal display As IntPtr, ByVal window As IntPtr, ByVal propagate As Boolean, ByVal mask As IntPtr, ByRef message As XClientMessageEvent) As Integer
    Private Declare Function XCloseDisplay Lib "libX11.so.6" (ByVal display As IntPtr) As Integer

    ''' <summary>Asks the window to close as a window manager's close button does (WM_DELETE_WINDOW);
    ''' the test display has no window manager.</summary>
    Private Sub CloseWindow(ByVal name As String)
        Dim display = XOpenDisplay(IntPtr.Zero)
        ' 33 is X11's ClientMessage event type, and format 32 means the data are 32-bit items; the
        ' window must be shown, or indexing the empty search result throws.
        Dim message As New XClientMessageEvent With {.Type = 33, .Window = New IntPtr(CLng(ShownWindows(name)(0))), .Format = 32,
            .MessageType = XInternAtom(display, "WM_PROTOCOLS", False), .Data0 = XInternAtom(display, "WM_DELETE_WINDOW", False)}
        ' With propagate set to False and an empty mask, X delivers the event to the client that
        ' created the window.
        XSendEvent(display, message.Window, False, IntPtr.Zero, message)
        ' Closing the display flushes the queued event to the server.
        XCloseDisplay(display)
    End Sub
End Class
