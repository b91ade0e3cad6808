Imports System.IO
Imports System.Xml
Imports Xunit

''' <summary>Start.exe: version check, the branch's data files, the log, the start of ImageClient.</summary>
Public Class StartTests

    <Fact>
    Public Sub VersionCheckFindsTheServerVersionEqualToTheBuiltInOne()
        ' The version stored on the server for the shop must equal the constant built into Start.
        Assert.Equal(Start.modGlobals.constVersion, Start.modDataBase.GetVersion(Start.modGlobals.ShopID))
    End Sub

    <Fact>
    Public Sub WritersLeaveTheFourDataFilesOfTheBranchInTheCurrentFolder()
        ' ScratchFolder makes a new empty folder current, and the writers put their files there.
        Dim folder = ScratchFolder()
        ' Product 106's name gets an ampersand and quotes to check that the price file escapes
        ' them; the Finally block restores the name even if a writer throws.
        Execute("UPDATE produkte SET ProduktName='30x45 & ""Rahmen""' WHERE ProduktID=106")
        Try
            Start.modDataBase.WriteFilialeXML(10, "Renrotra")
            Start.modDataBase.WritePriceProductKategorieXML(10, "Renrotra")
            Start.modDataBase.WriteVersandkostengruppeXML(10)
            Start.modDataBase.WritePriceProductXML(10, "Renrotra")
        Finally
            Execute("UPDATE produkte SET ProduktName='30x45' WHERE ProduktID=106")
        End Try

        Dim filiale As New XmlDocument
        filiale.Load(Path.Combine(folder, "Filiale.xml"))
        Assert.Equal("Filiale Renrotra", filiale.SelectSingleNode("//GeneralSettings/Name").InnerText)
        ' The value is compared to three decimal places, because the text is parsed to Double.
        Assert.Equal(19.0, CDbl(filiale.SelectSingleNode("//GeneralSettings/Vat").InnerText), 3)
        Assert.Equal("-1", filiale.SelectSingleNode("//GeneralSettings/Postversand").InnerText)
        Assert.StartsWith("Ihre erste Bestellung", filiale.SelectSingleNode("//GeneralSettings/RabattHinweistext").InnerText)

        Dim kategorie As New XmlDocument
        kategorie.Load(Path.Combine(folder, "pwProductKategorie.xml"))
        Dim produkte = kategorie.SelectNodes("/Produkte/Produkt")
        ' Six products belong to the branch in the seeded data.
        Assert.Equal(6, produkte.Count)
        Dim poster = kategorie.SelectSingleNode("/Produkte/Produkt[@ProduktName='20x30']")
        Assert.Equal("Poster", poster.Attributes("Produktgruppe").Value)
        Assert.Equal("105", poster.Attributes("InterneProduktID").Value)

        Dim versand As New XmlDocument
        versand.Load(Path.Combine(folder, "pwVersandkostengruppe.xml"))
        Assert.Equal(2.5, CDbl(versand.SelectSingleNode("//Versandkosten[@VersandkostenID='Brief']/@VersandkostenBetrag").Value), 3)

        Dim preise As New XmlDocument
        preise.Load(Path.Combine(folder, "pwPriceProducts.xml"))
        Dim produkt = preise.SelectSingleNode("/PriceProducts/Service1/product[@InterneProduktID='102']")
        Assert.Equal("10x15", produkt.Attributes("Name").Value)
        Assert.Equal("Brief", produkt.Attributes("Versandkostengruppe").Value)
        Assert.Equal("20", preise.SelectSingleNode("/PriceProducts/Service1/Indexprint/@IndexNoThumbs").Value)
        ' The name with the ampersand and quotes must read back unchanged through the XML parser.
        Assert.Equal("30x45 & ""Rahmen""", preise.SelectSingleNode("/PriceProducts/Service1/product[@InterneProduktID='106']/@Name").Value)
        Assert.NotNull(preise.SelectSingleNode("/PriceProducts/Service2/Handling"))
    End Sub

    <Fact>
    Public Sub LoggedErrorLeavesAnExceptionLogRow()
        ' A fresh GUID makes the message unique, so exactly one row matches whatever earlier runs
        ' left; its N form has only hex digits and fits inside the quoted SQL literal.
        Dim marker = "StartTests " & Guid.NewGuid().ToString("N")
        Start.modLogDB.LogDB("pwStartBilderOffline Foto Service Daldanor", "LoggedErrorLeavesAnExceptionLogRow", Start.modLogDB.LogType.Exception, marker)
        Assert.Equal(1L, CLng(Scalar("SELECT COUNT(*) FROM ExceptionLog WHERE Message='" & marker & "'")))
    End Sub

    <Fact>
    Public Sub StartWritesTheFilesAndStartsImageClientWithTheOrderNumber()
        ' The files are removed first, so finding them afterwards proves this run wrote them.
        For Each name In {"Filiale.xml", "pwProductKategorie.xml", "pwVersandkostengruppe.xml", "pwPriceProducts.xml"}
            File.Delete(Path.Combine(OutDir, name))
        Next
        Dim program = StartProgram("start.exe", "", OutDir)
        ' Start must write the files, launch ImageClient and end within 60 seconds.
        Assert.True(program.WaitForExit(60000))
        Assert.True(File.Exists(Path.Combine(OutDir, "pwPriceProducts.xml")))
        ' pgrep takes a regular expression here: ImageClient must be running from OutDir with 1 as
        ' its last argument.
        Dim client = RunningProgram("ImageClient.exe 1$", OutDir)
        Assert.NotNull(client)
        client.Kill()
    End Sub

    <Fact>
    Public Sub StartWithoutDatabaseShowsTheNoConnectionMessageAndEnds()
        ' Port 1 with a 2-second timeout makes the connection fail quickly.
        Dim folder = CopyOfPrograms("Server=127.0.0.1;Port=1;Database=pwwebshop;Uid=x;Password=x;Connection Timeout=2")
        Dim program = StartProgram("start.exe", "", folder)
        ' The pause lets the connection fail and its message appear before any key is pressed.
        Threading.Thread.Sleep(5000)
        Assert.True(AnswerUntilExit(program, 30))
        ' A failed connection leaves neither file behind.
        Assert.False(File.Exists(Path.Combine(folder, "Filiale.xml")))
        Assert.False(File.Exists(Path.Combine(folder, "pwPriceProducts.xml")))
    End Sub

    <Fact>
    Public Sub StartWithoutProductsShowsItsMessageAndEndsWithoutImageClient()
        ' Renaming the branch on every product row leaves the branch with no products, and the
        ' Finally block undoes it.
        Execute("UPDATE produkte SET FilialeID='Renrotra-' WHERE FilialeID='Renrotra'")
        Try
            Dim folder = CopyOfPrograms(ConnectionString)
            Dim program = StartProgram("start.exe", "", folder)
            Assert.True(AnswerUntilExit(program, 30))
            Assert.Null(RunningProgram("ImageClient.exe", folder))
            ' The price file is still written, but it holds no product elements.
            Assert.DoesNotContain("<product", File.ReadAllText(Path.Combine(folder, "pwPriceProducts.xml")))
        Finally
            Execute("UPDATE produkte SET FilialeID='Renrotra' WHERE FilialeID='Renrotra-'")
        End Try
    End Sub

    <Fact>
    Public Sub ABranchIsChosenByItsButtonNameOrAddress()
        ' Each pass clicks one of the first three controls of the first row.
        For Each part In {0, 1, 2}
            ' gFilialeID is cleared on each pass, so the assertion proves that this click set it.
            Start.modGeneralFunctions.gFilialeID = Nothing
            Using f As New Start.frmAuswahlFiliale
                f.Show()
                Dim row = f.FlowLayoutPanel1.Controls(0)
                ' The protected OnClick is invoked, as a user's click would raise it.
                row.Controls(part).GetType().GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(row.Controls(part), {EventArgs.Empty})
                Assert.Equal(Windows.Forms.DialogResult.OK, f.DialogResult)
            End Using
            Assert.Equal("Renrotra", Start.modGeneralFunctions.gFilialeID)
        Next
    End Sub

    <Fact>
    Public Sub InsertWithoutDatabaseGivesNoOrderNumberAndReturns()
        ' The connection string is shared module state, so it is restored in Finally for the other
        ' tests.
        Dim saved = Start.modDataBase.myConnectionString
        Try
            Start.modDataBase.myConnectionString = "Server=127.0.0.1;Port=1;Database=pwwebshop;Uid=x;Password=x;Connection Timeout=2"
            ' An unreachable database gives order number 0 instead of an exception.
            Assert.Equal(0L, Start.modDataBase.GetAuftragsnummer(10, "Renrotra", 0))
        Finally
            Start.modDataBase.myConnectionString = saved
        End Try
    End Sub
End Class
