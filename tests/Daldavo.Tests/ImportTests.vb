''' <summary>
''' Imports LEDES files through the import window and checks the invoice XML written under Imports:
''' two LEDES 98B invoices from one file, a 98BI invoice with tax, and a LEDES 2000 XML file refused
''' on its second import, then files with a missing fee date, no header, a mismatched amount or a
''' bad invoice date. Import fills the window and presses Import, Imported names the file an invoice
''' number gives, and Amounts reads the numbers an XPath picks. Each test reads the program's answer
''' before waiting for the window to close.
''' </summary>
Public Class ImportTests
    ''' <summary>Opens Import, picks the format, the file and the currency, and presses Import.</summary>
    Private Shared Function Import(run As ProgramRun, testFile As String, xml As Boolean, currency As String) As frmImport
        run.Click(run.Main.btnImport)
        Dim form = run.WaitFor(Of frmImport)()
        ' The format is picked before the file is chosen, and the currency before Import is
        ' pressed.
        run.OnUi(Sub() If xml Then form.rbtXml.Checked = True Else form.rbtCsv.Checked = True)
        run.Click(form.btnLedesFile)
        run.ChooseFile(form.ofdgfile, Path.Combine(ProgramRun.Folder, "TestData", testFile))
        run.OnUi(Sub() form.cmbInvoiceCurrency.SelectedItem = currency)
        run.Click(form.btnImport)
        Return form
    End Function

    Private Shared Function Imported(number As String) As String
        Return ProgramRun.DataPath("Imports", number & ".xml")
    End Function

    Private Shared Function Amounts(file As String, xpath As String) As Double()
        ' Val reads each value with a point as the decimal sign whatever the culture, so 35.5
        ' stays 35.5.
        Return LoadXml(file).SelectNodes(xpath).Cast(Of XmlNode)().Select(Function(n) Val(n.Value)).ToArray()
    End Function

    <Fact>
    Public Sub Ledes98BWithTwoInvoicesCreatesBoth()
        Using run As New ProgramRun()
            Dim form = Import(run, "ledes98b.csv", False, "Sterling (GBP)")
            Dim said = run.Answer()
            Assert.Contains("L-501", said)
            Assert.Contains("L-502", said)
            run.WaitClosed(form)
            Assert.Equal({500.0, 450.0}, Amounts(Imported("L-501"), "/invoice/payments/fees/fee/@amount"))
            Assert.Equal({125.0}, Amounts(Imported("L-501"), "/invoice/payments/disbursements/disbursement/@amount"))
            ' 500 plus 450 in fees plus the 125 disbursement makes 1075.
            Assert.Equal(1075, Val(Attr(Imported("L-501"), "/invoice/invoiceSummary/@amountPayable")))
            Assert.Equal("GBP", Attr(Imported("L-501"), "/invoice/header/invoiceInformation/@currency"))
            Assert.Equal({300.0}, Amounts(Imported("L-502"), "/invoice/payments/fees/fee/@amount"))
            ' L-502's one fee of 300 is stored with the unit Fixed Amount.
            Assert.Equal("Fixed Amount", Attr(Imported("L-502"), "/invoice/payments/fees/fee/@unit"))
            Assert.Equal({"L-501", "L-502"}, GridColumn(run, run.Main.dgvImport, "Invoice #").OrderBy(Function(n) n).ToArray())
            ' The editor opens what the import wrote.
            Dim fees = EditInvoice(run, 1, "L-501")
            Assert.Equal(2, run.OnUi(Function() fees.dgvCorresFees.Rows.Count))
            ' The currency saved as the code GBP is shown in the editor by its full name.
            Assert.Equal("Sterling (GBP)", run.OnUi(Function() fees.cmbInvCurrency.Text))
            Cancel(run, fees)
        End Using
    End Sub

    <Fact>
    Public Sub Ledes98BICreatesTheInvoiceWithItsTax()
        Using run As New ProgramRun()
            Dim form = Import(run, "ledes98bi.csv", False, "US Dollar (USD)")
            Assert.Contains("BI-701", run.Answer())
            run.WaitClosed(form)
            Assert.Equal({400.0, 250.0}, Amounts(Imported("BI-701"), "/invoice/payments/fees/fee/@amount"))
            Assert.Equal({60.0}, Amounts(Imported("BI-701"), "/invoice/payments/disbursements/disbursement/@amount"))
            ' Fees 650 plus the 60 disbursement is 710; the 142 of tax brings the total to 852.
            Assert.Equal(142, Val(Attr(Imported("BI-701"), "/invoice/invoiceSummary/@totalTaxes")))
            Assert.Equal(852, Val(Attr(Imported("BI-701"), "/invoice/invoiceSummary/@amountPayable")))
            Assert.Equal("USD", Attr(Imported("BI-701"), "/invoice/header/invoiceInformation/@currency"))
        End Using
    End Sub

    <Fact>
    Public Sub Ledes2000XmlIsImportedOnceAndRefusedTheSecondTime()
        Using run As New ProgramRun()
            Dim form = Import(run, "ledes2000.xml", True, "Euro (EUR)")
            Assert.Contains("X-900", run.Answer())
            run.WaitClosed(form)
            Assert.Equal({480.0}, Amounts(Imported("X-900"), "/invoice/payments/fees/fee/@amount"))
            Assert.Equal({35.5}, Amounts(Imported("X-900"), "/invoice/payments/disbursements/disbursement/@amount"))
            ' 480 in fees plus 35.5 of disbursement gives 515.5.
            Assert.Equal(515.5, Val(Attr(Imported("X-900"), "/invoice/invoiceSummary/@amountPayable")))
            Assert.Equal("EUR", Attr(Imported("X-900"), "/invoice/header/invoiceInformation/@currency"))
            Assert.Equal("Blue Horizon", Attr(Imported("X-900"), "/invoice/header/invoiceInformation/@name"))

            ' The same file again finds X-900 already under Imports: two answers follow, the path
            ' of the existing file and then that nothing was made.
            form = Import(run, "ledes2000.xml", True, "Euro (EUR)")
            Dim said = run.Answer()
            Assert.StartsWith("Invoice Creation: Invoice already exists in : ", said)
            ' The path in the message has a backslash before the file name, so the expected text
            ' uses one.
            Assert.EndsWith("Imports\X-900.xml", said)
            Assert.Equal("Invoice Creation: No invoices have been created.", run.Answer())
            run.WaitClosed(form)
        End Using
    End Sub

    <Fact>
    Public Sub FeeLineWithoutADateIsDroppedAndTheOthersKept()
        Using run As New ProgramRun()
            Dim form = Import(run, "nodate98b.csv", False, "Sterling (GBP)")
            Assert.Contains("L-601", run.Answer())
            run.WaitClosed(form)
            ' The fee line with no date is left out; only the 500 line remains.
            Assert.Equal({500.0}, Amounts(Imported("L-601"), "/invoice/payments/fees/fee/@amount"))
        End Using
    End Sub

    <Fact>
    Public Sub FileThatCanNotBeReadIsReportedAndNothingIsWritten()
        Using run As New ProgramRun()
            Dim form = Import(run, "noheader98b.csv", False, "Sterling (GBP)")
            Assert.StartsWith("Ledes File Parse Error: ", run.Answer())
            run.WaitClosed(form)
            form = Import(run, "mismatch98b.csv", False, "Sterling (GBP)")
            Assert.StartsWith("Ledes File Parse Error: A line item amount does not match", run.Answer())
            run.WaitClosed(form)
            ' Neither failed file writes anything, so Imports is still empty.
            Assert.Empty(Directory.GetFiles(ProgramRun.DataPath("Imports")))
        End Using
    End Sub

    <Fact>
    Public Sub BadInvoiceDateIsReportedAndNothingIsWritten()
        Using run As New ProgramRun()
            Dim form = Import(run, "baddate98b.csv", False, "Sterling (GBP)")
            ' The message begins with a lower-case validation, and no file is written for L-503.
            Assert.Equal("validation: Please correct invoice date format in invoice number : L-503", run.Answer())
            run.WaitClosed(form)
            Assert.Empty(Directory.GetFiles(ProgramRun.DataPath("Imports")))
        End Using
    End Sub
End Class
