' Reads shop and branch data from a MySQL database, writes it into local XML files, and records
' and tracks orders in the orders table. Each member opens its own short-lived connection from
' myConnectionString; WritePriceProductXML holds two at once. Order rows follow a life cycle
' across the members: GetAuftragsnummer inserts a row and returns its key, the four-argument
' UpdateOrders stamps the upload, GetNextOrderFromDB picks a row that is uploaded but not yet
' downloaded, and the one-argument UpdateOrders stamps the download so the row is not picked
' again. Module state is shared: GetFilialen raises MaxFilialen and sets gFilialeID, and
' WriteFilialeXML fills classFilialeSettings before saving it. Most failures are caught and logged
' or shown in a message box, so the caller gets a default return value instead of an exception.
Imports MySql.Data.MySqlClient

Module modDataBase
    ''' <summary>
    ''' Shared settings object. WriteFilialeXML fills its GeneralSettings from one filialen row and
    ''' then saves it as XML.
    ''' </summary>
    Public classFilialeSettings As New classFilialeSerialize
    ''' <summary>
    ''' Taken from the myConnectionString app setting when that key exists. Otherwise the built-in
    ''' string after the If is used, because If returns its second operand only when the first is
    ''' Nothing.
    ''' </summary>
    Public myConnectionString As String = If(System.Configuration.ConfigurationManager.AppSettings("myConnectionString"), "Server=203.0.113.10;Database=pwwebshop;Uid=<DB_USER>; Password=<DB_PASSWORD>")
    ''' <summary>
    ''' Row counter that GetFilialen adds to. Nothing in this module resets it, so repeated calls
    ''' keep counting onto the earlier total.
    ''' </summary>
    Public MaxFilialen As Integer

    Public dv As DataView

    ''' <summary>
    ''' Returns the OfflineClientSWVersion column of the shop row, or an empty string when no row
    ''' matches or the query fails.
    ''' </summary>
    Public Function GetVersion(ByVal ShopID As Long) As String
        Dim VersionString As String = ""
        Try
            Dim xSql = "SELECT * FROM shop WHERE ShopID='" & ShopID & "' "
            Using connection As New MySqlConnection(myConnectionString)
                Dim command = New MySqlCommand(xSql, connection)
                connection.Open()
                Using reader = command.ExecuteReader()
                    ' With several matching rows each one overwrites VersionString, so the last
                    ' row read wins.
                    While reader.Read
                        VersionString = reader("OfflineClientSWVersion").ToString()
                    End While
                End Using
            End Using
        Catch ex As Exception
            ' Unlike the other members, a failure here is shown to the user rather than logged.
            ' The function still returns the empty default.
            MsgBox("Es konnte keine Verbindung zum Server hergestellt werden")
        End Try
        Return VersionString
    End Function

    ''' <summary>
    ''' Returns True when MaxFilialen is above zero after the query. Because the counter is not
    ''' reset, a second call can return True from an earlier count even if this query found no rows.
    ''' </summary>
    Public Function GetFilialen(ByVal ShopID As Long) As Boolean
        Dim AllesOK As Boolean = False
        Try
            Dim xSql = "SELECT * FROM Filialen WHERE ShopID='" & ShopID & "' "
            Using connection As New MySqlConnection(myConnectionString)
                Dim command = New MySqlCommand(xSql, connection)
                connection.Open()
                Using reader = command.ExecuteReader()
                    While reader.Read
                        ' Counts each matching branch row. gFilialeID is overwritten on every row,
                        ' so with two or more branches it ends up holding the FilialeID of the
                        ' last row read.
                        MaxFilialen += 1
                        gFilialeID = reader("FilialeID").ToString()
                    End While
                End Using
            End Using

            If MaxFilialen > 0 Then
                AllesOK = True
            End If
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "GetFilialen", LogType.Exception, ex.ToString)
        End Try

        Return AllesOK
    End Function

    ''' <summary>
    ''' Copies the first filialen row matching shop and branch into classFilialeSettings and saves
    ''' it to .\Filiale.xml in the working directory. If no row matches, or a read fails before
    ''' SaveOptions, no file is written by this call.
    ''' </summary>
    Public Sub WriteFilialeXML(ByVal ShopId As Long, ByVal Filiale As String)
        Dim xmlMaschineFilialFileName As String = ".\Filiale.xml"
        Try
            Dim Sql As String = ""
            ' ShopId is a Long, so joining it into the text yields only digits. The branch ID goes
            ' in as a parameter, and a Nothing branch becomes an empty string.
            Sql = "SELECT * FROM filialen Where ShopID=" & ShopId & " and FilialeID=@FilialeID"

            Using connection As New MySqlConnection(myConnectionString)
                Dim command = New MySqlCommand(Sql, connection)
                command.Parameters.AddWithValue("@FilialeID", If(Filiale, ""))
                connection.Open()
                Using reader = command.ExecuteReader()
                    While reader.Read
                        classFilialeSettings.GeneralSettings.eMail = reader("eMail").ToString
                        classFilialeSettings.GeneralSettings.FilialeID = reader("FilialeID").ToString
                        classFilialeSettings.GeneralSettings.Firma = reader("Firma").ToString
                        ' Each FreierText column is read in its own Try. A missing or unreadable
                        ' column then leaves that setting unchanged instead of aborting the whole
                        ' copy, which the outer Catch would otherwise do.
                        Try
                            classFilialeSettings.GeneralSettings.FreierText1 = reader("FreierText1").ToString
                        Catch ex As Exception
                        End Try
                        Try
                            classFilialeSettings.GeneralSettings.FreierText2 = reader("FreierText2").ToString
                        Catch ex As Exception
                        End Try
                        Try
                            classFilialeSettings.GeneralSettings.FreierText3 = reader("FreierText3").ToString
                        Catch ex As Exception
                        End Try
                        classFilialeSettings.GeneralSettings.Land = reader("Land").ToString
                        classFilialeSettings.GeneralSettings.Name = reader("Name").ToString
                        classFilialeSettings.GeneralSettings.Name1 = reader("Name1").ToString
                        classFilialeSettings.GeneralSettings.Ort = reader("Ort").ToString
                        classFilialeSettings.GeneralSettings.PLZ = reader("PLZ").ToString
                        classFilialeSettings.GeneralSettings.ShopID = reader("ShopID").ToString
                        classFilialeSettings.GeneralSettings.Strasse = reader("Strasse").ToString
                        classFilialeSettings.GeneralSettings.Telefon = reader("Telefon").ToString
                        classFilialeSettings.GeneralSettings.Web = reader("Web").ToString
                        classFilialeSettings.GeneralSettings.InvoiceXML = reader("InvoiceXML").ToString

                        classFilialeSettings.GeneralSettings.BoxID = reader("BoxID").ToString
                        classFilialeSettings.GeneralSettings.Abholtext = reader("Abholtext").ToString
                        classFilialeSettings.GeneralSettings.Hinweistext = reader("Hinweistext").ToString
                        ' These columns are assigned without ToString, so the property types
                        ' decide the conversion. A value that cannot convert, such as a database
                        ' NULL, throws to the outer Catch, and the file is not saved.
                        classFilialeSettings.GeneralSettings.Vat = reader("Vat")
                        classFilialeSettings.GeneralSettings.AutomatischeBildverbesserung = reader("AutomatischeBildverbesserung")
                        classFilialeSettings.GeneralSettings.Postversand = reader("Postversand")
                        classFilialeSettings.GeneralSettings.VersandkostenDefaultBetrag = reader("VersandkostenDefaultBetrag")
                        classFilialeSettings.GeneralSettings.VersandShopId = reader("VersandShopId").ToString
                        classFilialeSettings.GeneralSettings.VersandFilialeID = reader("VersandFilialeID").ToString
                        classFilialeSettings.GeneralSettings.RabattErstbestellung = reader("RabattErstbestellung")
                        classFilialeSettings.GeneralSettings.RabattHinweistext = reader("RabattHinweistext").ToString
                        classFilialeSettings.GeneralSettings.AktionText = reader("AktionText").ToString

                        classFilialeSettings.SaveOptions(xmlMaschineFilialFileName)
                        ' Only the first row is used. Leaving the loop right after saving means a
                        ' second matching row cannot overwrite the file.
                        Exit While
                    End While
                End Using
            End Using

        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "WritePriceProductXML", LogType.Exception, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds .\pwPriceProducts.xml as text: one element per service setting row of the branch,
    ''' each holding that service's product lines plus Handling, Indexprint, CD and Ordersettings
    ''' elements. Finding no product at all ends the whole program.
    ''' </summary>
    Public Sub WritePriceProductXML(ByVal ShopId As Long, ByVal Filiale As String)
        Dim xmlPriceProductFileName As String = ".\pwPriceProducts.xml"
        Dim Blanks As String = "   "
        Dim Zeile As String
        ' Becomes True only once at least one product row has been written. The check after the
        ' Try depends on this flag.
        Dim AllesOK As Boolean = False
        Dim objStreamWriter As System.IO.StreamWriter = Nothing
        Try
            ' The StreamWriter overwrites any existing file rather than appending. The file is
            ' only complete once the closing PriceProducts tag is written and the writer is closed
            ' below; an error closes it too. Text columns are written XML-escaped.
            objStreamWriter = New System.IO.StreamWriter(xmlPriceProductFileName)
            objStreamWriter.WriteLine("<?xml version=""1.0""?>")
            objStreamWriter.WriteLine("<PriceProducts>")
            Dim Sql As String = ""
            Dim ServiceBezeichnung As String
            Sql = "SELECT * FROM service_auftragseinstellungen Where ShopID=" & ShopId & " and FilialeID=@FilialeID"
            Using connection As New MySqlConnection(myConnectionString)
                ' A second connection is needed because the outer reader keeps the first
                ' connection busy until it is closed. MySQL Connector/NET allows only one open
                ' reader per connection, so the product query cannot run on the first one.
                Using connection2 As New MySqlConnection(myConnectionString)
                    Dim command = New MySqlCommand(Sql, connection)
                    command.Parameters.AddWithValue("@FilialeID", If(Filiale, ""))
                    connection.Open()
                    Using reader = command.ExecuteReader()
                        While reader.Read
                            ServiceBezeichnung = reader("Service").ToString
                            ' The element name is built from the Service value itself, for example
                            ' a Service of 3 gives <Service3>. The closing tag at the end of the
                            ' loop is built the same way, so the two always match.
                            objStreamWriter.WriteLine("<Service" & ServiceBezeichnung & ">")
                            Dim SqlProducts As String = ""
                            SqlProducts = "SELECT * FROM produkte Where ShopID=" & ShopId & " and FilialeID=@FilialeID and Service=@Service"

                            Dim command1 = New MySqlCommand(SqlProducts, connection2)
                            command1.Parameters.AddWithValue("@FilialeID", If(Filiale, ""))
                            command1.Parameters.AddWithValue("@Service", reader("Service").ToString)
                            ' Opened the first time a service row is reached, then reused for
                            ' every following service's product query.
                            If connection2.State <> ConnectionState.Open Then
                                connection2.Open()
                            End If
                            Using productReader = command1.ExecuteReader()
                                While productReader.Read
                                    ' Each product becomes one self-closing element. Several
                                    ' attributes are written as empty strings, with nothing
                                    ' between the quotes. Only ProduktName, Versandkostengruppe
                                    ' and, further down, ZweiteOberflächeText go through
                                    ' SecurityElement.Escape; the other values are written as
                                    ' read.
                                    Zeile = Blanks & "<product Width=""" & productReader("PaperWidth").ToString
                                    Zeile = Zeile & """ Length=""" & productReader("PaperLength").ToString
                                    Zeile = Zeile & """ Width2="""
                                    Zeile = Zeile & """ Length2="""
                                    Zeile = Zeile & """ Fill=""" & productReader("Fill").ToString
                                    Zeile = Zeile & """ Border=""" & productReader("Border").ToString
                                    Zeile = Zeile & """ FujiSizeName1="""
                                    Zeile = Zeile & """ FujiSizeName2="""
                                    Zeile = Zeile & """ Name=""" & Security.SecurityElement.Escape(productReader("ProduktName").ToString)
                                    Zeile = Zeile & """ ArticleCode="""
                                    Zeile = Zeile & """ Surface=""" & productReader("Oberfläche").ToString
                                    Zeile = Zeile & """ Surface2="""
                                    Zeile = Zeile & """ BasePrice=""" & productReader("BasisPreis").ToString
                                    Zeile = Zeile & """ Paket=""" & productReader("Paket").ToString
                                    Zeile = Zeile & """ Quantity1=""" & productReader("Menge1").ToString
                                    Zeile = Zeile & """ Price1=""" & productReader("StaffelPreis1").ToString
                                    Zeile = Zeile & """ Quantity2=""" & productReader("Menge2").ToString
                                    Zeile = Zeile & """ Price2=""" & productReader("Staffelpreis2").ToString
                                    Zeile = Zeile & """ Quantity3=""" & productReader("Menge3").ToString
                                    Zeile = Zeile & """ Price3=""" & productReader("Staffelpreis3").ToString
                                    ' ProduktID is written twice, as ftpID1 and as
                                    ' InterneProduktID.
                                    Zeile = Zeile & """ ftpID1=""" & productReader("ProduktID").ToString
                                    Zeile = Zeile & """ InterneProduktID=""" & productReader("ProduktID").ToString
                                    Zeile = Zeile & """ Versandkostengruppe=""" & Security.SecurityElement.Escape(productReader("Versandkostengruppe").ToString)
                                    Zeile = Zeile & """ Crop=""" & productReader("Crop").ToString
                                    Zeile = Zeile & """ ftpID2="""
                                    Zeile = Zeile & """ Quality=""" & productReader("Quality").ToString
                                    Zeile = Zeile & """/>"
                                    objStreamWriter.WriteLine(Zeile)
                                    AllesOK = True
                                End While
                            End Using
                            ' Handling, Indexprint, CD and Ordersettings come from the outer
                            ' service row, not from a product. They are therefore written once per
                            ' service, after all of its products.
                            Zeile = Blanks & "<Handling Price=""" & reader("Handlingspreis").ToString
                            Zeile = Zeile & """/>"
                            objStreamWriter.WriteLine(Zeile)

                            Zeile = Blanks & "<Indexprint Active=""" & reader("Index").ToString
                            Zeile = Zeile & """ Name="""
                            Zeile = Zeile & """ ArticleCode="""
                            Zeile = Zeile & """ Price=""" & reader("Indexpreis").ToString
                            Zeile = Zeile & """ FollowIndexPrice=""" & reader("IndexPreisFolgeIndex").ToString
                            Zeile = Zeile & """ IndexNoThumbs=""" & reader("IndexNoThumbs").ToString
                            Zeile = Zeile & """/>"
                            objStreamWriter.WriteLine(Zeile)

                            Zeile = Blanks & "<CD Active=""" & reader("CD").ToString
                            Zeile = Zeile & """ ArticleCode="""
                            Zeile = Zeile & """ Price=""" & reader("CDPreis").ToString
                            Zeile = Zeile & """ Price2=""" & reader("DVDPreis").ToString
                            Zeile = Zeile & """ MB=""" & reader("DVDabMB").ToString
                            Zeile = Zeile & """/>"
                            objStreamWriter.WriteLine(Zeile)

                            Zeile = Blanks & "<Ordersettings BorderSelected="""
                            Zeile = Zeile & """ Border=""" & reader("WeisserRandInMM").ToString
                            Zeile = Zeile & """ SecondSurfaceSelected="""
                            Zeile = Zeile & """ SecondSurface=""" & reader("ZweiteOberflächeID").ToString
                            Zeile = Zeile & """ SecondSurfaceName=""" & Security.SecurityElement.Escape(reader("ZweiteOberflächeText").ToString)
                            Zeile = Zeile & """ StandardProduct="""
                            Zeile = Zeile & """/>"
                            objStreamWriter.WriteLine(Zeile)
                            objStreamWriter.WriteLine("</Service" & reader("Service").ToString & ">")
                        End While
                    End Using
                End Using
            End Using
            objStreamWriter.WriteLine("</PriceProducts>")
            ' Closes the writer on the normal path. Finally closes it again, which has no effect
            ' on a writer that is already closed, and also covers the error path.
            objStreamWriter.Close()


        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "WritePriceProductXML", LogType.Exception, ex.ToString)
        Finally
            If objStreamWriter IsNot Nothing Then objStreamWriter.Close()
        End Try

        ' Reached after success and after a logged exception alike. The program stops whenever no
        ' product line was written, for example when the branch has service rows but no products,
        ' or when the query failed before the first product.
        If Not AllesOK Then
            MsgBox("Es wurden keine Produkte gefunden. Die Software wird beendet!")
            End
        End If
    End Sub

    ''' <summary>
    ''' Writes .\pwProductKategorie.xml: every product of the branch with its product group and
    ''' category, ordered so that groups and categories stand together.
    ''' </summary>
    Public Sub WritePriceProductKategorieXML(ByVal ShopId As Long, ByVal Filiale As String)
        Try
            Dim Sql As String = "SELECT * FROM produkte Where ShopID=@ShopID and FilialeID=@FilialeID ORDER BY Produktgruppe, Kategorie, ProduktID"
            ' Both objects sit in one Using, so the XmlWriter is disposed and the file flushed
            ' even when the query throws. The exception is then logged, and the file may be left
            ' without its closing root element.
            Using connection As New MySqlConnection(myConnectionString), writer = Xml.XmlWriter.Create(".\pwProductKategorie.xml")
                Dim command = New MySqlCommand(Sql, connection)
                command.Parameters.AddWithValue("@ShopID", ShopId)
                command.Parameters.AddWithValue("@FilialeID", If(Filiale, ""))
                connection.Open()
                ' No XML declaration is written explicitly. The root Produkte holds one Produkt
                ' element per row, and WriteAttributeString escapes each value.
                writer.WriteStartElement("Produkte")
                Using reader = command.ExecuteReader()
                    While reader.Read
                        writer.WriteStartElement("Produkt")
                        writer.WriteAttributeString("Produktgruppe", reader("Produktgruppe").ToString)
                        writer.WriteAttributeString("Kategorie", reader("Kategorie").ToString)
                        writer.WriteAttributeString("ProduktName", reader("ProduktName").ToString)
                        writer.WriteAttributeString("InterneProduktID", reader("ProduktID").ToString)
                        writer.WriteEndElement()
                    End While
                End Using
                writer.WriteEndElement()
            End Using
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "WritePriceProductKategorieXML", LogType.Exception, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Writes .\pwVersandkostengruppe.xml: the shop's shipping groups and their costs.
    ''' </summary>
    Public Sub WriteVersandkostengruppeXML(ByVal ShopId As Long)
        Try
            Dim Sql As String = "SELECT * FROM versandkostengruppe Where ShopID=@ShopID"
            ' Written the same way as the product category file. A shop without rows still gets a
            ' file containing only an empty Versandkostengruppe root.
            Using connection As New MySqlConnection(myConnectionString), writer = Xml.XmlWriter.Create(".\pwVersandkostengruppe.xml")
                Dim command = New MySqlCommand(Sql, connection)
                command.Parameters.AddWithValue("@ShopID", ShopId)
                connection.Open()
                writer.WriteStartElement("Versandkostengruppe")
                Using reader = command.ExecuteReader()
                    While reader.Read
                        writer.WriteStartElement("Versandkosten")
                        writer.WriteAttributeString("VersandkostenID", reader("VersandkostenID").ToString)
                        writer.WriteAttributeString("VersandkostenBetrag", reader("VersandkostenBetrag").ToString)
                        writer.WriteEndElement()
                    End While
                End Using
                writer.WriteEndElement()
            End Using
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "WriteVersandkostengruppeXML", LogType.Exception, ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Inserts a new orders row and returns its auto-increment key. If the insert fails,
    ''' InsertInDatabase logs the error and returns 0, so 0 means no order was created.
    ''' </summary>
    Public Function GetAuftragsnummer(ByVal ShopID As Long, ByVal FilialeID As String, ByVal Size As Double) As Long
        Dim Auftragsnummer As Long = 0
        Try
            Dim DatumBestellungAngelegt As String
            ' Parts are not zero-padded, so 9 minutes past the hour is written as 9, not 09. The
            ' same timestamp pattern is used in both UpdateOrders overloads.
            DatumBestellungAngelegt = Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second
            ' Size is in bytes and stored as KB. For example 5,000,000 / 1024 = 4882.8125, which
            ' CInt rounds to 4883. ClientVersion is a fixed literal, and the branch ID is escaped
            ' with MySqlHelper.EscapeString because this statement is built as plain text.
            Dim xQuery As String = "INSERT INTO orders (ShopID, FilialeID, ClientVersion, SizeInKB, DatumBestellungAngelegt ) Values ( '" & ShopID & "', '" & MySqlHelper.EscapeString(If(FilialeID, "")) & "', '1.0.7', '" & CInt(Size / 1024) & "', '" & DatumBestellungAngelegt & "'  )"
            Auftragsnummer = InsertInDatabase(xQuery)
        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "GetAuftragsnummer", LogType.Exception, ex.ToString)
        End Try
        Return Auftragsnummer
    End Function
    ''' <summary>
    ''' Marks an order as uploaded: sets DatumBestellungUpload, the final size in KB, the FTP
    ''' directory and a remark. Setting the upload time is what makes the row visible to
    ''' GetNextOrderFromDB.
    ''' </summary>
    Public Function UpdateOrders(ByVal ID As Long, ByVal Size As Double, ByVal FTPVerzeichnis As String, ByVal Bemerkung As String) As Boolean
        Dim AllesOK As Boolean = False
        Dim xQuery As String = ""
        Try
            Dim DatumBestellung As String
            DatumBestellung = Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second
            xQuery = "UPDATE orders SET DatumBestellungUpload='" & DatumBestellung & "', SizeInKB='" & CInt(Size / 1024) & "', FTPVerzeichnis=@FTPVerzeichnis, Bemerkung=@Bemerkung WHERE  Auftragsnummer=" & ID
            Using myConnection As New MySqlConnection(myConnectionString)
                Dim myCommand As New MySqlCommand(xQuery, myConnection)
                myCommand.Parameters.AddWithValue("@FTPVerzeichnis", If(FTPVerzeichnis, ""))
                myCommand.Parameters.AddWithValue("@Bemerkung", If(Bemerkung, ""))

                myConnection.Open()
                myCommand.ExecuteNonQuery()
                myConnection.Close()
            End Using
            ' True means the statement ran without an exception. The affected-row count is not
            ' checked, so an ID that matches no order still returns True.
            AllesOK = True
        Catch ex As Exception
            ' The full exception text is shown to the user before it is logged, and False is
            ' returned.
            MsgBox(ex.ToString)
            LogDB("pwStartBilderOffline Foto Service Daldanor", "GetAuftragsnummer", LogType.Exception, ex.ToString)
        End Try
        Return AllesOK
    End Function

    ''' <summary>
    ''' Runs the given statement as is and returns LastInsertedId, the auto-increment key produced
    ''' by the insert. It returns 0 when the statement throws, and the error is logged through
    ''' LogDB.
    ''' </summary>
    Public Function InsertInDatabase(ByVal myInsertQuery As String) As Long
        Dim LastID As Long = 0
        Try
            Using myConnection As New MySqlConnection(myConnectionString)
                Dim myCommand As New MySqlCommand(myInsertQuery, myConnection)

                myConnection.Open()
                myCommand.ExecuteNonQuery()

                LastID = myCommand.LastInsertedId
                myConnection.Close()
            End Using

        Catch ex As Exception
            LogDB("pwStartBilderOffline Foto Service Daldanor", "InsertInDatabase", LogType.Exception, ex.ToString)
        End Try

        Return LastID
    End Function

    ''' <summary>
    ''' Like InsertInDatabase, for the log itself: a failure is swallowed, since logging it would
    ''' call this again.
    ''' </summary>
    Public Sub InsertInLogDatabase(ByVal myInsertQuery As String)
        Try
            Using myConnection As New MySqlConnection(myConnectionString)
                Dim myCommand As New MySqlCommand(myInsertQuery, myConnection)
                myConnection.Open()
                myCommand.ExecuteNonQuery()
            End Using
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Finds one order of the shop and branch that is uploaded but not yet downloaded, and hands
    ''' back its FTP directory, size in KB and order number through the ByRef arguments. Returns
    ''' False when no such order exists or reading fails.
    ''' </summary>
    Public Function GetNextOrderFromDB(ByRef FTPVerzeichnis As String, ByRef OrderSize As Integer, ByRef Auftragsnummer As Long, ByVal pShopID As Long, ByVal pfiliale As String) As Boolean
        Dim AllesOK As Boolean = False
        Dim Sql As String = ""
        Try
            ' An empty branch is replaced by gFilialIdFromMaschineID. A Nothing branch throws here
            ' instead, so the outer Catch logs it and False is returned.
            If pfiliale.Length = 0 Then
                pfiliale = gFilialIdFromMaschineID
            End If
            ' The query has no ORDER BY, so which pending order comes first is up to the server.
            Sql = "SELECT * FROM orders Where ShopID=" & pShopID & " and FilialeID = @FilialeID and DatumBestellungUpload IS NOT NULL AND DatumBestellungDownload IS NULL"
            Using connection As New MySqlConnection(myConnectionString)
                Dim command = New MySqlCommand(Sql, connection)
                command.Parameters.AddWithValue("@FilialeID", If(pfiliale, ""))
                connection.Open()
                Using reader = command.ExecuteReader()
                    While reader.Read
                        ' Each row is read in its own Try. If a column cannot be assigned, for
                        ' example a NULL FTPVerzeichnis or a SizeInKB too large for Integer, the
                        ' error is logged and the next row is tried. Arguments assigned before the
                        ' failure keep their new values.
                        Try
                            FTPVerzeichnis = reader("FTPVerzeichnis")
                            OrderSize = reader("SizeInKB")
                            Auftragsnummer = reader("Auftragsnummer")
                            AllesOK = True
                            Exit While
                        Catch ex As Exception
                            MainExeptionLog("GetNextOrderFromDB ex1 ", Sql & " " & ex.ToString)
                        End Try
                    End While
                End Using
            End Using

        Catch ex As Exception
            MainExeptionLog("GetNextOrderFromDB ex ", Sql & " " & ex.ToString)
        End Try

        Return AllesOK
    End Function
    ''' <summary>
    ''' Returns the FilialeID of the first branch whose PrintServerMachineID equals the given ID, or
    ''' an empty string. ShopID is not a parameter here, so its value comes from outside this
    ''' function. All errors are swallowed silently.
    ''' </summary>
    Public Function GetFilialenFromMaschineID(ByVal gMaschineID As String) As String
        Dim xFilialeID As String = ""
        Try
            Dim xSql = "SELECT * FROM Filialen WHERE ShopID='" & ShopID & "' AND PrintServerMachineID=@MaschineID"
            Using connection As New MySqlConnection(myConnectionString)
                Dim command = New MySqlCommand(xSql, connection)
                command.Parameters.AddWithValue("@MaschineID", If(gMaschineID, ""))
                connection.Open()
                Using reader = command.ExecuteReader()
                    While reader.Read
                        Try
                            xFilialeID = reader("FilialeID").ToString()
                            Exit While
                        Catch ex As Exception

                        End Try

                    End While
                End Using
            End Using
        Catch ex As Exception

        End Try
        Return xFilialeID
    End Function

    ''' <summary>
    ''' Overload that marks an order as downloaded. Once DatumBestellungDownload is set,
    ''' GetNextOrderFromDB no longer returns that order. The query uses only the Long ID and a
    ''' generated timestamp.
    ''' </summary>
    Public Function UpdateOrders(ByVal ID As Long) As Boolean
        Dim AllesOK As Boolean = False
        Dim xQuery As String = ""
        Try
            Dim DatumBestellung As String
            DatumBestellung = Now.Year & "-" & Now.Month & "-" & Now.Day & " " & Now.Hour & ":" & Now.Minute & ":" & Now.Second
            xQuery = "UPDATE orders SET DatumBestellungDownload='" & DatumBestellung & "' WHERE  Auftragsnummer=" & ID
            ' The connection is not in a Using block, so it is closed only when ExecuteNonQuery
            ' succeeds.
            Dim myConnection As New MySqlConnection(myConnectionString)
            Dim myCommand As New MySqlCommand(xQuery, myConnection)

            myConnection.Open()
            myCommand.ExecuteNonQuery()
            myConnection.Close()
            AllesOK = True
        Catch ex As Exception
            ' Failures go to both LogDB and MainExeptionLog, the latter including the SQL text,
            ' and False is returned.
            LogDB("pwStartBilderOffline Foto Service Daldanor", "GetAuftragsnummer", LogType.Exception, ex.ToString)
            MainExeptionLog("GetAuftragsnummer ex ", xQuery & " " & ex.ToString)
        End Try
        Return AllesOK
    End Function

    ''' <summary>
    ''' Checks whether a product with this name and service exists for the shop under the fixed
    ''' branch ID in the query. Returns True if at least one row matches. ShopID again comes from
    ''' outside the function, and errors leave the result False.
    ''' </summary>
    Public Function CheckProduktOnline(ByVal Produktname As String, ByVal Service As Long) As Boolean
        Dim ProduktExists As Boolean
        Dim xSql As String
        Try
            ProduktExists = False
            xSql = "SELECT * FROM produkte Where ShopID=" & ShopID & " and FilialeID='Renrotra' and Service='" & Service.ToString & "' and Produktname=@Produktname"
            Using connection As New MySqlConnection(myConnectionString)
                Dim command = New MySqlCommand(xSql, connection)
                command.Parameters.AddWithValue("@Produktname", If(Produktname, ""))
                connection.Open()

                Using reader = command.ExecuteReader()
                    While reader.Read
                        ProduktExists = True
                    End While
                End Using
            End Using
        Catch ex As Exception
        End Try
        Return ProduktExists
    End Function
End Module
