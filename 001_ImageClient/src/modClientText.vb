' Picks client texts in the selected language from the shared catalogue docClientText, which must
' be loaded first, and saves the current order by copying the Order folder's files into a named
' folder under Orders.
Imports System.IO
Imports System.Xml

Module modClientText
    Public docClientText As New XmlDocument

    Public Sub SetClientText(ByRef ClientText As String, ByVal xmlNode As String)

        Try


            For Each textNode In docClientText.SelectNodes(xmlNode & "/Text")

                If textNode.NodeType = XmlNodeType.Element Then

                    Dim att As XmlNamedNodeMap = textNode.Attributes
                    For Each attr In att
                        Dim value As String
                        Try

                            value = CType(attr, XmlNode).Value.ToLower
                            ' Any attribute whose lowercased value equals SelectedLanguage
                            ' matches; the first match wins, and with none ClientText keeps its
                            ' incoming value.
                            If value = SelectedLanguage Then
                                ClientText = textNode.innertext
                                Exit Sub
                            End If
                        Catch

                        End Try


                    Next
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Public Sub DoSaveOrder(ByVal OrderDir As String)
        Dim destinationFiles As String
        Try
            ' AppPath "C:\App\" and OrderDir "4711" give "C:\App\Orders\4711", so AppPath has to
            ' end with a separator.
            destinationFiles = AppPath & "Orders\" & OrderDir
            If Not Directory.Exists(destinationFiles) Then
                Directory.CreateDirectory(destinationFiles)
            Else
                ' Answering No leaves the existing order untouched; Yes deletes it with its
                ' subfolders and starts from an empty folder.
                If MsgBox("Verzeichnis existiert bereits. Möchten Sie den bestehenden Auftrag überschreiben? ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Try
                        Directory.Delete(destinationFiles, True)
                        Directory.CreateDirectory(destinationFiles)

                    Catch ex As Exception
                    End Try
                End If
            End If
            Dim aktFiles As New DirectoryInfo(AppPath & "Order")
            Dim allFiles() As FileInfo = aktFiles.GetFiles()
            Dim i As Integer
            Dim loopFile As FileInfo
            For i = 0 To allFiles.Length - 1
                loopFile = allFiles(i)
                Try
                    ' Only top-level files are copied, without overwriting; a file that fails is
                    ' skipped and the rest still copy.
                    loopFile.CopyTo(destinationFiles & "\" & loopFile.Name)
                Catch
                End Try
            Next
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub

End Module
