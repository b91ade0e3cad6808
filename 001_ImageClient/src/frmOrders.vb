' Lists the saved orders kept as subfolders of the Orders folder under AppPath, and lets the user
' load, delete or save one. Load sets colors and client texts, then ScanOrders fills the grid. The
' grid's fourth column holds each order's XML path, which delete and load later read. Loading
' rebuilds the shared pwImages list from that XML and closes with OK, while Continue or a
' completed save closes with No. Errors are swallowed throughout, so a failed step leaves the form
' as it stood.
Imports System.IO
Public Class frmOrders

    ''' <summary>
    ''' The header and the texts have their own Try blocks, so a failure there still lets the grid
    ''' be filled.
    ''' </summary>
    Private Sub frmOrders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = ProgrammIcon
            Me.BackColor = gBackcolor
            Me.SplitContainerAuswahl.BackColor = gBackcolor
            Me.SplitContainerAuswahl.Panel1.BackColor = Color.DarkGray
            Me.SplitContainerAuswahl.Panel2.BackColor = gBackcolor
            Me.SplitContainerMain.BackColor = gBackcolor
            Me.SplitContainerMain.Panel1.BackColor = gBackcolor
            Me.SplitContainerMain.Panel2.BackColor = gBackcolor

            Try
                SetFormHeader(Me.panelHeader, Me.panelHeaderLogo, Me.lblHeaderLogo, Me.lblHeader)
            Catch ex As Exception

            End Try

            ' One failed text lookup skips the remaining texts in this block, but not the scan
            ' below.
            Try
                With Me.btnContinue
                    SetClientText(.Text, "/ClientText/Client/OrderContinue")
                End With
                With Me.btnDel
                    SetClientText(.Text, "/ClientText/ClientMenu/DeleteImage")
                End With
                With Me.btnLoad
                    SetClientText(.Text, "/ClientText/Client/OrderLoad")
                End With
                With Me.btnSave
                    SetClientText(.Text, "/ClientText/Client/OrderSave")
                End With
                With Me.OrderDate
                    SetClientText(.HeaderText, "/ClientText/Client/OrderDate")
                End With
                With Me.OrderName
                    SetClientText(.HeaderText, "/ClientText/Client/OrderName")
                End With
                With Me.OrderSendDate
                    SetClientText(.HeaderText, "/ClientText/Client/OrderSendDate")
                End With
                With Me.lblHeader
                    SetClientText(.Text, "/ClientText/ClientMenu/Orders")
                End With
            Catch ex As Exception

            End Try
            Call ScanOrders()
        Catch ex As Exception

        End Try
        ' Outside the outer Try, so the cursor is reset even when loading fails.
        MOUSEDEFAULT()
    End Sub

    ''' <summary>
    ''' Rebuilds the grid from disk on each call, which is why delete calls it again. If the Orders
    ''' folder is missing, GetDirectories throws and the button states below stay as they were.
    ''' </summary>
    Private Sub ScanOrders()
        Try
            Me.gridOrders.Rows.Clear()
            Dim currentDir As System.IO.DirectoryInfo
            Dim dir As System.IO.DirectoryInfo
            Dim OrderXMLfile As String
            Dim LastChange As String
            Dim OrdersFound As Integer = 0
            ' Built by plain concatenation, so AppPath must end with a separator to point inside
            ' it.
            currentDir = New DirectoryInfo(AppPath + "Orders")

            ' Only direct subfolders are checked, and a folder without pw_OrderInfo.xml gets no
            ' row.
            For Each dir In currentDir.GetDirectories
                Try
                    LastChange = "-"
                    OrderXMLfile = ""
                    Try
                        If System.IO.File.Exists(dir.FullName + "\pw_OrderInfo.xml") Then
                            OrderXMLfile = dir.FullName + "\pw_OrderInfo.xml"
                            OrdersFound = OrdersFound + 1
                        End If
                    Catch
                    End Try
                    If OrderXMLfile.Length > 0 Then
                        ' The columns are folder name, creation date and time, an empty send date
                        ' and the XML path. Delete and load read the path back as Cells(3).
                        Me.gridOrders.Rows.Add(dir.Name, dir.CreationTime.ToShortDateString + " " + dir.CreationTime.ToShortTimeString, "", OrderXMLfile)
                    End If
                Catch
                End Try
            Next
            ' OrdersFound counts the folders that got a row, so delete and load are enabled only
            ' when there is something to select.
            If OrdersFound > 0 Then
                Me.btnDel.Enabled = True
                Me.btnLoad.Enabled = True
            Else
                Me.btnDel.Enabled = False
                Me.btnLoad.Enabled = False
            End If
            ' Saving is offered only when maxImagesOrder is above zero.
            If maxImagesOrder > 0 Then
                Me.btnSave.Enabled = True
            Else
                Me.btnSave.Enabled = False
            End If
        Catch ex As Exception

        End Try
    End Sub


    Private Sub btnContinue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinue.Click
        Try
            ' No tells the caller that nothing was loaded, as opposed to the OK that LoadOrder
            ' sets.
            DialogResult = Windows.Forms.DialogResult.No
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLoad.Click
        Try
            LoadOrder()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Try
            ' Only the first selected row is used.
            If Me.gridOrders.SelectedRows.Count > 0 Then
                ' This German text is kept unless SetClientText supplies a client text in its
                ' place.
                Dim message As String = "Möchten Sie den gespeichert Auftrag wirklich löschen?"
                SetClientText(message, "/ClientText/Client/DeleteOrderMessage")
                If MsgBox(message, MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    Dim DeleteCell As DataGridViewCell
                    DeleteCell = Me.gridOrders.SelectedRows(0).Cells(3)
                    Dim MyFileInfo As New System.IO.FileInfo(CStr(DeleteCell.Value))
                    If System.IO.Directory.Exists(MyFileInfo.DirectoryName) Then
                        ' The whole order folder, taken from the XML path's directory, is removed
                        ' with all its files.
                        System.IO.Directory.Delete(MyFileInfo.DirectoryName, True)
                        Call ScanOrders()
                    End If
                End If
            End If
        Catch ex As Exception
            ' A partly deleted folder is shown as the disk now holds it.
            Call ScanOrders()
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            Dim frmSaveO As New frmSaveOrder
            ' Modal, so the result is read only after frmSaveOrder has closed.
            frmSaveO.ShowDialog()
            If frmSaveO.DialogResult = Windows.Forms.DialogResult.OK Then
                DialogResult = Windows.Forms.DialogResult.No
                Me.Close()
            End If
            ' Disposed only after its DialogResult has been read.
            frmSaveO.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Handles CellDoubleClick, not the content-only event the name suggests, so a double-click
    ''' anywhere in a cell loads the selected order.
    ''' </summary>
    Private Sub gridOrders_CellContentDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridOrders.CellDoubleClick
        Try
            LoadOrder()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LoadOrder()
        Try
            ' The current images are replaced, and the form closes with OK, only when a row is
            ' selected and its XML can be read.
            If Me.gridOrders.SelectedRows.Count > 0 Then
                Dim OrderFileCell As DataGridViewCell
                OrderFileCell = Me.gridOrders.SelectedRows(0).Cells(3)
                Dim MyFileInfo As New System.IO.FileInfo(CStr(OrderFileCell.Value))
                If System.IO.Directory.Exists(MyFileInfo.DirectoryName) Then
                    Dim order As New classpwOrders
                    ' ReadPwOrderXml must return True before anything is changed, so a failed read
                    ' leaves the current images untouched.
                    If order.ReadPwOrderXml(MyFileInfo.FullName, "") Then
                        ' After the reset, MaxpwImagesIndex serves as the next free slot for each
                        ' image read.
                        InitPWImages()
                        For i As Integer = 0 To order.NoOfOrderImages - 1
                            Try
                                ' Image filenames in the XML are relative to the order's own
                                ' folder.
                                pwImages(MaxpwImagesIndex).SrcImagePath = MyFileInfo.DirectoryName + "\" + order.OrderImages(i).Filename
                                pwImages(MaxpwImagesIndex).CustomerFilename = order.OrderImages(i).CustomerFileName
                                pwImages(MaxpwImagesIndex).NoOfPrintsPerImage = CInt(order.OrderImages(i).NofOfPrints)

                                pwImages(MaxpwImagesIndex).Produkt.Formatname = order.OrderImages(i).Formatname
                                pwImages(MaxpwImagesIndex).Produkt.Kategorie = order.OrderImages(i).Kategorie
                                pwImages(MaxpwImagesIndex).Produkt.Produktgruppe = order.OrderImages(i).Produktgruppe
                                ' The product ID is not read from the XML but looked up from
                                ' group, category and format.
                                pwImages(MaxpwImagesIndex).Produkt.ProduktID = GetProduktID(order.OrderImages(i).Produktgruppe, order.OrderImages(i).Kategorie, order.OrderImages(i).Formatname)

                                ' fit is the inverse of the stored Fill flag.
                                pwImages(MaxpwImagesIndex).fit = Not CBool(order.OrderImages(i).Fill)
                                pwImages(MaxpwImagesIndex).HasProduct = True
                                ' Marks the thumbnail as not yet made for the loaded image.
                                pwImages(MaxpwImagesIndex).ThumbCreated = False

                                ' The index advances only after every field is set. If CInt or
                                ' CBool throws, the slot stays partly filled and the next image
                                ' reuses it. With three images where the second has a bad print
                                ' count, two are kept.
                                MaxpwImagesIndex = MaxpwImagesIndex + 1
                            Catch

                            End Try
                        Next
                        ' Set even if some images were skipped above.
                        DialogResult = Windows.Forms.DialogResult.OK
                        Me.Close()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
