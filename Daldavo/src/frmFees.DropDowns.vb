' Fills the fee form's combo boxes and fields from XML reference data, and resets them. The club,
' contact, supplier, payee, bank and member lists come from nodes of
' m_objCommon.General.SystemRefData or refdata; each list is cleared and then refilled in document
' order. The currency list is instead read into a DataSet from the lookup folder. GetLastUsed
' copies the last-used supplier, payee, bank and currency values into the fields, so the currency
' combo must already be filled for a currency to be selected. Of the methods that read refdata,
' only GetInvoiceToEmail opens it when it is missing, and each loader re-raises any error with its
' own name appended to the source.
Imports System.Xml
Imports BL
Imports Common

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

#Region " Public Methods "

    ''' <summary>
    ''' Resets every invoice field so a new fee can be entered. Text boxes and most combos only lose
    ''' their Text and keep their lists, but cmbInvToName also loses its items, so it must be
    ''' refilled (for example by GetDDM) before it can offer choices again.
    ''' </summary>
    Public Sub ClearForm()
        txtInvoiceNumber.Text = String.Empty
        ' The stored invoice number is reset together with its text box, so the form does not keep
        ' the previous invoice's number.
        m_strInvoiceNumber = String.Empty
        txtPeriodCovered.Text = String.Empty
        txtTo.Text = String.Empty
        chkFinalInvoice.Checked = False

        cmbInvToName.Items.Clear()
        cmbInvToName.Text = String.Empty
        cmbInvTo.Text = String.Empty
        txtInvToAddressLine1.Text = String.Empty
        txtInvToAddressLine2.Text = String.Empty
        txtInvToAddressLine3.Text = String.Empty
        txtInvToAddressLine4.Text = String.Empty
        cmbInvToContactName.Text = String.Empty
        txtInvToEmail.Text = String.Empty
        txtInvToClubRef.Text = String.Empty

        cmbInvFromName.Text = String.Empty
        txtInvFromAddressLine1.Text = String.Empty
        txtInvFromAddressLine2.Text = String.Empty
        txtInvFromAddressLine3.Text = String.Empty
        txtInvFromAddressLine4.Text = String.Empty
        cmbInvFromContactName.Text = String.Empty
        txtInvFromEmail.Text = String.Empty
        txtInvFromReference.Text = String.Empty
        txtInvFromTel.Text = String.Empty
        txtInvFromFax.Text = String.Empty
        txtVesselName.Text = String.Empty
        txtVoyageNumber.Text = String.Empty
        txtIncDate.Text = String.Empty
        txtIncPlace.Text = String.Empty
        txtDescription.Text = String.Empty

        cmbInvFromName.Text = String.Empty
        txtPayeeAddressLine1.Text = String.Empty
        txtPayeeAddressLine2.Text = String.Empty
        txtPayeeAddressLine3.Text = String.Empty
        txtPayeeAddressLine4.Text = String.Empty
        txtPayeeAddressLine5.Text = String.Empty
        txtPayeeRegistration.Text = String.Empty
        cmbInvCurrency.Text = String.Empty
        txtAmtPayable1.Text = String.Empty
        txtPayeeVATNumber.Text = String.Empty

        cmbRemitAccName.Text = String.Empty
        txtRemitAccNumber.Text = String.Empty
        txtRemitSortCode.Text = String.Empty
        txtRemitSwift.Text = String.Empty
        txtRemitBank.Text = String.Empty
        txtRemitAddressLine1.Text = String.Empty
        txtRemitAddressLine2.Text = String.Empty
        txtRemitAddressLine3.Text = String.Empty
        txtRemitAddressLine4.Text = String.Empty

        cmbInvTo.Text = String.Empty

        cmbInvFromName.Text = String.Empty
        txtInvFromAddressLine1.Text = String.Empty
        txtInvFromAddressLine4.Text = String.Empty
        txtInvFromTel.Text = String.Empty
        cmbInvFromContactName.Text = String.Empty
        txtInvFromEmail.Text = String.Empty

        cmbPayeeName.Text = String.Empty
        cmbRemitAccName.Text = String.Empty
        txtPayeeAddressLine1.Text = String.Empty
        txtPayeeAddressLine4.Text = String.Empty
        cmbInvCurrency.Text = String.Empty
        cmbRemitAccName.Text = String.Empty
        txtRemitAddressLine1.Text = String.Empty
        txtRemitAccNumber.Text = String.Empty
        txtRemitSortCode.Text = String.Empty

        ' The tax fields are given the number 0, which VB converts to the text "0", so these
        ' fields read as zero rather than blank.
        txtCorresLocalTax.Text = 0
        txtCorresTotalVAT.Text = 0
        txtCorresTotalTaxes.Text = 0
        txtThirdPartyLocalTaxes.Text = 0
        txtThirdPartyVATNumber.Text = 0
        txtThirdPartyTotalTaxes.Text = 0

        txtOtherInfoOptional.Text = String.Empty
        lblFileLenght.Text = String.Empty

        If (txtOtherInfoOptional.Text = "") Then
            lblCharacterLength.Text = ""
        End If

        ' The attachment list is emptied here, just as the attachment size label was cleared
        ' above.
        lstAttached.Items.Clear()

        ' Runs last, so the summary is computed from the values that were just reset.
        TotalSummary()

    End Sub

#End Region
#Region "Form & Others Methods"
    Private Sub SetButtons()
        ' Formats today's date with the short date pattern from LocalSetting, then converts it to
        ' the culture's display format before showing it.
        txtDate.Text = m_objCommon.LocalSetting.ConvertToCultureDateFormat(DateTime.Now.ToString(m_objCommon.LocalSetting.GetShortDateFormat))

        'Disabled the Previous button
        btnPrevious.Enabled = False

        'Hidden the Address button 
        btnAddress.Visible = False

        'Set Max length of Description (as per specification-Dec 2008)
        txtOtherInfoOptional.MaxLength = 2500
    End Sub
#End Region

#Region " Function for Populate Combo Box "

    ''' <summary>
    ''' Fills cmbInvToName with the alias of each club under /systemdefaults/clublist, skipping any
    ''' club whose ID equals 0. Under VB's loose comparison, an ID of "0" compares equal to the
    ''' number 0. A club without an ID or alias attribute makes GetNamedItem return Nothing, and the
    ''' resulting error is re-raised.
    ''' </summary>
    Private Sub GetDDM(ByVal Index As Integer)
        Dim strMethodName As String

        Dim objNode As XmlNode
        Dim intLoop As Integer
        Dim objRoot As System.Xml.XmlElement

        strMethodName = "::GetDDM"

        Try
            ' SystemRefData is loaded on first use. If it cannot be opened, the method exits
            ' before the Clear call below, so the combo keeps whatever items it already had.
            If m_objCommon.General.SystemRefData Is Nothing Then
                If (m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) = False) Then
                    Exit Sub
                End If
            End If

            cmbInvToName.Items.Clear()
            objRoot = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/clublist")
            intLoop = 0

            If Not objRoot Is Nothing Then
                For Each objNode In objRoot.ChildNodes
                    ' The empty Then branch is how ID 0 entries are skipped. Example: clubs with
                    ' IDs 0, 3 and 5 put the aliases of 3 and 5 at indices 0 and 1.
                    If objNode.Attributes.GetNamedItem("ID").Value = 0 Then
                    Else
                        cmbInvToName.Items.Insert(intLoop, objNode.Attributes.GetNamedItem("alias").Value)
                        ' ps_alias is overwritten on each included club, so after the loop it
                        ' holds the alias of the last club with a non-zero ID. Both branches store
                        ' the same value, because an empty alias is stored as "".
                        If objNode.Attributes.GetNamedItem("alias").Value = String.Empty Then
                            m_objCommon.General.ps_alias = ""
                        Else
                            m_objCommon.General.ps_alias = objNode.Attributes.GetNamedItem("alias").Value
                        End If
                        ' ps_VatNum changes only when a club has a vat attribute, so a later club
                        ' without one leaves the earlier club's VAT number in place.
                        If Not (objNode.Attributes.GetNamedItem("vat")) Is Nothing Then
                            m_objCommon.General.ps_VatNum = objNode.Attributes.GetNamedItem("vat").Value
                        End If
                        ' intLoop always equals the current item count, so each Insert at that
                        ' index appends and keeps document order.
                        intLoop += 1
                    End If
                Next
            End If

        Catch exp As Exception
            ' Inside the Catch, Err holds the caught exception. Re-raising extends the source into
            ' a chain, for example "X->frmFees::GetDDM", so callers can see the path the error
            ' took.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
             Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Lists the ContactName attribute of each child of /invoicedefaults/clublist in refdata as the
    ''' invoice-to contact names.
    ''' </summary>
    Private Sub GetInvoiceToEmail()
        Dim objNode As XmlNode
        Dim intLoop As Integer
        Dim objRoot As Xml.XmlNode
        Dim strMethodName As String
        strMethodName = "::GetInvoiceToEmail"

        Try
            cmbInvToContactName.Items.Clear()
            ' refdata is opened here if it has not been loaded yet. The result of the open is not
            ' checked, so a failed load shows up as an error at SelectSingleNode below.
            If (m_objCommon.General.refdata Is Nothing) Then
                If (m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) = True) Then

                End If
            End If


            objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/clublist")
            intLoop = 0
            If Not objRoot Is Nothing Then
                For Each objNode In objRoot.ChildNodes ' Children

                    ' A child without a ContactName attribute makes GetNamedItem return Nothing,
                    ' so .Value throws and the error is re-raised through the Catch.
                    cmbInvToContactName.Items.Insert(intLoop, objNode.Attributes.GetNamedItem("ContactName").Value)

                    intLoop += 1
                Next
            End If
        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
               Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Lists the ContactNamea attribute of each child of /invoicedefaults/invoicefrom. Unlike
    ''' GetInvoiceToEmail, this method does not open refdata, so refdata must already be loaded or
    ''' the call raises an error.
    ''' </summary>
    Private Sub GetInvoiceFromEmail()
        Dim objNode As XmlNode
        Dim intLoop As Integer
        Dim objRoot As Xml.XmlNode
        Dim strMethodName As String
        strMethodName = "::GetInvoiceFromEmail"


        Try
            cmbInvFromContactName.Items.Clear()
            objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/invoicefrom")
            intLoop = 0
            If Not objRoot Is Nothing Then
                For Each objNode In objRoot.ChildNodes ' Children

                    cmbInvFromContactName.Items.Insert(intLoop, objNode.Attributes.GetNamedItem("ContactNamea").Value)

                    intLoop += 1
                Next
            End If

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
               Err.Description)
        End Try

    End Sub


    ''' <summary>
    ''' Fills cmbInvFromName with the name attribute of each child of InvoiceFromCompany_List. A
    ''' child without that attribute adds an empty entry, because GetAttribute returns "" when the
    ''' attribute is missing.
    ''' </summary>
    Private Sub GetDDMInvoiceFrom(ByVal Index As Integer)
        Dim strMethodName As String

        Dim objNode As XmlElement
        Dim intLoop As Integer
        Dim objRoot As System.Xml.XmlElement

        strMethodName = "::GetDDMInvoiceFrom"

        Try
            cmbInvFromName.Items.Clear()
            objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/InvoiceFromCompany_List")
            intLoop = 0

            If Not objRoot Is Nothing Then
                ' Each child is cast to XmlElement, so a comment or text node under the list
                ' element causes a cast error that is re-raised.
                For Each objNode In objRoot.ChildNodes
                    cmbInvFromName.Items.Insert(intLoop, objNode.GetAttribute("name"))
                    intLoop += 1
                Next
            End If

            ' With an empty list, the method exits before the default selection, since index 0
            ' would be out of range.
            If (cmbInvFromName.Items.Count = 0) Then
                Exit Sub
            End If

            'Default the Invoice From Name if this is an invoice.
            If Index = 1 And m_IsInvoice = True Then
                cmbInvFromName.SelectedIndex = 0
            End If

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
               Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbPayeeName in the same way as GetDDMInvoiceFrom and uses the same default rule. The
    ''' leading // in the path matches invoicedefaults at any depth, and the first match is used.
    ''' </summary>
    Private Sub GetPayeeDDM(ByVal Index As Integer)
        Dim strMethodName As String

        Dim objNode As XmlElement
        Dim intLoop As Integer
        Dim objRoot As System.Xml.XmlElement

        strMethodName = "::GetPayeeDDM"

        Try
            cmbPayeeName.Items.Clear()
            objRoot = m_objCommon.General.refdata.SelectSingleNode("//invoicedefaults/PayeeName_List")
            intLoop = 0

            If Not objRoot Is Nothing Then
                For Each objNode In objRoot.ChildNodes
                    cmbPayeeName.Items.Insert(intLoop, objNode.GetAttribute("name"))
                    intLoop += 1
                Next
            End If

            If (cmbPayeeName.Items.Count = 0) Then
                Exit Sub
            End If

            'Default the PayeeFrom Name if this is an invoice.
            If Index = 1 And m_IsInvoice = True Then
                cmbPayeeName.SelectedIndex = 0
            End If

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
               Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads m_objLookUps through BL.clsGeneral and then fills the currency combo that is reached
    ''' through m_objForm.Fees, not through Me directly.
    ''' </summary>
    Private Sub GetCurrencyDDM()
        Dim strMethodName As String

        strMethodName = "::GetCurrencyDDM"

        Try
            Dim objGen As New BL.clsGeneral

            m_objLookUps = objGen.GetLookUps

            FillCurrency(m_objForm.Fees.cmbInvCurrency)

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds a combo from the currency table in the XML file named by m_strSystemRefData under
    ''' Data\Lookup in the project directory. Each entry is shown as "currency_Text (pkid)", so a
    ''' row with text Pound and pkid GBP becomes "Pound (GBP)". The row whose pkid equals
    ''' m_objInvoice.currency is selected.
    ''' </summary>
    Private Sub FillCurrency(ByVal ctl As ComboBox)
        Dim strMethodName As String
        Dim intLoop As Integer
        Dim m_selIndex As Integer = -1
        Dim m_dsLookUps As DataSet
        Dim rows() As DataRow

        strMethodName = "::FillCurrency"

        Try

            ctl.Items.Clear()
            m_dsLookUps = New DataSet
            ' A new DataSet is read from disk on every call, so changes to the lookup file are
            ' picked up each time the list is refilled. If the file has no currency table, Tables
            ' returns Nothing and the error is re-raised.
            m_dsLookUps.ReadXml(m_strCurrentProjectDirectory & "\Data\Lookup\" & m_strSystemRefData)

            rows = m_dsLookUps.Tables("currency").Select()

            If rows.Length > 0 Then

                For intLoop = 0 To rows.GetUpperBound(0)

                    ' Entries are inserted at the loop index, which matches the row order returned
                    ' by Select.
                    ctl.Items.Insert(intLoop, rows(intLoop).Item("currency_Text") & " (" & rows(intLoop).Item("pkid") & ")")

                    If m_IsInvoice = True Then
                        If (m_objInvoice.currency = rows(intLoop).Item("pkid")) Then
                            m_selIndex = intLoop
                        End If
                    Else
                        If (m_objInvoice.currency = rows(intLoop).Item("pkid")) Then
                            m_selIndex = intLoop
                        End If
                    End If

                Next

            End If

            ' m_selIndex stays -1 when no row's pkid equals currency, which leaves the combo with
            ' no selection. When several rows match, the last one wins.
            ctl.SelectedIndex = m_selIndex

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
                Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbRemitAccName from the Accname attributes under BankName_List.
    ''' </summary>
    Private Sub GetBankDDM(ByVal Index As Integer)
        Dim strMethodName As String

        Dim objNode As XmlElement
        Dim intLoop As Integer
        Dim objRoot As System.Xml.XmlElement

        strMethodName = "::GetBankDDM"

        Try
            cmbRemitAccName.Items.Clear()
            objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankName_List")

            If Not objRoot Is Nothing Then
                intLoop = 0
                For Each objNode In objRoot.ChildNodes
                    ' Banks with an empty Accname are skipped, and intLoop counts only added
                    ' items. For example, the names "A", "" and "B" produce entries at indices 0
                    ' and 1.
                    If objNode.GetAttribute("Accname") <> String.Empty Then
                        cmbRemitAccName.Items.Insert(intLoop, objNode.GetAttribute("Accname"))
                        intLoop += 1
                    End If

                Next
            End If

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the last-used supplier, payee, bank and currency values from refdata into the fields.
    ''' Setting a combo's Text does not require the value to be in its list. Each empty check only
    ''' makes sure that a missing attribute, which GetAttribute returns as "", still clears the
    ''' field.
    ''' </summary>
    Private Sub GetLastUsed()
        Dim strMethodName As String
        Dim objRoot As System.Xml.XmlElement
        Dim intLoop As Integer

        strMethodName = "::GetLastUsed"
        Try

            objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/SupplierLastUsed")
            ' Everything below depends on SupplierLastUsed existing. When it does, PayeeLastUsed,
            ' BankLastUsed and CurrencyLastUsed are read with no null check, so each must also
            ' exist or the error is re-raised.
            If Not objRoot Is Nothing Then

                If objRoot.GetAttribute("name") = String.Empty Then
                    cmbInvFromName.Text = ""
                Else
                    cmbInvFromName.Text = objRoot.GetAttribute("name")
                End If

                If objRoot.GetAttribute("addressa") = String.Empty Then
                    txtInvFromAddressLine1.Text = ""
                Else
                    txtInvFromAddressLine1.Text = objRoot.GetAttribute("addressa")
                End If

                If objRoot.GetAttribute("addressb") = String.Empty Then
                    txtInvFromAddressLine2.Text = ""
                Else
                    txtInvFromAddressLine2.Text = objRoot.GetAttribute("addressb")
                End If

                If objRoot.GetAttribute("addressc") = String.Empty Then
                    txtInvFromAddressLine3.Text = ""
                Else
                    txtInvFromAddressLine3.Text = objRoot.GetAttribute("addressc")
                End If

                If objRoot.GetAttribute("addressd") = String.Empty Then
                    txtInvFromAddressLine4.Text = ""
                Else
                    txtInvFromAddressLine4.Text = objRoot.GetAttribute("addressd")
                End If

                If objRoot.GetAttribute("ContactNamea") = String.Empty Then
                    cmbInvFromContactName.Text = ""
                Else
                    cmbInvFromContactName.Text = objRoot.GetAttribute("ContactNamea")
                End If

                If objRoot.GetAttribute("emaila") = String.Empty Then
                    txtInvFromEmail.Text = ""
                Else
                    txtInvFromEmail.Text = objRoot.GetAttribute("emaila")
                End If

                If objRoot.GetAttribute("FaxNo") = String.Empty Then
                    txtInvFromFax.Text = ""
                Else
                    txtInvFromFax.Text = objRoot.GetAttribute("FaxNo")
                End If

                If objRoot.GetAttribute("Telephone") = String.Empty Then
                    txtInvFromTel.Text = ""
                Else
                    txtInvFromTel.Text = objRoot.GetAttribute("Telephone")
                End If

                If objRoot.GetAttribute("Referencea") = String.Empty Then
                    txtInvFromReference.Text = ""
                Else
                    txtInvFromReference.Text = objRoot.GetAttribute("Referencea")
                End If

                objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/PayeeLastUsed")

                If objRoot.GetAttribute("name") = String.Empty Then
                    cmbPayeeName.Text = ""
                Else
                    cmbPayeeName.Text = objRoot.GetAttribute("name")
                End If

                If objRoot.GetAttribute("addres") = String.Empty Then
                    txtPayeeAddressLine1.Text = ""
                Else
                    txtPayeeAddressLine1.Text = objRoot.GetAttribute("addres")
                End If

                If objRoot.GetAttribute("address1") = String.Empty Then
                    txtPayeeAddressLine2.Text = ""
                Else
                    txtPayeeAddressLine2.Text = objRoot.GetAttribute("address1")
                End If

                If objRoot.GetAttribute("address2") = String.Empty Then
                    txtPayeeAddressLine3.Text = ""
                Else
                    txtPayeeAddressLine3.Text = objRoot.GetAttribute("address2")
                End If

                If objRoot.GetAttribute("address3") = String.Empty Then
                    txtPayeeAddressLine4.Text = ""
                Else
                    txtPayeeAddressLine4.Text = objRoot.GetAttribute("address3")
                End If

                If objRoot.GetAttribute("address4") = String.Empty Then
                    txtPayeeAddressLine5.Text = ""
                Else
                    txtPayeeAddressLine5.Text = objRoot.GetAttribute("address4")
                End If

                objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankLastUsed")

                If objRoot.GetAttribute("accname") = String.Empty Then
                    cmbRemitAccName.Text = ""
                Else
                    cmbRemitAccName.Text = objRoot.GetAttribute("accname")
                End If

                If objRoot.GetAttribute("bankname") = String.Empty Then
                    txtRemitBank.Text = ""
                Else
                    txtRemitBank.Text = objRoot.GetAttribute("bankname")
                End If

                If objRoot.GetAttribute("address") = String.Empty Then
                    txtRemitAddressLine1.Text = ""
                Else
                    txtRemitAddressLine1.Text = objRoot.GetAttribute("address")
                End If

                If objRoot.GetAttribute("address1") = String.Empty Then
                    txtRemitAddressLine2.Text = ""
                Else
                    txtRemitAddressLine2.Text = objRoot.GetAttribute("address1")
                End If

                If objRoot.GetAttribute("address2") = String.Empty Then
                    txtRemitAddressLine3.Text = ""
                Else
                    txtRemitAddressLine3.Text = objRoot.GetAttribute("address2")
                End If

                If objRoot.GetAttribute("address4") = String.Empty Then
                    txtRemitAddressLine4.Text = ""
                Else
                    txtRemitAddressLine4.Text = objRoot.GetAttribute("address4")
                End If

                If objRoot.GetAttribute("accnum") = String.Empty Then
                    txtRemitAccNumber.Text = ""
                Else
                    txtRemitAccNumber.Text = objRoot.GetAttribute("accnum")
                End If

                If objRoot.GetAttribute("accsort") = String.Empty Then
                    txtRemitSortCode.Text = ""
                Else
                    txtRemitSortCode.Text = objRoot.GetAttribute("accsort")
                End If

                If objRoot.GetAttribute("accswift") = String.Empty Then
                    txtRemitSwift.Text = ""
                Else
                    txtRemitSwift.Text = objRoot.GetAttribute("accswift")
                End If

                ' The stored currency is compared with the full combo text, so it must be in the
                ' "currency_Text (pkid)" form that FillCurrency builds. If nothing matches, the
                ' current selection is left unchanged, and if several items match, the last one
                ' wins.
                objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/CurrencyLastUsed")

                ' This only selects a currency if the currency combo has been filled beforehand.
                If cmbInvCurrency.Items.Count > 0 Then
                    For intLoop = 0 To cmbInvCurrency.Items.Count - 1
                        If cmbInvCurrency.Items(intLoop) = objRoot.GetAttribute("currency") Then
                            cmbInvCurrency.SelectedIndex = intLoop
                        End If
                    Next
                End If


            End If
        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fills cmbInvTo with the non-empty name attributes under /invoicedefaults/memberlist, keeping
    ''' their document order.
    ''' </summary>
    Private Sub GetMemberList()
        Dim strMethodName As String

        Dim objNode As XmlElement
        Dim intLoop As Integer
        Dim objRoot As System.Xml.XmlElement

        strMethodName = "::GetMemberList"

        Try
            cmbInvTo.Items.Clear()
            objRoot = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
            intLoop = 0

            If Not objRoot Is Nothing Then
                For Each objNode In objRoot.ChildNodes
                    ' Empty names are skipped without advancing intLoop, so the list indices stay
                    ' contiguous.
                    If (objNode.GetAttribute("name") <> String.Empty) Then
                        cmbInvTo.Items.Insert(intLoop, objNode.GetAttribute("name"))
                        intLoop += 1
                    End If
                Next
            End If

        Catch exp As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, _
               Err.Description)
        End Try
    End Sub

#End Region

End Class
