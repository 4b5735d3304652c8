''' <summary>
''' Runs the invoice editor through new, edited, renumbered and imported invoices and checks what
''' each save writes to the invoice XML under Invoices, the outbox. Each test opens the editor with
''' NewInvoice or EditInvoice, changes controls through run.OnUi or dialogs it waits for, and ends
''' with Save or Cancel. Sums are checked both in the saved file's invoiceSummary and in the totals
''' boxes on the form, and Outbox turns an invoice number into its file's path.
''' </summary>
Public Class EditorTests
    ''' <summary>
    ''' INV-2001 maps to Invoices/INV-2001.xml under the data path.
    ''' </summary>
    Private Shared ReadOnly Outbox As Func(Of String, String) = Function(n) ProgramRun.DataPath("Invoices", n & ".xml")

    <Fact>
    Public Sub NewInvoiceIsSavedListedAndStartsFromZeroTotals()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            ' An existing invoice is opened and cancelled first, so the new one is made after the
            ' editor has held other data; its totals must still start at zero.
            Cancel(run, EditInvoice(run, 0, "INV-1001"))
            Dim fees = NewInvoice(run)
            FillNewInvoice(run, fees, "INV-2001")
            Dim said = Save(run, fees)
            ' Saving with no fee still writes the file; the message only warns.
            Assert.Contains("no fees have been added", said)
            ' The grid order isn't relied on, so the numbers are sorted before comparing.
            Assert.Equal({"INV-1001", "INV-2001"}, GridColumn(run, run.Main.dgvInvoice, "Invoice #").OrderBy(Function(n) n).ToArray())
            Assert.Equal("GBP", Attr(Outbox("INV-2001"), "/invoice/header/invoiceInformation/@currency"))
            Assert.Equal(11, Val(Attr(Outbox("INV-2001"), "/invoice/header/invoiceTo/@ID")))
            Assert.Equal(0, Val(Attr(Outbox("INV-2001"), "/invoice/invoiceSummary/@amountPayable")))
            Assert.Equal(0, Val(Attr(Outbox("INV-2001"), "/invoice/invoiceSummary/@totalFee")))
        End Using
    End Sub

    <Fact>
    Public Sub MissingInvoiceNumberIsRefusedAndNothingSaved()
        Using run As New ProgramRun()
            Dim fees = NewInvoice(run)
            ' An empty number is refused on save; the expected text keeps the trailing space the
            ' message carries.
            FillNewInvoice(run, fees, "")
            run.Click(fees.btnSave)
            Assert.Equal("Validation: Invoice Number is required. ", run.Answer())
            Assert.True(run.OnUi(Function() fees.Visible))
            Cancel(run, fees)
            Assert.Empty(Directory.GetFiles(ProgramRun.DataPath("Invoices")))
        End Using
    End Sub

    <Fact>
    Public Sub EditedOutboxInvoiceIsSavedInPlaceWithoutTheMemberOpenedBefore()
        Using run As New ProgramRun(Sub()
                                        ProgramRun.Place("INV-1001.xml", "Invoices")
                                        ProgramRun.Place("INV-1002.xml", "Invoices")
                                    End Sub)
            ' INV-1002 is opened and cancelled first; the empty member name saved for INV-1001
            ' shows nothing of that earlier member carried over.
            Cancel(run, EditInvoice(run, 0, "INV-1002"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            Assert.Equal("Ocean Star", run.OnUi(Function() fees.txtVesselName.Text))
            Assert.Equal(1, run.OnUi(Function() fees.dgvCorresFees.Rows.Count))
            run.OnUi(Sub() fees.txtDescription.Text = "Cargo damage survey, second visit")
            Save(run, fees)
            Assert.Equal("Cargo damage survey, second visit", Attr(Outbox("INV-1001"), "/invoice/header/invoiceInformation/@description"))
            Assert.Equal("", Attr(Outbox("INV-1001"), "/invoice/header/invoiceTo/member/@name"))
            ' 685.5 is INV-1001's payable amount as placed, unchanged by a description edit.
            Assert.Equal(685.5, Val(Attr(Outbox("INV-1001"), "/invoice/invoiceSummary/@amountPayable")))
        End Using
    End Sub

    <Fact>
    Public Sub RenumberedInvoiceMovesTheOldFileToTheArchive()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            run.OnUi(Sub() fees.txtInvoiceNumber.Text = "INV-1001A")
            Assert.Contains("Changing the invoice number will delete the old invoice", Save(run, fees))
            Assert.Equal("INV-1001A", Attr(Outbox("INV-1001A"), "/invoice/@invoiceNumber"))
            ' The old file is gone from Invoices and kept in Archive under its old number, while
            ' the new number names both the new file and its invoiceNumber attribute.
            Assert.False(File.Exists(Outbox("INV-1001")))
            Assert.True(File.Exists(ProgramRun.DataPath("Archive", "INV-1001.xml")))
        End Using
    End Sub

    <Fact>
    Public Sub SavedImportMovesToTheOutboxAndLeavesTheImportedGrid()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Imports"))
            ' Opened with 1 rather than 0, as each test here that edits an invoice placed under
            ' Imports does.
            Dim fees = EditInvoice(run, 1, "INV-1001")
            Save(run, fees)
            Assert.True(File.Exists(Outbox("INV-1001")))
            Assert.False(File.Exists(ProgramRun.DataPath("Imports", "INV-1001.xml")))
            ' Saving moves the file, so the import grid empties as the outbox grid gains the
            ' invoice.
            Assert.Empty(GridColumn(run, run.Main.dgvImport, "Invoice #"))
            Assert.Equal({"INV-1001"}, GridColumn(run, run.Main.dgvInvoice, "Invoice #"))
        End Using
    End Sub

    <Fact>
    Public Sub FeesDisbursementsAndTaxesMakeTheSummary()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            ' A fee by a new contractor: its rate is kept in refdata.xml.
            run.Click(fees.btnCorresFeesAdd)
            Dim addFees = run.WaitFor(Of frmAddFees)()
            ' 100 an hour for 3 hours gives the 300 typed as the amount; the new contractor's rate
            ' of 100 is then found in refdata.xml.
            FillFee(run, addFees, Day(2024, 2, 12), "Jo Diver", "100", "3", "300", "Hold inspection")
            run.Click(addFees.btnOk)
            ProgramRun.WaitUntil(Function() run.OnUi(Function() fees.dgvCorresFees.Rows.Count) = 2)
            run.WaitClosed(addFees)
            Assert.Equal(100, Val(Attr(ProgramRun.DataPath("Lookup", "refdata.xml"), "//Contractor_List/ContractorName[@name='Jo Diver']/@rate")))
            ' Edit it to four hours, then delete the first fee.
            PickRow(run, fees.dgvCorresFees, 1)
            run.Click(fees.btnCorresFeesEdit)
            addFees = run.WaitFor(Of frmAddFees)()
            run.OnUi(Sub()
                         addFees.txtQuantity.Text = "4"
                         addFees.txtFeeAmount.Text = "400"
                     End Sub)
            run.Click(addFees.btnOk)
            ' The edited fee is 400 and the total 1,000.00, so the fee already in INV-1001 is 600;
            ' deleting row 0 removes it and leaves the 400.
            ProgramRun.WaitUntil(Function() run.OnUi(Function() fees.txtCorresTotalPay.Text) = "1,000.00")
            run.WaitClosed(addFees)
            PickRow(run, fees.dgvCorresFees, 0)
            run.Click(fees.btnCorresFeesDelete)
            ProgramRun.WaitUntil(Function() run.OnUi(Function() fees.dgvCorresFees.Rows.Count) = 1)
            ' Two disbursements added one after the other, the first edited, the second deleted.
            For Each entry In {"Courier|40", "Expert Fees|250"}
                run.Click(fees.btnCorresDisbAdd)
                Dim disb = run.WaitFor(Of frmDisbursements)()
                run.OnUi(Sub()
                             disb.cmbType.SelectedItem = entry.Split("|"c)(0)
                             disb.txtGAmount.Text = entry.Split("|"c)(1)
                             disb.txtComments.Text = "added"
                         End Sub)
                run.Click(disb.btnOk)
                run.WaitClosed(disb)
            Next
            ' One disbursement already in the invoice plus the two added makes three rows.
            Assert.Equal(3, run.OnUi(Function() fees.dgvCorresDisburse.Rows.Count))
            ' Row 1 is the courier entry, raised from 40 to 60; row 2, the 250 of expert fees, is
            ' deleted.
            PickRow(run, fees.dgvCorresDisburse, 1)
            run.Click(fees.btnCorresDisbEdit)
            Dim edit = run.WaitFor(Of frmDisbursements)()
            run.OnUi(Sub() edit.txtGAmount.Text = "60")
            run.Click(edit.btnOk)
            run.WaitClosed(edit)
            PickRow(run, fees.dgvCorresDisburse, 2)
            run.Click(fees.btnCorresDisbDelete)
            ProgramRun.WaitUntil(Function() run.OnUi(Function() fees.dgvCorresDisburse.Rows.Count) = 2)
            ' Taxes: text that is no number is refused, then local tax and VAT make the total.
            For Each box In {fees.txtCorresLocalTax, fees.txtCorresTotalVAT, fees.txtThirdPartyLocalTaxes, fees.txtThirdPartyVATNumber}
                ' The call is made with wait:=False since a message box follows; each of the four
                ' boxes gives the same local-tax message and is then emptied.
                run.TypeInto(box, "1/2", wait:=False)
                Assert.Equal("Data Validation: Total Local Taxes has to be a numeric. ", run.Answer())
                ProgramRun.WaitUntil(Function() run.OnUi(Function() box.Text) = "")
            Next
            run.TypeInto(fees.txtCorresLocalTax, "5")
            run.TypeInto(fees.txtCorresTotalVAT, "15")
            ' Local tax 5 plus VAT 15 shows as 20.00.
            Assert.Equal("20.00", run.OnUi(Function() fees.txtCorresTotalTaxes.Text))
            Save(run, fees)
            Dim saved = Outbox("INV-1001")
            Assert.Equal(400, Val(Attr(saved, "/invoice/payments/fees/fee/@amount")))
            Assert.Equal(1, LoadXml(saved).SelectNodes("/invoice/payments/fees/fee").Count)
            Assert.Equal(400, Val(Attr(saved, "/invoice/invoiceSummary/@totalFee")))
            Assert.Equal(145.5, Val(Attr(saved, "/invoice/invoiceSummary/@totalDisbursements")))
            ' Fees 400 plus disbursements 145.5 (the invoice's own 85.5, which is 685.5 minus 600,
            ' plus the courier's 60) plus taxes 20 gives 565.5.
            Assert.Equal(565.5, Val(Attr(saved, "/invoice/invoiceSummary/@amountPayable")))
        End Using
    End Sub

    <Fact>
    Public Sub ThirdPartyFeeTakesTheCulturesDatesAndDecimals()
        ' A culture with the year first and a decimal comma. It flows from this thread into each
        ' step the program runs for it.
        Dim swedish = New Globalization.CultureInfo("sv-SE")
        ' The culture in force before is kept and put back in Finally, so a failing step doesn't
        ' leave later tests on this thread with Swedish settings.
        Dim before = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = swedish
        Try
            Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
                Dim fees = EditInvoice(run, 0, "INV-1001")
                run.Click(fees.btnThirdPartyAdd)
                Dim addFees = run.WaitFor(Of frmAddFees)()
                ' The date is written as sv-SE writes it and the rate uses a decimal comma: 12,5
                ' an hour for 2 hours gives 25.
                FillFee(run, addFees, New Date(2024, 2, 12).ToString("d", swedish), "Harbour Divers", "12,5", "2", "25", "Hull inspection")
                run.Click(addFees.btnOk)
                ProgramRun.WaitUntil(Function() run.OnUi(Function() fees.dgvThirdPartyPayments.Rows.Count) = 1)
                run.WaitClosed(addFees)
                ' The rate is saved as 12.5 with a point, not in the culture's form.
                Assert.Equal("12.5", Attr(ProgramRun.DataPath("Lookup", "refdata.xml"), "//ThirdPartyContractor_List/ContractorName[@name='Harbour Divers']/@rate"))
                Cancel(run, fees)
            End Using
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub

    <Fact>
    Public Sub MemberAddressIsPickedEditedAndSaved()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            ' Picking a listed member before opening the address dialog fills it with that
            ' member's saved address.
            run.OnUi(Sub() fees.cmbInvTo.SelectedItem = "Blue Sea Shipping")
            run.Click(fees.btnAddress)
            Dim member = run.WaitFor(Of frmMemberAddress)()
            Assert.Equal("10 Harbour Row", run.OnUi(Function() member.txtAddress.Text))
            run.OnUi(Sub() member.txtAddress.Text = "12 Harbour Row")
            run.Click(member.btnOk)
            run.WaitClosed(member)
            Save(run, fees)
            Assert.Equal("Blue Sea Shipping", Attr(Outbox("INV-1001"), "/invoice/header/invoiceTo/member/@name"))
            ' The edited first line is saved together with the member's name and VAT number.
            Assert.Equal("12 Harbour Row", Attr(Outbox("INV-1001"), "/invoice/header/invoiceTo/member/address/@line1"))
            Assert.Equal("EL123456789", Attr(Outbox("INV-1001"), "/invoice/header/invoiceTo/member/@VATNumber"))
        End Using
    End Sub

    <Fact>
    Public Sub MemberAddressDialogStartsAfreshEachTimeItOpens()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            run.OnUi(Sub() fees.cmbInvTo.SelectedItem = "Blue Sea Shipping")
            run.Click(fees.btnAddress)
            Dim member = run.WaitFor(Of frmMemberAddress)()
            run.Click(member.btnOk)
            run.WaitClosed(member)
            ' A name not in the list gets empty boxes, not the last member's address.
            run.OnUi(Sub() fees.cmbInvTo.Text = "Green Fleet")
            run.Click(fees.btnAddress)
            member = run.WaitFor(Of frmMemberAddress)()
            Assert.Equal({"", ""}, run.OnUi(Function() {member.txtAddress.Text, member.txtVatNumber.Text}))
            ' Another member picked and the window closed: the invoice keeps its name.
            run.OnUi(Sub() member.cmbTo.SelectedItem = "Blue Sea Shipping")
            run.OnUi(Sub() member.Close())
            run.WaitClosed(member)
            Assert.Equal("Green Fleet", run.OnUi(Function() fees.cmbInvTo.Text))
            Cancel(run, fees)
        End Using
    End Sub

    <Fact>
    Public Sub OpenedInvoiceKeepsItsOwnMemberThatIsNotInTheList()
        Const member = "/invoice/header/invoiceTo/member"
        Using run As New ProgramRun(Sub()
                                        ProgramRun.Place("INV-1002.xml", "Invoices")
                                        ' The first listed member is taken out of refdata.xml
                                        ' before the run, so the invoice's member is no longer in
                                        ' the list and must be kept as read.
                                        Dim refdata = LoadXml(ProgramRun.DataPath("Lookup", "refdata.xml"))
                                        Dim listed = refdata.SelectSingleNode("//memberlist/member")
                                        listed.ParentNode.RemoveChild(listed)
                                        refdata.Save(ProgramRun.DataPath("Lookup", "refdata.xml"))
                                    End Sub)
            Save(run, EditInvoice(run, 0, "INV-1002"))
            ' The member element is compared as whole XML, so every attribute and child must come
            ' through the open and save unchanged.
            Assert.Equal(LoadXml(Path.Combine(ProgramRun.Folder, "TestData", "INV-1002.xml")).SelectSingleNode(member).OuterXml,
                         LoadXml(Outbox("INV-1002")).SelectSingleNode(member).OuterXml)
        End Using
    End Sub

    <Fact>
    Public Sub PrintPreviewWritesTheInvoiceAsHtml()
        ' result.html in the working folder is removed first, so a page left by an earlier run
        ' can't satisfy the checks below.
        File.Delete("result.html")
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            run.Click(fees.btnPrint)
            ' The desktop has no viewer for the page here, so the program reports that it could
            ' not open it; the page itself is written.
            Assert.Equal("Error while Generate the report", run.Answer().Split(":"c)(1).Trim())
            Dim page = File.ReadAllText("result.html")
            Assert.Contains("Invoice INV-1001", page)
            ' 685.5 is INV-1001's payable amount, so the page carries the invoice's totals.
            Assert.Contains("685.5", page)
            Cancel(run, fees)
        End Using
    End Sub

    <Fact>
    Public Sub CancelClosesWithoutSaving()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim before = File.ReadAllText(Outbox("INV-1001"))
            Dim fees = EditInvoice(run, 0, "INV-1001")
            run.OnUi(Sub() fees.txtDescription.Text = "changed")
            Cancel(run, fees)
            ' The file's whole text is compared with what it held before the edit was cancelled.
            Assert.Equal(before, File.ReadAllText(Outbox("INV-1001")))
            fees = NewInvoice(run)
            FillNewInvoice(run, fees, "INV-2002")
            Cancel(run, fees)
            ' A new invoice cancelled before its first save leaves no file.
            Assert.False(File.Exists(Outbox("INV-2002")))
        End Using
    End Sub

    <Fact>
    Public Sub LastUsedBankComesBackOnTheNextNewInvoice()
        Using run As New ProgramRun()
            Dim fees = NewInvoice(run)
            FillNewInvoice(run, fees, "INV-2003")
            run.OnUi(Sub() fees.txtRemitAddressLine4.Text = "England")
            Save(run, fees)
            fees = NewInvoice(run)
            ' The bank and the fourth remit line given on the saved invoice come back on the next
            ' new one.
            Assert.Equal("Harbour Bank", run.OnUi(Function() fees.txtRemitBank.Text))
            Assert.Equal("England", run.OnUi(Function() fees.txtRemitAddressLine4.Text))
            Cancel(run, fees)
        End Using
    End Sub
End Class
