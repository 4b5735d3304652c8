Imports Portal

''' <summary>
''' The portal stand-in, one for the whole class on the address SystemRefData.xml names: the program's
''' HTTP client keeps idle connections open, and a server restarted on the same port would leave
''' them hanging. Each test lays out a fresh copy of its folder.
''' </summary>
Public Class PortalFixture
    Implements IDisposable

    ''' <summary>
    ''' A new random folder per fixture keeps runs from sharing portal data; Reset empties and
    ''' refills it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "daldavo-portal-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly m_portal As PortalServer

    Public Sub New()
        m_portal = New PortalServer(Folder)
        m_portal.Start()
    End Sub

    Public Sub Reset()
        ' Deleting before copying removes anything an earlier test sent or changed, since
        ' CopyFolder only overwrites matching files.
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        ProgramRun.CopyFolder(Path.Combine(ProgramRun.Folder, "PortalData"), Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_portal.Stop()
    End Sub
End Class

Public Class PortalTests
    Implements IClassFixture(Of PortalFixture)

    Private ReadOnly m_portalFolder As String

    ''' <summary>
    ''' xUnit gives each test a new instance of this class with the shared fixture, so Reset runs
    ''' before every test.
    ''' </summary>
    Public Sub New(portal As PortalFixture)
        portal.Reset()
        m_portalFolder = portal.Folder
    End Sub

    Private Function Received(club As String) As String()
        Dim folder = Path.Combine(m_portalFolder, "Received", club)
        ' The names are sorted so they compare as an ordered array; a club folder the portal never
        ' created yields an empty array rather than an error.
        Return If(Directory.Exists(folder), Directory.GetFiles(folder).Select(Function(f) Path.GetFileName(f)).OrderBy(Function(n) n).ToArray(), New String() {})
    End Function

    ''' <summary>Opens Sent, picks the club, ticks every invoice listed and presses OK.</summary>
    Private Shared Function SendAll(run As ProgramRun, club As String) As frmInvoiceList
        run.Click(run.Main.btnSent)
        Dim list = run.WaitFor(Of frmInvoiceList)()
        run.OnUi(Sub()
                     ' The club is chosen before ticking, and every item then listed is checked,
                     ' so all invoices shown for that club are sent.
                     list.cmbClubList.SelectedItem = club
                     For Each item As ListViewItem In list.lstInvoices.Items
                         item.Checked = True
                     Next
                 End Sub)
        run.Click(list.btnOk)
        Return list
    End Function

    Private Shared Sub LogIn(run As ProgramRun, user As String, password As String)
        ' The login dialog appears only after OK on the list, so this waits for it.
        Dim login = run.WaitFor(Of frmPassword)()
        run.OnUi(Sub()
                     login.txtUserName.Text = user
                     login.txtPassWord.Text = password
                 End Sub)
        run.Click(login.btnOk)
    End Sub

    <Fact>
    Public Sub WrongPasswordSendsNothingThenTheRightOneSendsAndArchives()
        Using run As New ProgramRun(Sub()
                                        ProgramRun.Place("INV-1001.xml", "Invoices")
                                        ProgramRun.Place("INV-1002.xml", "Invoices")
                                    End Sub)
            Dim list = SendAll(run, "North Mutual")
            LogIn(run, "sam", "wrong")
            ' The refusal is answered before waiting for the list to close, since that message box
            ' holds it open.
            Assert.StartsWith("Authentication Error: Your username and/or password were not recognized", run.Answer())
            run.WaitClosed(list)
            Assert.Empty(Received("11"))
            Assert.Equal(2, Directory.GetFiles(ProgramRun.DataPath("Invoices")).Length)
            ' The failed check goes no further: nothing is stamped for the archive.
            Assert.All(Directory.GetFiles(ProgramRun.DataPath("Invoices")), Sub(f) Assert.Equal("0001-01-01", Attr(f, "/invoice/@archiveDate")))

            list = SendAll(run, "North Mutual")
            LogIn(run, "sam", "harbour1")
            ' Both invoices go in one send, so only the common prefix of the message is checked.
            Assert.StartsWith("Send Invoice : Invoices - INV-100", run.Answer())
            run.WaitClosed(list)
            Assert.Equal({"INV-1001.xml", "INV-1002.xml"}, Received("11"))
            Assert.Empty(Directory.GetFiles(ProgramRun.DataPath("Invoices")))
            Assert.Empty(GridColumn(run, run.Main.dgvInvoice, "Invoice #"))
            ' The archive date is stamped with today's date, formatted as yyyy-MM-dd.
            Assert.Equal(Date.Today.ToString("yyyy-MM-dd"), Attr(ProgramRun.DataPath("Archive", "INV-1001.xml"), "/invoice/@archiveDate"))
        End Using
    End Sub

    <Fact>
    Public Sub InvoiceForAClubNotApprovedIsNotAcceptedAndStays()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1003.xml", "Invoices"))
            Dim list = SendAll(run, "Harbour Club")
            LogIn(run, "sam", "harbour1")
            Assert.Equal("Invoice Not Accepted: Correspondent is not approved for the selected Club: Harbour Club", run.Answer())
            run.WaitClosed(list)
            Assert.Empty(Received("12"))
            ' A refused invoice stays in the outbox on disk and in the grid.
            Assert.True(File.Exists(ProgramRun.DataPath("Invoices", "INV-1003.xml")))
            Assert.Equal({"INV-1003"}, GridColumn(run, run.Main.dgvInvoice, "Invoice #"))
        End Using
    End Sub

    <Fact>
    Public Sub NewerPortalVersionBringsItsReferenceFilesIntoLookup()
        Dim served = Path.Combine(m_portalFolder, "Files", "Correspondents")
        Dim version = LoadXml(Path.Combine(served, "Version.xml"))
        ' Raising the served minor version makes the portal newer than the local copy; the extra
        ' currency in the served SystemRefData.xml marks that file so its copy into Lookup can be
        ' recognised.
        CType(version.SelectSingleNode("/version/current"), XmlElement).SetAttribute("minor", "4")
        version.Save(Path.Combine(served, "Version.xml"))
        Dim refData = LoadXml(Path.Combine(ProgramRun.Folder, "Shipped", "SystemRefData.xml"))
        Dim yen = refData.CreateElement("currency")
        yen.SetAttribute("pkid", "JPY")
        yen.InnerText = "Yen"
        refData.SelectSingleNode("/systemdefaults/currencies").AppendChild(yen)
        refData.Save(Path.Combine(served, "SystemRefData.xml"))
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim list = SendAll(run, "North Mutual")
            LogIn(run, "sam", "harbour1")
            Assert.StartsWith("Send Invoice : Invoice - INV-1001", run.Answer())
            run.WaitClosed(list)
        End Using
        ' These are read after the run has ended, from the Lookup files the send brought over.
        Assert.Equal("4", Attr(ProgramRun.DataPath("Lookup", "Version.xml"), "/version/current/@minor"))
        Assert.Equal("Yen", Attr(ProgramRun.DataPath("Lookup", "SystemRefData.xml"), "//currency[@pkid='JPY']/text()"))
    End Sub
End Class
