' Checks the fee invoice form before it is accepted, and records the invoice-to and invoice-from
' party details in the shared reference XML document held by m_objCommon.General.refdata.
' Validated trims each field in place and checks the fields in a fixed order: dates, invoice
' number, vessel, incident, the two parties, payee, remittance bank and currency. It stops at the
' first failure. The three Save methods follow one pattern: look up an element by a name
' attribute, create and append it if absent, then overwrite its attributes from the current
' control text. The Save methods change only the in-memory document. When they run after
' Validated, they see the trimmed, quote-stripped values it left in the controls.
Imports System.Windows.Forms

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when every check passes. Each failing check shows a "Validation" message
    ''' box, usually moves focus to the offending control, and leaves with False. Because each field
    ''' is trimmed and written back before it is checked, the form shows the trimmed text even when
    ''' validation fails.
    ''' </summary>
    Private Function Validated() As Boolean
        Const THIS_PROC As String = "::Validated"
        Try
            ' Setting the result to False first means that every Exit Function below returns False
            ' without setting it again.
            Validated = False
			
            'Validate Invoice Date
            txtDate.Text = Trim(txtDate.Text)
            ' IsDate accepts any text the current culture can read as a date. Text it cannot read
            ' goes to the Else branch, which reports a format error.
            If IsDate(txtDate.Text) Then
				
                If txtDate.Text = "" Then
                    MsgBox("Invoice Date required. ", MsgBoxStyle.OkOnly, "Validation")
                    Validated = False
                    txtDate.Focus()
                    Exit Function
                End If
				
                ' Formatting Now with the short date format and converting it back drops the time
                ' of day, so the comparison is against midnight today. For example, at 15:30 an
                ' invoice date of today becomes midnight today, which is not greater, so it
                ' passes. Tomorrow's date fails.
                If CDate(txtDate.Text) > CDate(Now.ToString(m_objCommon.LocalSetting.GetShortDateFormat)) Then
                    MsgBox("Invoice Date cannot be greater than today. ", MsgBoxStyle.OkOnly, "Validation")
                    Validated = False
                    txtDate.Focus()
                    Exit Function
                End If
				
            Else
                MsgBox("Invoice Date is the wrong format. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                Exit Function
            End If
			
            'Validate Invoice Date
            If IsDate(txtDate.Text) Then
                If CDate(txtDate.Text) > CDate(Now.ToString(m_objCommon.LocalSetting.GetShortDateFormat)) Then
                    MsgBox("Date cannot be greater than today. ", MsgBoxStyle.OkOnly, "Validation")
                    Validated = False
                    txtDate.Focus()
                    Exit Function
                End If
            End If
            ' m_objCommon.General.IsValidYear decides whether the year is acceptable. A False
            ' result rejects the invoice date even after the date checks above have passed.
            If m_objCommon.General.IsValidYear(txtDate.Text) = False Then
                MsgBox("Incorrect Invoice date year. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtDate.Focus()
                Exit Function
            End If
			
            'Validate Invoice no.
            txtInvoiceNumber.Text = Trim(txtInvoiceNumber.Text)
            ' When m_InvoiceNumber holds "New", the invoice is being created. It needs a number,
            ' and no invoice file may already exist with that number.
            If m_InvoiceNumber = "New" Then
				
                If txtInvoiceNumber.Text = "" Then
                    MsgBox("Invoice Number is required. ", MsgBoxStyle.OkOnly, "Validation")
                    Validated = False
                    txtInvoiceNumber.Focus()
                    Exit Function
                End If
				
                Dim myFileInfo As IO.FileInfo
                ' Invoice files are named after the invoice number inside the project's
                ' Data\Invoices folder. For example, number INV001 maps to <project
                ' dir>\Data\Invoices\INV001.xml, and finding that file is treated as a duplicate.
                myFileInfo = New IO.FileInfo(m_strCurrentProjectDirectory & "\Data\Invoices\" & txtInvoiceNumber.Text & ".xml")
				
                If myFileInfo.Exists Then
                    MsgBox("An invoice with this number already exists. ", MsgBoxStyle.OkOnly, "Validation")
                    Validated = False
                    txtInvoiceNumber.Focus()
                    Exit Function
                End If
            Else
                ' For an existing invoice, the duplicate-file check runs only when m_objInvoice
                ' reports that the number was changed and the box is not empty. In every other
                ' case the number only has to be present. An emptied box on a changed invoice
                ' therefore falls through to the "required" message.
                If m_IsInvoice Then
                    If m_objInvoice.InvoiceNumChange = True And txtInvoiceNumber.Text <> "" Then
                        Dim myFileInfo As IO.FileInfo
                        myFileInfo = New IO.FileInfo(m_strCurrentProjectDirectory & "\Data\Invoices\" & txtInvoiceNumber.Text & ".xml")
						
                        If myFileInfo.Exists Then
                            MsgBox("An invoice with this number already exists. ", MsgBoxStyle.OkOnly, "Validation")
                            Validated = False
                            txtInvoiceNumber.Focus()
                            Exit Function
                        End If
                    Else
                        If txtInvoiceNumber.Text = "" Then
                            MsgBox("Invoice Number is required. ", MsgBoxStyle.OkOnly, "Validation")
                            Validated = False
                            txtInvoiceNumber.Focus()
                            Exit Function
                        End If
                    End If
                Else
                    ' When m_IsInvoice is False, only the duplicate-file check runs, using
                    ' whatever is in the box.
                    Dim myFileInfo As IO.FileInfo
                    myFileInfo = New IO.FileInfo(m_strCurrentProjectDirectory & "\Data\Invoices\" & txtInvoiceNumber.Text & ".xml")
					
                    If myFileInfo.Exists Then
                        MsgBox("An invoice with this number already exists. ", MsgBoxStyle.OkOnly, "Validation")
                        Validated = False
                        txtInvoiceNumber.Focus()
                        Exit Function
                    End If
                End If
            End If
			
            'Validate Period Covered Date Range
            txtPeriodCovered.Text = Trim(txtPeriodCovered.Text)
            ' The From date must be present, readable as a date, and accepted by IsValidYear, in
            ' that order. Each failure focuses txtPeriodCovered.
            If txtPeriodCovered.Text = "" Then
                MsgBox("Period Covered From Date required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtPeriodCovered.Focus()
                Exit Function
                
            ElseIf IsDate(txtPeriodCovered.Text) = False Then
                MsgBox("Period Covered From date is the wrong format. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtPeriodCovered.Focus()
                Exit Function
                
            End If
            If m_objCommon.General.IsValidYear(txtPeriodCovered.Text) = False Then
                MsgBox("Incorrect Period Covered From Year. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtPeriodCovered.Focus()
                Exit Function
            End If
			
            'Validate To: Date
            txtTo.Text = Trim(txtTo.Text)
            If IsDate(txtTo.Text) = False Then
                MsgBox("Period Covered To date is the wrong format. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtTo.Focus()
                Exit Function
            End If
            If txtTo.Text = "" Then
                MsgBox("Period Covered To Date required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtTo.Focus()
                Exit Function
            End If
            ' Equal dates pass and only a strictly earlier To date fails. For example, From 01/03
            ' with To 01/03 is accepted, and From 05/03 with To 04/03 is rejected.
            If CDate(txtTo.Text) < CDate(txtPeriodCovered.Text) Then
                MsgBox("Period Covered To Date cannot be before Period Covered From Date. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtTo.Focus()
                Exit Function
            End If
            If m_objCommon.General.IsValidYear(txtTo.Text) = False Then
                MsgBox("Incorrect Period Covered To date year. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtTo.Focus()
                Exit Function
            End If
			
            'Validate Vessel Details
            txtVesselName.Text = Trim(txtVesselName.Text)
            ' The vessel name and the voyage number are alternatives, so either one alone
            ' satisfies this check. Only the vessel name is trimmed before the test.
            If txtVesselName.Text = "" And txtVoyageNumber.Text = String.Empty Then
                MsgBox("Either Vessel Name or Voyage Number required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                If txtVesselName.Text = "" Then
                    txtVesselName.Focus()
                Else
                    txtVoyageNumber.Focus()
                End If
                Exit Function
            End If
			
			
            'Validate Incident Date
            txtIncDate.Text = Trim(txtIncDate.Text)
            If IsDate(txtIncDate.Text) Then
                ' Unlike the invoice date, this compares against Now including the time. An
                ' incident date typed without a time becomes midnight, so today's date still
                ' passes.
                If CDate(txtIncDate.Text) > Now() Then
                    MsgBox("Incident Date cannot be later than today. ", MsgBoxStyle.OkOnly, "Validation")
                    Validated = False
                    txtIncDate.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Incident Date is either missing or the wrong format. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtIncDate.Focus()
                Exit Function
            End If
            If m_objCommon.General.IsValidYear(txtIncDate.Text) = False Then
                MsgBox("Incorrect Incident date year. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtIncDate.Focus()
                Exit Function
            End If
			
            'Validate Invoice to Name
            cmbInvToName.Text = Trim(cmbInvToName.Text)
            ' From here to the currency check, every field is mandatory and tested only for
            ' emptiness after trimming. The order of the blocks sets which missing field is
            ' reported first.
            If cmbInvToName.Text = "" Then
                MsgBox("Invoice To Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbInvToName.Focus()
                Exit Function
            End If
			
            'Validate Invoice to Address 
            txtInvToAddressLine1.Text = Trim(txtInvToAddressLine1.Text)
            If txtInvToAddressLine1.Text = "" Then
                MsgBox("Invoice To Address required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtInvToAddressLine1.Focus()
                Exit Function
            End If
			
            'Validate Invoice to Contact
            cmbInvToContactName.Text = Trim(cmbInvToContactName.Text)
            If cmbInvToContactName.Text = "" Then
                MsgBox("Contact Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbInvToContactName.Focus()
                Exit Function
            End If
			
            'Validate Invoice to Email
            txtInvToEmail.Text = Trim(txtInvToEmail.Text)
            If txtInvToEmail.Text = "" Then
                MsgBox("Contact Email required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtInvToEmail.Focus()
                Exit Function
            End If
            'Validate Invoice to our ref
            txtInvToClubRef.Text = Trim(txtInvToClubRef.Text)
            If txtInvToClubRef.Text = "" Then
                MsgBox("Club Reference required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtInvToClubRef.Focus()
                Exit Function
            End If
			
            'Validate Invoice From Name
            cmbInvFromName.Text = Trim(cmbInvFromName.Text)
            If cmbInvFromName.Text = "" Then
                MsgBox("Invoice From Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbInvFromName.Focus()
                Exit Function
            End If
			
            'Validate Invoice From Address
            txtInvFromAddressLine1.Text = Trim(txtInvFromAddressLine1.Text)
            If txtInvFromAddressLine1.Text = "" Then
                MsgBox("Invoice From Address required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtInvFromAddressLine1.Focus()
                Exit Function
            End If
			
            cmbInvFromContactName.Text = Trim(cmbInvFromContactName.Text)
            If cmbInvFromContactName.Text = "" Then
                MsgBox("Invoice From Contact Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbInvFromContactName.Focus()
                Exit Function
            End If
			
            'Validate Invoice From Email address
            txtInvFromEmail.Text = Trim(txtInvFromEmail.Text)
            If txtInvFromEmail.Text = "" Then
                MsgBox("Invoice From Email Address required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtInvFromEmail.Focus()
                Exit Function
            End If
			
            txtInvFromReference.Text = Trim(txtInvFromReference.Text)
            If txtInvFromReference.Text = "" Then
                MsgBox("Supplier Reference required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtInvFromReference.Focus()
                Exit Function
            End If
			
            ' IncPlace;
            txtIncPlace.Text = Trim(txtIncPlace.Text)
            If txtIncPlace.Text = "" Then
                MsgBox("Place of Incident required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtIncPlace.Focus()
                Exit Function
            End If
			
            ' Description;
            txtDescription.Text = Trim(txtDescription.Text)
            If txtDescription.Text = "" Then
                MsgBox("Description required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtDescription.Focus()
                Exit Function
            End If
			
            cmbPayeeName.Text = Trim(cmbPayeeName.Text)
            If cmbPayeeName.Text = "" Then
                MsgBox("Payee Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbPayeeName.Focus()
                Exit Function
            End If
			
            txtPayeeAddressLine1.Text = Trim(txtPayeeAddressLine1.Text)
            If txtPayeeAddressLine1.Text = "" Then
                MsgBox("Payee Address required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtPayeeAddressLine1.Focus()
                Exit Function
            End If
			
            cmbRemitAccName.Text = Trim(cmbRemitAccName.Text)
            If cmbRemitAccName.Text = "" Then
                MsgBox("Account Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbRemitAccName.Focus()
                Exit Function
            End If
			
            txtRemitBank.Text = Trim(txtRemitBank.Text)
            If txtRemitBank.Text = "" Then
                MsgBox("Bank Name required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtRemitBank.Focus()
                Exit Function
            End If
			
            txtRemitAddressLine1.Text = Trim(txtRemitAddressLine1.Text)
            If txtRemitAddressLine1.Text = "" Then
                MsgBox("Bank Address required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtRemitAddressLine1.Focus()
                Exit Function
            End If
			
            txtRemitAccNumber.Text = Trim(txtRemitAccNumber.Text)
            If txtRemitAccNumber.Text = "" Then
                MsgBox("Bank Account Number required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtRemitAccNumber.Focus()
                Exit Function
            End If
			
            txtRemitSortCode.Text = Trim(txtRemitSortCode.Text)
            If txtRemitSortCode.Text = "" Then
                MsgBox("Bank Sort Code required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                txtRemitSortCode.Focus()
                Exit Function
            End If
			
            'Validate Payee Currency
            cmbInvCurrency.Text = Trim(cmbInvCurrency.Text)
            If cmbInvCurrency.Text = "" Then
                MsgBox("Currency required. ", MsgBoxStyle.OkOnly, "Validation")
                Validated = False
                cmbInvCurrency.Focus()
                Exit Function
            End If
			
            ' remove speech marks
            cmbInvFromName.Text = cmbInvFromName.Text.Replace("""", "")
            cmbInvToContactName.Text = cmbInvToContactName.Text.Replace("""", "")
            cmbInvFromContactName.Text = cmbInvFromContactName.Text.Replace("""", "")
            cmbPayeeName.Text = cmbPayeeName.Text.Replace("""", "")
            cmbRemitAccName.Text = cmbRemitAccName.Text.Replace("""", "")
			
            ' Reached only when no earlier check exited, so this is the single place the function
            ' returns True.
            Validated = True
        Catch excep As Exception
            ' Re-raises the error with its number and description unchanged and appends the form
            ' type and procedure to the source. For example, a source of "X" becomes
            ' "X->frmFees::Validated", which builds a call chain as errors propagate.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & THIS_PROC, Err.Description)
        End Try
    End Function
	

    ''' <summary>
    ''' Keeps one club element per invoice-to contact name under /invoicedefaults/clublist in
    ''' refdata. It stores that contact's email so it can be offered again.
    ''' </summary>
    Private Sub SaveInvoiceToEmail()
        Const THIS_PROC As String = "::SaveInvoiceToEmail"
        Try
            Dim elmClub As System.Xml.XmlElement
            Dim ndeClub As System.Xml.XmlNode

            ' The contact name is turned into an XPath literal by frmAddFees.XPathLiteral before
            ' it is placed inside the predicate, giving a query such as club[@ContactName=
            ' <literal>].
            ndeClub = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/clublist/club[@ContactName= " & frmAddFees.XPathLiteral(cmbInvToContactName.Text) & "]")
            ' An empty contact name leaves refdata untouched, even though the lookup above has
            ' already run.
            If cmbInvToContactName.Text = "" Then Exit Sub
            ' With no matching club, a new element is created and appended under clublist. If
            ' clublist itself is missing, SelectSingleNode returns Nothing and AppendChild throws;
            ' the Catch below then re-raises the error.
            If ndeClub Is Nothing Then
                elmClub = m_objCommon.General.refdata.CreateElement("club")
                ndeClub = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/clublist")
                ndeClub.AppendChild(elmClub)
            Else
                ' Reusing the matched element means a contact that already exists is updated in
                ' place rather than duplicated, and its attributes are overwritten with the
                ' current form values.
                elmClub = ndeClub
            End If
            elmClub.SetAttribute("ContactName", cmbInvToContactName.Text)
            elmClub.SetAttribute("email", txtInvToEmail.Text)
            ' The inner text repeats the contact name, so the element carries the name both as an
            ' attribute and as text.
            elmClub.InnerText = cmbInvToContactName.Text
        Catch excep As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & THIS_PROC, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Upserts one InvoiceFromCompany element per invoice-from company name under
    ''' /invoicedefaults/InvoiceFromCompany_List. It stores the full address, contact, email,
    ''' telephone and fax for that company.
    ''' </summary>
    Private Sub SaveInvoiceFromRefData()
        Const THIS_PROC As String = "::SaveInvoiceFromRefData"
        Try
            ' this keeps the refdata file updated with the full list of daldavo from names
            Dim elmFrom As System.Xml.XmlElement
            Dim ndeFrom As System.Xml.XmlNode

            ' The lookup key is the name attribute, so two companies differing only in address
            ' share one element, and the later save overwrites the earlier one.
            ndeFrom = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/InvoiceFromCompany_List/InvoiceFromCompany[@name= " & frmAddFees.XPathLiteral(cmbInvFromName.Text) & "]")
            ' An empty company name exits before anything is created or changed.
            If cmbInvFromName.Text = "" Then Exit Sub
            If ndeFrom Is Nothing Then
                elmFrom = m_objCommon.General.refdata.CreateElement("InvoiceFromCompany")
                ' If the InvoiceFromCompany_List node is absent, ndeFrom becomes Nothing and the
                ' AppendChild call raises, which is reported through the Catch.
                ndeFrom = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/InvoiceFromCompany_List")
                ndeFrom.AppendChild(elmFrom)
            Else
                elmFrom = ndeFrom
            End If
            elmFrom.SetAttribute("name", cmbInvFromName.Text)
            ' The four address boxes map in order to the attributes addressa, addressb, addressc
            ' and addressd.
            elmFrom.SetAttribute("addressa", txtInvFromAddressLine1.Text)
            elmFrom.SetAttribute("addressb", txtInvFromAddressLine2.Text)
            elmFrom.SetAttribute("addressc", txtInvFromAddressLine3.Text)
            elmFrom.SetAttribute("addressd", txtInvFromAddressLine4.Text)
            elmFrom.SetAttribute("ContactNamea", cmbInvFromContactName.Text)
            elmFrom.SetAttribute("emaila", txtInvFromEmail.Text)
            elmFrom.SetAttribute("Telephone", txtInvFromTel.Text)
            elmFrom.SetAttribute("FaxNo", txtInvFromFax.Text)
            ' As with clubs, the inner text duplicates the name attribute.
            elmFrom.InnerText = cmbInvFromName.Text
        Catch excep As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & THIS_PROC, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Keeps one from element per invoice-from contact name under /invoicedefaults/invoicefrom,
    ''' holding that contact's email.
    ''' </summary>
    Private Sub SaveInvoiceFromEmail()
        Const THIS_PROC As String = "::SaveInvoiceFromEmail"
        Try
            Dim elmFrom As System.Xml.XmlElement
            Dim ndeFrom As System.Xml.XmlNode


            ' this keeps the refdata file updated with the full list of daldavo from names
            ndeFrom = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/invoicefrom/from[@ContactNamea= " & frmAddFees.XPathLiteral(cmbInvFromContactName.Text) & "]")
            ' An empty contact name skips the update entirely.
            If cmbInvFromContactName.Text = "" Then Exit Sub

            ' A missing contact gets a new from element appended under invoicefrom. An existing
            ' one is reused, and its email is overwritten with the current box.
            If ndeFrom Is Nothing Then
                elmFrom = m_objCommon.General.refdata.CreateElement("from")
                ndeFrom = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/invoicefrom")
                ndeFrom.AppendChild(elmFrom)
            Else
                elmFrom = ndeFrom
            End If
            elmFrom.SetAttribute("ContactNamea", cmbInvFromContactName.Text)
            elmFrom.SetAttribute("emaila", txtInvFromEmail.Text)
            elmFrom.InnerText = cmbInvFromContactName.Text
        Catch excep As Exception
            ' Follows the same re-raise convention, so the source reads
            ' "...->frmFees::SaveInvoiceFromEmail".
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & THIS_PROC, Err.Description)
        End Try
    End Sub

End Class
