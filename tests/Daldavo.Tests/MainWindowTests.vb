''' <summary>
''' Drives the main window from the test thread through ProgramRun. Each test lays invoice files
''' into the Data folders, either in the setup action before the program starts or afterwards
''' followed by a refresh. It then works the grids and buttons and checks both what the grids show
''' and where the files end up on disk. Reads go through run.OnUi because the controls belong to the
''' program's UI thread. Clicks are only queued, so each check waits on a message box with
''' run.Answer or polls with WaitUntil first.
''' </summary>
Public Class MainWindowTests
    <Fact>
    Public Sub StartListsTheInvoicesInTheOutbox()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            ' Each row is flattened to "invoice|vessel", so one array comparison checks both
            ' columns and the number of rows; with one file placed, exactly one row is expected.
            Dim rows = run.OnUi(Function() run.Main.dgvInvoice.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Invoice #").Value) & "|" & CStr(r.Cells("Vessel Name").Value)).ToArray())
            Assert.Equal({"INV-1001|Ocean Star"}, rows)
        End Using
    End Sub

    <Fact>
    Public Sub StartTurnsAVersionOneInvoiceIntoTheCurrentShape()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-0901.xml", "Invoices"))
            Assert.Equal({"INV-0901"}, GridColumn(run, run.Main.dgvInvoice, "Invoice #"))
            ' The start both lists the older file and rewrites it in place, so the checks below
            ' read the converted file back from disk.
            Dim file = ProgramRun.DataPath("Invoices", "INV-0901.xml")
            Assert.Equal("2", Attr(file, "/invoice/@version"))
            ' Only the presence of the taxes total is checked, not its value.
            Assert.NotNull(Attr(file, "/invoice/thirdPartyPayments/taxes/@total"))
            Assert.Equal("", Attr(file, "/invoice/header/invoiceTo/member/@name"))
        End Using
    End Sub

    <Fact>
    Public Sub StartThatFailsSaysSo()
        ' The answering task starts before the program, because the failing start shows its
        ' message box before any main window exists; said.Result blocks until that box has been
        ' answered.
        Dim said = ProgramRun.AnswerAtStart()
        Using run As New ProgramRun(Sub()
                                        Dim version = LoadXml(ProgramRun.DataPath("Lookup", "Version.xml"))
                                        ' Removing the latest element from the laid-out
                                        ' Version.xml is what makes the start fail.
                                        version.DocumentElement.RemoveChild(version.SelectSingleNode("/version/latest"))
                                        version.Save(ProgramRun.DataPath("Lookup", "Version.xml"))
                                    End Sub)
            Assert.StartsWith("Daldavo - Offline: An error occured while starting the program.", said.Result)
        End Using
    End Sub

    <Fact>
    Public Sub RefreshListsNewFilesAndSendsUnreadableOnesToReject()
        Using run As New ProgramRun()
            ' These files arrive after the start has listed the outbox, so only the refresh can
            ' pick them up.
            ProgramRun.Place("INV-1001.xml", "Invoices")
            File.WriteAllText(ProgramRun.DataPath("Invoices", "BROKEN.xml"), "not an invoice")
            run.OnUi(Sub() run.Main.tabCtrlDaldavo.SelectedIndex = 0)
            run.Click(run.Main.btnRefresh)
            ' The unreadable file raises a message box first, and the grid is checked only after
            ' answering it, polling until the single good row shows.
            Assert.StartsWith("Validation: Unable to load invoice document (LoadInvoice)", run.Answer())
            ProgramRun.WaitUntil(Function() GridColumn(run, run.Main.dgvInvoice, "Invoice #").Length = 1)
            Assert.Equal({"INV-1001"}, GridColumn(run, run.Main.dgvInvoice, "Invoice #"))
            Assert.True(File.Exists(ProgramRun.DataPath("Reject", "BROKEN.xml")))
            Assert.False(File.Exists(ProgramRun.DataPath("Invoices", "BROKEN.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub RemoveArchivesAnOutboxInvoiceAndDeletesAnImportedOne()
        Using run As New ProgramRun(Sub()
                                        ProgramRun.Place("INV-1001.xml", "Invoices")
                                        ProgramRun.Place("INV-1002.xml", "Imports")
                                    End Sub)
            run.OnUi(Sub() run.Main.tabCtrlDaldavo.SelectedIndex = 0)
            PickRow(run, run.Main.dgvInvoice, 0)
            run.Click(run.Main.btnRemove)
            ' Yes confirms; for the outbox tab the file is moved to Archive rather than deleted.
            Assert.Equal("Confirm File Delete: Are you sure you want to delete 'INV-1001' ?", run.Answer(DialogResult.Yes))
            ProgramRun.WaitUntil(Function() GridColumn(run, run.Main.dgvInvoice, "Invoice #").Length = 0)
            Assert.True(File.Exists(ProgramRun.DataPath("Archive", "INV-1001.xml")))
            Assert.False(File.Exists(ProgramRun.DataPath("Invoices", "INV-1001.xml")))

            run.OnUi(Sub() run.Main.tabCtrlDaldavo.SelectedIndex = 1)
            PickRow(run, run.Main.dgvImport, 0)
            run.Click(run.Main.btnRemove)
            run.Answer(DialogResult.Yes)
            ProgramRun.WaitUntil(Function() GridColumn(run, run.Main.dgvImport, "Invoice #").Length = 0)
            Assert.False(File.Exists(ProgramRun.DataPath("Imports", "INV-1002.xml")))
            ' The import is deleted outright: it appears neither in Imports nor in Archive.
            Assert.False(File.Exists(ProgramRun.DataPath("Archive", "INV-1002.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub PrintWritesTheSelectedInvoiceAsHtml()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            run.OnUi(Sub() run.Main.tabCtrlDaldavo.SelectedIndex = 0)
            PickRow(run, run.Main.dgvInvoice, 0)
            run.Click(run.Main.btnPrint)
            ' The desktop has no viewer for the page here; the page itself is written.
            Assert.Equal("Error while Generate the report", run.Answer().Split(":"c)(1).Trim())
            Dim page = File.ReadAllText(ProgramRun.DataPath("Lookup", "TempPage.html"))
            Assert.Contains("Invoice INV-1001", page)
            ' The stylesheet path is taken relative to the program folder, and the page's
            ' backslashes and doubled slashes are normalised, so the link matches however the page
            ' writes its separators.
            Assert.Contains(ProgramRun.DataPath("Lookup", "Styles.css").Replace(ProgramRun.Folder, ""), page.Replace("\", "/").Replace("//", "/"))
        End Using
    End Sub
End Class
