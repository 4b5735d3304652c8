' Loads a saved invoice into the fees form and works out its totals. PopulateForm copies the
' header, party, incident, payee and bank fields from m_objInvoice. For each fees or disbursements
' grid, a Load method rebuilds a DataTable from the invoice XML file. PopulatePaymentsToYou or
' PopulateDisbursements then binds that table, and a totalling method sums one grid column into a
' textbox. TotalSummary reads those textboxes back, so it must run after every grid is bound and
' totalled. Each Catch re-raises the error with "->frmFees::" and the method name added to
' Err.Source, which builds a call chain.
Imports BL
Imports System.Xml

Partial Public Class frmFees
    Inherits Form

    ''' <summary>
    ''' Index 1 binds the third-party fees grid, and any other value binds the correspondent fees
    ''' grid. The matching flag is cleared before binding, so an empty table leaves it False and
    ''' only a grid with rows sets it True.
    ''' </summary>
    Private Sub PopulatePaymentsToYou(ByVal Index As Integer, ByVal FeeList As DataTable)
        Const FUNCTION_NAME As String = "::PopulatePaymentsToYou"
        Try

            If Index = 1 Then

                m_IsThirdPartyPaymentCount = False
                dgvThirdPartyPayments.DataSource = FeeList
                If dgvThirdPartyPayments.Rows.Count > 0 Then
                    m_IsThirdPartyPaymentCount = True
                End If

            Else

                m_IsCorresFeesCount = False
                dgvCorresFees.DataSource = FeeList
                If dgvCorresFees.Rows.Count > 0 Then
                    m_IsCorresFeesCount = True
                End If

            End If


        Catch ex As Exception
            ' Re-raises with the same number and description and extends the source, for example
            ' "X->frmFees::PopulatePaymentsToYou", so callers see where the failure passed
            ' through.
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Index rule as PopulatePaymentsToYou: 1 is third party, anything else is
    ''' correspondent. Only the third-party branch keeps a row flag.
    ''' </summary>
    Private Sub PopulateDisbursements(ByVal Index As Integer, ByVal DisbursementsTable As DataTable)

        Const FUNCTION_NAME As String = "::PopulateDisbursements"
        Try

            If Index = 1 Then

                ' Reset first so that rebinding to an empty table does not leave a stale True.
                m_IsThirdPartyDisburseCount = False
                dgvThirdPartyDisburse.DataSource = DisbursementsTable
                If dgvThirdPartyDisburse.Rows.Count > 0 Then
                    m_IsThirdPartyDisburseCount = True
                End If

            Else

                dgvCorresDisburse.DataSource = DisbursementsTable
                If dgvCorresDisburse.Rows.Count > 0 Then
                End If

            End If

        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each grid's Edit and Delete buttons are enabled only when that grid has at least one row, so
    ''' they never act on an empty grid.
    ''' </summary>
    Private Sub CheckButtons()
        If dgvCorresFees.Rows.Count < 1 Then
            btnCorresFeesEdit.Enabled = False
            btnCorresFeesDelete.Enabled = False
        Else
            btnCorresFeesEdit.Enabled = True
            btnCorresFeesDelete.Enabled = True
        End If

        If dgvCorresDisburse.Rows.Count < 1 Then
            btnCorresDisbEdit.Enabled = False
            btnCorresDisbDelete.Enabled = False
        Else
            btnCorresDisbEdit.Enabled = True
            btnCorresDisbDelete.Enabled = True
        End If

        If dgvThirdPartyPayments.Rows.Count < 1 Then
            btnThirdPartyEdit.Enabled = False
            btnThirdPartyDelete.Enabled = False
        Else
            btnThirdPartyEdit.Enabled = True
            btnThirdPartyDelete.Enabled = True
        End If

        If dgvThirdPartyDisburse.Rows.Count < 1 Then
            btnThirdPartyDisburseEdit.Enabled = False
            btnThirdPartyDisburseDelete.Enabled = False
        Else
            btnThirdPartyDisburseEdit.Enabled = True
            btnThirdPartyDisburseDelete.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Both buttons start enabled, and then the end tabs switch one off. With 4 tabs, index 3
    ''' disables Next and index 0 disables Previous. With a single tab, both are disabled.
    ''' </summary>
    Private Sub CheckTab()
        btnPrevious.Enabled = True
        btnNext.Enabled = True
        If (TabFee.SelectedIndex = TabFee.TabCount - 1) Then
            btnNext.Enabled = False
        End If
        If TabFee.SelectedIndex = 0 Then
            btnPrevious.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The order matters: each drop-down list is filled before its text is set, and each grid is
    ''' bound before it is summed. TotalSummary runs last because it reads every total textbox
    ''' written above.
    ''' </summary>
    Private Sub PopulateForm() ' invoked from form load
        Const FUNCTION_NAME As String = "::PopulateForm"

        Try

            Dim i As Integer

            'invoice details
            txtDate.Text = Format(m_objInvoice.InvoiceDate, m_objCommon.LocalSetting.GetShortDateFormat)

            ' A stored number may begin with an apostrophe, which is dropped for display. For
            ' example, "'00123" becomes "00123". Mid with the full length simply returns the rest
            ' of the string.
            If Mid(m_objInvoice.invoicenumber, 1, 1) = "'" Then
                txtInvoiceNumber.Text = Mid(m_objInvoice.invoicenumber, 2, Len(m_objInvoice.invoicenumber))
                ' Keeps the number exactly as displayed, without the apostrophe, in both branches.
                m_strInvoiceNumber = txtInvoiceNumber.Text
            Else
                txtInvoiceNumber.Text = m_objInvoice.invoicenumber
                m_strInvoiceNumber = txtInvoiceNumber.Text
            End If

            txtPeriodCovered.Text = Format(m_objInvoice.coveredfrom, m_objCommon.LocalSetting.GetShortDateFormat)
            txtTo.Text = Format(m_objInvoice.coveredto, m_objCommon.LocalSetting.GetShortDateFormat)
            chkFinalInvoice.Checked = m_objInvoice.finalinvoice

            'invoice to
            GetDDM(1)

            ' Clears any earlier text and selection so that a club alias missing from the list
            ' leaves the combo blank.
            cmbInvToName.Text = ""
            cmbInvToName.SelectedIndex = -1
            cmbInvToName.Refresh()
            ' The text is set, and m_IspageLoad cleared, only when an item equals the stored
            ' alias. If nothing matches, both stay as they were.
            For i = 0 To cmbInvToName.Items.Count - 1
                If m_objInvoice.invoicetoclubalias = cmbInvToName.Items(i) Then
                    cmbInvToName.Text = m_objInvoice.invoicetoclubalias
                    m_IspageLoad = False
                    Exit For
                End If
            Next

            ' Called only after the club name has been placed in cmbInvToName.
            GetMemberList()

            ' A VB string comparison treats Nothing as equal to String.Empty, so a Nothing value
            ' also lands here and shows as "".
            If m_objInvoice.invoiceto = String.Empty Then
                cmbInvTo.Text = ""
            Else
                cmbInvTo.Text = m_objInvoice.invoiceto
            End If

            txtInvToAddressLine1.Text = m_objInvoice.invoicetoaddress1
            txtInvToAddressLine2.Text = m_objInvoice.invoicetoaddress2
            txtInvToAddressLine3.Text = m_objInvoice.invoicetoaddress3
            txtInvToAddressLine4.Text = m_objInvoice.invoicetoaddress4

            cmbInvToContactName.Text = m_objInvoice.invoicetocontactname
            txtInvToEmail.Text = m_objInvoice.invoicetoemail
            txtInvToClubRef.Text = Trim(m_objInvoice.invoicetoclubreference)

            'invoice from
            GetDDMInvoiceFrom(1)

            ' Each If below turns a Nothing or empty stored value into "". VB's = treats Nothing
            ' and "" as equal.
            If m_objInvoice.invoicefrom = String.Empty Then
                cmbInvFromName.Text = ""
            Else
                ' Clears the previous selection before setting the free text, so a stale list item
                ' does not stay selected.
                cmbInvFromName.SelectedIndex = -1
                cmbInvFromName.Text = m_objInvoice.invoicefrom
            End If

            If m_objInvoice.invoicefromaddress1 = String.Empty Then
                txtInvFromAddressLine1.Text = ""
            Else
                txtInvFromAddressLine1.Text = m_objInvoice.invoicefromaddress1
            End If

            If m_objInvoice.invoicefromaddress2 = String.Empty Then
                txtInvFromAddressLine2.Text = ""
            Else
                txtInvFromAddressLine2.Text = m_objInvoice.invoicefromaddress2
            End If

            If m_objInvoice.invoicefromaddress3 = String.Empty Then
                txtInvFromAddressLine3.Text = ""
            Else
                txtInvFromAddressLine3.Text = m_objInvoice.invoicefromaddress3
            End If

            If m_objInvoice.invoicefromaddress4 = String.Empty Then
                txtInvFromAddressLine4.Text = ""
            Else
                txtInvFromAddressLine4.Text = m_objInvoice.invoicefromaddress4
            End If

            If m_objInvoice.invoicefromcontactname = String.Empty Then
                cmbInvFromContactName.Text = ""
            Else
                cmbInvFromContactName.Text = m_objInvoice.invoicefromcontactname
            End If

            If m_objInvoice.invoicefromemail = String.Empty Then
                txtInvFromEmail.Text = ""
            Else
                txtInvFromEmail.Text = m_objInvoice.invoicefromemail
            End If

            If m_objInvoice.invoicefromclubref = String.Empty Then
                txtInvFromReference.Text = ""
            Else
                txtInvFromReference.Text = m_objInvoice.invoicefromclubref
            End If

            If m_objInvoice.invoicefromtelephone = String.Empty Then
                txtInvFromTel.Text = ""
            Else
                txtInvFromTel.Text = m_objInvoice.invoicefromtelephone
            End If

            If m_objInvoice.invoicefromfax = String.Empty Then
                txtInvFromFax.Text = ""
            Else
                txtInvFromFax.Text = m_objInvoice.invoicefromfax
            End If

            'incident
            txtVesselName.Text = m_objInvoice.vesselname
            ' The incident fields are copied directly, with no empty-value check.
            txtVoyageNumber.Text = m_objInvoice.voyagenumber
            ' Dates are formatted with the local short-date pattern, as the invoice and coverage
            ' dates are above.
            txtIncDate.Text = Format(m_objInvoice.incidentdate, m_objCommon.LocalSetting.GetShortDateFormat)
            txtIncPlace.Text = m_objInvoice.port
            txtDescription.Text = m_objInvoice.Description

            'Payee
            GetPayeeDDM(1)

            ' Fills the payee list first, then clears the selection and puts the stored payee name
            ' in as text.
            cmbPayeeName.SelectedIndex = -1
            cmbPayeeName.Text = m_objInvoice.payeename
            txtPayeeAddressLine1.Text = m_objInvoice.payeeaddress1
            txtPayeeAddressLine2.Text = m_objInvoice.payeeaddress2
            txtPayeeAddressLine3.Text = m_objInvoice.payeeaddress3
            txtPayeeAddressLine4.Text = m_objInvoice.payeeaddress4
            ' Always blanked. No invoice field feeds a fifth payee address line.
            txtPayeeAddressLine5.Text = ""
            txtPayeeRegistration.Text = m_objInvoice.payeeregistration

            ' Fills the currency list before the stored currency is shown.
            GetCurrencyDDM() ' get payee currency

            ' The currency text is shown only when m_IsInvoice is True.
            If m_IsInvoice = True Then
                txtAmtPayable1.Text = m_objInvoice.currency
            End If

            txtPayeeVATNumber.Text = m_objInvoice.payeeVAT

            'Remittance Instructions
            cmbRemitAccName.SelectedIndex = -1
            txtRemitAccNumber.Text = m_objInvoice.accnumber
            txtRemitSortCode.Text = m_objInvoice.accsort
            txtRemitSwift.Text = m_objInvoice.accswift

            'Bank
            GetBankDDM(1)

            ' The selection is cleared again after GetBankDDM(1) refills the list, so the stored
            ' account name shows as plain text.
            cmbRemitAccName.SelectedIndex = -1
            cmbRemitAccName.Text = m_objInvoice.accname
            txtRemitBank.Text = m_objInvoice.bankname
            txtRemitAddressLine1.Text = m_objInvoice.bankaddress1
            txtRemitAddressLine2.Text = m_objInvoice.bankaddress2
            txtRemitAddressLine3.Text = m_objInvoice.bankaddress3
            txtRemitAddressLine4.Text = m_objInvoice.bankaddress4

            ' Correspondent fees are loaded from XML into m_dtCorrespondFee, then bound with index
            ' 0, then summed by fgSummary.
            LoadCorrespondFee()


            PopulatePaymentsToYou(0, m_dtCorrespondFee)


            ' Shows the summary before the totals are recomputed. TotalSummary calls
            ' PopulateSummary again at the end with the new figures.
            PopulateSummary()
            fgSummary()

            LoadCorrespondDisbursments()

            PopulateDisbursements(0, m_dtCorrespondDisbursments)
            TotDisbursements()

            ' With "###,###,###.00", 1234.5 shows as "1,234.50", 0 shows as ".00" and 0.5 shows as
            ' ".50". TotalSummary reads these strings back.
            txtCorresLocalTax.Text = m_objInvoice.TotalLocalTax.ToString("###,###,###.00")
            txtCorresTotalVAT.Text = m_objInvoice.TotalVAT.ToString("###,###,###.00")
            txtCorresTotalTaxes.Text = m_objInvoice.TotalTax.ToString("###,###,###.00")

            LoadThirdPartydFee()

            ' Index 1 sends the table to the third-party grid.
            PopulatePaymentsToYou(1, m_dtThirdPartydFee)
            fgTPSummary()

            LoadThirdPartyDisbursments()

            PopulateDisbursements(1, m_dtThirdPartydDisburse)
            TotTPDisbursements()

            txtThirdPartyLocalTaxes.Text = m_objInvoice.TPTotalLocalTax.ToString("###,###,###.00")
            ' This textbox holds the third-party total VAT amount. TotalSummary reads it as VAT.
            txtThirdPartyVATNumber.Text = m_objInvoice.TPTotalVAT.ToString("###,###,###.00")
            txtThirdPartyTotalTaxes.Text = m_objInvoice.TPTotalTax.ToString("###,###,###.00")

            txtOtherInfoOptional.Text = m_objInvoice.other

            ' The character-count label is cleared only when there is no extra text. Otherwise its
            ' current value is kept.
            If txtOtherInfoOptional.Text = "" Then
                lblCharacterLength.Text = ""
            End If

            LoadAttachedFiles()

            ' Must stay last. It derives the summary totals from the textboxes filled above.
            TotalSummary()

        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Clear removes rows but keeps columns, so the schema is added only on the first call and
    ''' reused after that.
    ''' </summary>
    Private Sub LoadCorrespondFee()
        m_dtCorrespondFee.Clear()

        If m_dtCorrespondFee.Columns.Count = 0 Then
            m_dtCorrespondFee.Columns.Add(New DataColumn("Date", GetType(Date)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("Contractor", GetType(String)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("Unit Measure", GetType(String)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("Unit Cost", GetType(Decimal)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("Quantity", GetType(Decimal)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("Fee Amount", GetType(Decimal)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("Work performed", GetType(String)))
            m_dtCorrespondFee.Columns.Add(New DataColumn("AdjustmentAmount", GetType(Decimal)))
        End If

        Dim xmlNode As XmlNode

        ' With no resolver, external entities and DTDs named in the file are not fetched while
        ' loading.
        m_invoiceXML.XmlResolver = Nothing
        ' Reloads the file from disk on every call, so each Load method sees the file's current
        ' content.
        m_invoiceXML.Load(m_InvoicePath)

        xmlNode = m_invoiceXML.SelectSingleNode("/invoice/payments")

        ' If /invoice/payments or its fees child is missing, SelectSingleNode returns Nothing and
        ' this line throws. There is no Try here, so the error reaches PopulateForm's Catch. True
        ' marks the correspondent fees.
        LoadXMLPaymentsToYou(xmlNode.SelectSingleNode("./fees").OuterXml, True)

    End Sub

    ''' <summary>
    ''' Same steps as LoadCorrespondFee, but it reads /invoice/thirdPartyPayments and passes False.
    ''' </summary>
    Private Sub LoadThirdPartydFee()
        m_dtThirdPartydFee.Clear()

        If m_dtThirdPartydFee.Columns.Count = 0 Then
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Date", GetType(Date)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Contractor", GetType(String)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Unit Measure", GetType(String)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Unit Cost", GetType(Decimal)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Quantity", GetType(Decimal)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Fee Amount", GetType(Decimal)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("Work performed", GetType(String)))
            m_dtThirdPartydFee.Columns.Add(New DataColumn("AdjustmentAmount", GetType(Decimal)))
        End If

        Dim xmlNode As XmlNode

        m_invoiceXML.XmlResolver = Nothing
        m_invoiceXML.Load(m_InvoicePath)

        xmlNode = m_invoiceXML.SelectSingleNode("/invoice/thirdPartyPayments")

        LoadXMLPaymentsToYou(xmlNode.SelectSingleNode("./fees").OuterXml, False)

    End Sub

    ''' <summary>
    ''' Disbursement tables have three columns: type, amount and comments. As with fees, the columns
    ''' are added only when the table has none.
    ''' </summary>
    Private Sub LoadCorrespondDisbursments()
        m_dtCorrespondDisbursments.Clear()

        If m_dtCorrespondDisbursments.Columns.Count = 0 Then
            m_dtCorrespondDisbursments.Columns.Add(New DataColumn("Type", GetType(String)))
            m_dtCorrespondDisbursments.Columns.Add(New DataColumn("Amount", GetType(Decimal)))
            m_dtCorrespondDisbursments.Columns.Add(New DataColumn("Comments", GetType(String)))
        End If

        Dim xmlNode As XmlNode

        m_invoiceXML.XmlResolver = Nothing
        m_invoiceXML.Load(m_InvoicePath)

        xmlNode = m_invoiceXML.SelectSingleNode("/invoice/payments")

        ' Passes the disbursements fragment to LoadXMLDisbursements. True marks the correspondent
        ' disbursements.
        LoadXMLDisbursements(xmlNode.SelectSingleNode("./disbursements").OuterXml, True)

    End Sub

    ''' <summary>
    ''' Mirrors LoadCorrespondDisbursments for /invoice/thirdPartyPayments and passes False.
    ''' </summary>
    Private Sub LoadThirdPartyDisbursments()
        m_dtThirdPartydDisburse.Clear()

        If m_dtThirdPartydDisburse.Columns.Count = 0 Then
            m_dtThirdPartydDisburse.Columns.Add(New DataColumn("Type", GetType(String)))
            m_dtThirdPartydDisburse.Columns.Add(New DataColumn("Amount", GetType(Decimal)))
            m_dtThirdPartydDisburse.Columns.Add(New DataColumn("Comments", GetType(String)))
        End If

        Dim xmlNode As XmlNode

        m_invoiceXML.XmlResolver = Nothing
        m_invoiceXML.Load(m_InvoicePath)

        xmlNode = m_invoiceXML.SelectSingleNode("/invoice/thirdPartyPayments")

        LoadXMLDisbursements(xmlNode.SelectSingleNode("./disbursements").OuterXml, False)

    End Sub

    ''' <summary>
    ''' Uses its own XmlDocument rather than m_invoiceXML, and reloads the invoice file to list the
    ''' attached files.
    ''' </summary>
    Private Sub LoadAttachedFiles()
        Const FUNCTION_NAME As String = "::LoadAttachedFiles"

        Try
            ' Emptied first, so repeated calls do not duplicate entries.
            lstAttached.Items.Clear()

            Dim strAttachedFile As String
            Dim intId As Integer

            Dim m_DocAttachedFiles As XmlDocument
            Dim m_ElemAttachedFiles As XmlElement
            Dim m_ElemAttachedFile As XmlElement
            m_DocAttachedFiles = New XmlDocument
            m_DocAttachedFiles.XmlResolver = Nothing

            m_DocAttachedFiles.Load(m_InvoicePath)

            ' When the AttachedFileDetails node is absent, the list simply stays empty.
            m_ElemAttachedFiles = m_DocAttachedFiles.SelectSingleNode("/invoice/AttachedFileDetails")

            If m_ElemAttachedFiles IsNot Nothing Then
                ' Each child is taken as an XmlElement. A child of another node type, such as a
                ' comment, would fail the cast and go to the Catch.
                For Each m_ElemAttachedFile In m_ElemAttachedFiles.ChildNodes
                    ' GetAttribute returns "" for a missing attribute. For example, Name "report"
                    ' and Extension ".pdf" give "report.pdf".
                    strAttachedFile = m_ElemAttachedFile.GetAttribute("Name") & m_ElemAttachedFile.GetAttribute("Extension")

                    ' Entries with neither a name nor an extension are skipped and their Data is
                    ' not decoded.
                    If Not strAttachedFile = String.Empty Then
                        ' intId counts only the entries actually added, so each insert lands at
                        ' the end of the list.
                        lstAttached.Items.Insert(intId, strAttachedFile)
                        DecodeWithString(m_ElemAttachedFile.GetAttribute("Data"), strAttachedFile)
                        intId = intId + 1
                    End If
                Next
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the "Fee Amount" cells of the correspondent fees grid. Rows of 100.00 and 250.50
    ''' give "350.50", and an empty grid gives ".00".
    ''' </summary>
    Private Sub fgSummary()
        Const FUNCTION_NAME As String = "::fgSummary"
        Try
            Dim iRow As Integer
            Dim TotalAmount As Decimal = 0
            For iRow = 0 To dgvCorresFees.Rows.Count - 1
                TotalAmount = dgvCorresFees.Rows(iRow).Cells("Fee Amount").Value + TotalAmount
            Next
            txtCorresTotalPay.Text = TotalAmount.ToString("###,###,###.00")
        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Adds up the "Amount" cells of the correspondent disbursements grid into
    ''' txtCorresTotalDisuburse, using the same format as the fee totals.
    ''' </summary>
    Private Sub TotDisbursements()
        Const FUNCTION_NAME As String = "::TotDisbursements"
        Try
            Dim iRow As Integer
            Dim TotalAmount As Decimal = 0
            For iRow = 0 To dgvCorresDisburse.Rows.Count - 1
                TotalAmount = dgvCorresDisburse.Rows(iRow).Cells("Amount").Value + TotalAmount

            Next
            txtCorresTotalDisuburse.Text = TotalAmount.ToString("###,###,###.00")

        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the "Fee Amount" cells of the third-party fees grid into txtThirdPartyTotalPay.
    ''' </summary>
    Private Sub fgTPSummary()

        Const FUNCTION_NAME As String = "::fgTPSummary"
        Try
            Dim iRow As Integer
            Dim TotalAmount As Decimal = 0
            For iRow = 0 To dgvThirdPartyPayments.Rows.Count - 1
                TotalAmount = dgvThirdPartyPayments.Rows(iRow).Cells("Fee Amount").Value + TotalAmount
            Next
            txtThirdPartyTotalPay.Text = TotalAmount.ToString("###,###,###.00")
        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Adds up the "Amount" cells of the third-party disbursements grid into
    ''' txtThirdPartyTotalDisburse.
    ''' </summary>
    Private Sub TotTPDisbursements()
        Const FUNCTION_NAME As String = "::TotTPDisbursements"
        Try
            Dim iRow As Integer
            Dim TotalAmount As Decimal = 0
            For iRow = 0 To dgvThirdPartyDisburse.Rows.Count - 1
                TotalAmount = dgvThirdPartyDisburse.Rows(iRow).Cells("Amount").Value + TotalAmount
            Next
            txtThirdPartyTotalDisburse.Text = TotalAmount.ToString("###,###,###.00")

        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the formatted totals back out of the textboxes rather than the grids. Each text is
    ''' passed through ConvertNumericToISO before Val, which reads only a leading number and stops
    ''' at the first other character, such as a comma. ".00" reads as 0.
    ''' </summary>
    Private Sub TotalSummary() ' invoice collection for summary
        Const FUNCTION_NAME As String = "::TotalSummary"

        Try
            m_objInvoice.SummtotFee = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalPay.Text)) 'Corres tot fees
            m_objInvoice.SummtotDisbursements = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalDisuburse.Text)) 'Corres tot disb
            m_objInvoice.SummTPtotFee = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyTotalPay.Text)) 'TP tot fees
            m_objInvoice.SummTPtotDisbursements = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyTotalDisburse.Text)) 'TP tot disb

            Dim value As Decimal
            ' The correspondent tax is local tax plus VAT. For example, 80.00 + 40.00 gives 120.
            value = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresLocalTax.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalVAT.Text))
            m_objInvoice.SummtotTax = Val(m_objCommon.LocalSetting.ConvertNumericToISO(value)) 'Corres tot tax

            ' The third-party tax is built the same way from the third-party local-tax and VAT
            ' textboxes.
            value = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyLocalTaxes.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyVATNumber.Text))
            m_objInvoice.SummTPtotTax = Val(m_objCommon.LocalSetting.ConvertNumericToISO(value)) 'TP tot tax

            ' The amount payable is the sum of six textboxes: the four fee and disbursement totals
            ' plus both total-tax boxes. For example, 1000 + 200 + 300 + 50 + 120 + 30 gives 1700.
            value = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalPay.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalDisuburse.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyTotalPay.Text)) + _
                Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyTotalDisburse.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalTaxes.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyTotalTaxes.Text))
            m_objInvoice.SummamountPayable = Val(m_objCommon.LocalSetting.ConvertNumericToISO(value)) 'total amount payable + totfees + totdisb

            ' Redisplays the summary with the values just stored on m_objInvoice.
            PopulateSummary()

        Catch ex As Exception
            Err.Raise(Err.Number, _
                    Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, _
                    Err.Description)
        End Try

    End Sub

End Class
