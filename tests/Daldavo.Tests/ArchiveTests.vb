''' <summary>
''' Exercises the archive window end to end: archived invoices are listed, narrowed by each kind of
''' search, previewed, restored to the outbox and sent to the trash. Listed reads the invoice
''' numbers shown, Find picks a search kind and its text before pressing Find, and Tick sets which
''' rows are checked. Results that come later are polled with WaitUntil rather than read once.
''' </summary>
Public Class ArchiveTests
    Private Shared Function Listed(run As ProgramRun, archive As frmArchive) As String()
        ' Numbers come from the second column and are sorted, so the window's own order never
        ' matters; rows INV-1003 then INV-1001 give {INV-1001, INV-1003}.
        Return run.OnUi(Function() archive.lvwArchivedInvoice.Items.Cast(Of ListViewItem)().Select(Function(i) i.SubItems(1).Text).OrderBy(Function(n) n).ToArray())
    End Function

    Private Shared Sub Find(run As ProgramRun, archive As frmArchive, by As RadioButton, setText As Action)
        ' The radio button is checked before the text is set, in one call, so Find sees the chosen
        ' kind together with its text.
        run.OnUi(Sub()
                     by.Checked = True
                     setText()
                 End Sub)
        run.Click(archive.btnFind)
    End Sub

    Private Shared Sub Tick(run As ProgramRun, archive As frmArchive, ParamArray numbers As String())
        run.OnUi(Sub()
                     For Each item As ListViewItem In archive.lvwArchivedInvoice.Items
                         ' Every row is set, not only the named ones, so a row ticked by an
                         ' earlier step is unticked when its number is left out.
                         item.Checked = numbers.Contains(item.SubItems(1).Text)
                     Next
                 End Sub)
    End Sub

    <Fact>
    Public Sub ArchiveFindsPreviewsRestoresAndDeletes()
        Using run As New ProgramRun(Sub()
                                        ProgramRun.Place("INV-1001.xml", "Archive")
                                        ProgramRun.Place("INV-1003.xml", "Archive")
                                    End Sub)
            run.Click(run.Main.btnArchive)
            Dim archive = run.WaitFor(Of frmArchive)()
            Assert.Equal({"INV-1001", "INV-1003"}, Listed(run, archive))

            ' The lower-case number still finds INV-1001, so the number search ignores case.
            Find(run, archive, archive.rbtInvoiceNo, Sub() archive.txtInvoiceNo.Text = "inv-1001")
            ProgramRun.WaitUntil(Function() Listed(run, archive).SequenceEqual({"INV-1001"}))
            Find(run, archive, archive.rbtClub, Sub() archive.cmbClub.SelectedItem = "Harbour Club")
            ProgramRun.WaitUntil(Function() Listed(run, archive).SequenceEqual({"INV-1003"}))
            ' The reference text matches both invoices, the vessel text matches none, and Show All
            ' brings both back.
            Find(run, archive, archive.rbtReference, Sub() archive.txtReferenceNo.Text = "CMS")
            ProgramRun.WaitUntil(Function() Listed(run, archive).Length = 2)
            Find(run, archive, archive.rbtVessel, Sub() archive.txtVesselName.Text = "No Such Vessel")
            ProgramRun.WaitUntil(Function() Listed(run, archive).Length = 0)
            run.Click(archive.btnShowAll)
            ProgramRun.WaitUntil(Function() Listed(run, archive).Length = 2)

            Tick(run, archive, "INV-1001", "INV-1003")
            run.Click(archive.btnPrintPreview)
            Assert.EndsWith("Please select only one invoice for viewing", run.Answer())
            Tick(run, archive, "INV-1001")
            run.Click(archive.btnPrintPreview)
            ' The desktop has no viewer for the page here; the page itself is written.
            Assert.EndsWith("Error while Generate the report", run.Answer())
            ' The page is awaited to exist before its text is read.
            ProgramRun.WaitUntil(Function() File.Exists(ProgramRun.DataPath("Lookup", "result.html")))
            ProgramRun.WaitUntil(Function() File.ReadAllText(ProgramRun.DataPath("Lookup", "result.html")).Contains("Invoice INV-1001"))

            run.Click(archive.btnRestore)
            ProgramRun.WaitUntil(Function() Listed(run, archive).SequenceEqual({"INV-1003"}))
            Assert.True(File.Exists(ProgramRun.DataPath("Invoices", "INV-1001.xml")))
            Assert.Equal({"INV-1001"}, GridColumn(run, run.Main.dgvInvoice, "Invoice #"))

            Tick(run, archive, "INV-1003")
            run.Click(archive.btnDelete)
            Assert.Equal("Confirm Invoice Delete: Are you sure you want to delete the selected invoices?", run.Answer(DialogResult.Yes))
            ProgramRun.WaitUntil(Function() Listed(run, archive).Length = 0)
            ' The trash is looked for under HOME, so this holds only while XDG_DATA_HOME is unset
            ' or points to HOME/.local/share, the place DeleteFile falls back to.
            Dim trash = Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".local", "share", "Trash")
            Assert.True(File.Exists(Path.Combine(trash, "files", "INV-1003.xml")))
            Assert.Contains("Path=" & ProgramRun.DataPath("Archive", "INV-1003.xml"), File.ReadAllText(Path.Combine(trash, "info", "INV-1003.xml.trashinfo")))
        End Using
    End Sub
End Class
