' Handles input and selection events on the fees form. Key presses on the amount and summary boxes
' go through m_objCommon.General.DontAllowToEnter, and key presses on the name combo boxes go
' through DontAllowQuotes; a returned code of 0 swallows the key. Edits to the correspondent and
' third-party payment totals call TotalSummary unless m_setzerotofields is set. Choosing an entry
' in a name combo copies matching address, contact, payee or bank details from the shared XML
' reference document m_objCommon.General.refdata into the nearby boxes. Every handler turns a
' caught error into Err.Raise, adding "->frmFees::" and its own tag to Err.Source so the call
' chain can be read from the final message.
Imports System.Data.SqlClient
Imports Common
Imports BL
Imports System.Drawing.Printing

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rejects keys in the third-party total box. The filter returns either the key code to keep or
    ''' 0 to drop it, and only the 0 result matters here.
    ''' </summary>
    Private Sub txtThirdPartyTotalPay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThirdPartyTotalPay.KeyPress
        Dim strModule As String = "::txtThirdPartyTotalPay_KeyPress"
        Dim iKeyAsc As Integer
        Try
            ' Asc gives the character code of the pressed key, which is the form the shared filter
            ' takes.
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                ' Marking the event handled stops the character from reaching the text box, so the
                ' text does not change.
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            ' Err still holds the caught exception's number and description, so re-raising keeps
            ' them. Only the source grows, for example from "X" to
            ' "X->frmFees::txtThirdPartyTotalPay_KeyPress".
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same numeric key filter to the correspondent total box.
    ''' </summary>
    Private Sub txtCorresTotalPay_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCorresTotalPay.KeyPress
        Dim strModule As String = "::txtCorresTotalPay_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the first payable amount box.
    ''' </summary>
    Private Sub txtAmtPayable1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmtPayable1.KeyPress
        Dim strModule As String = "::txtAmtPayable1_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Any change to this total, whether typed or set in code, recalculates the summary through
    ''' TotalSummary. While m_setzerotofields is True the recalculation is skipped, so a bulk reset
    ''' of several fields does not run it once per field.
    ''' </summary>
    Private Sub txtThirdPartyTotalPay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThirdPartyTotalPay.TextChanged
        If m_setzerotofields = False Then
            TotalSummary()
        End If
    End Sub

    ''' <summary>
    ''' Follows the same guarded recalculation rule as the third-party total.
    ''' </summary>
    Private Sub txtCorresTotalPay_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresTotalPay.TextChanged
        If m_setzerotofields = False Then
            TotalSummary()
        End If
    End Sub

    ''' <summary>
    ''' A change to the correspondent disbursement total also recalculates the summary, with the
    ''' same guard.
    ''' </summary>
    Private Sub txtCorresTotalDisuburse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresTotalDisuburse.TextChanged
        If m_setzerotofields = False Then
            TotalSummary()
        End If
    End Sub

    ''' <summary>
    ''' The summary boxes use the same key filter, so typing in them is limited in the same way as
    ''' the input totals.
    ''' </summary>
    Private Sub txtSummaryTotalFees_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSummaryTotalFees.KeyPress
        Dim strModule As String = "::txtSummaryTotalFees_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the summary disbursement total.
    ''' </summary>
    Private Sub txtSummaryTotalDisburse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSummaryTotalDisburse.KeyPress
        Dim strModule As String = "::txtSummaryTotalDisburse_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the summary taxes total.
    ''' </summary>
    Private Sub txtSummaryTotalTaxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSummaryTotalTaxes.KeyPress
        Dim strModule As String = "::txtSummaryTotalTaxes_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the third-party fees summary.
    ''' </summary>
    Private Sub txtSummaryTotalThirdPartyFees_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSummaryTotalThirdPartyFees.KeyPress
        Dim strModule As String = "::txtSummaryTotalThirdPartyFees_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the third-party disbursement summary.
    ''' </summary>
    Private Sub txtSummaryTotalThirdPartyDisburse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSummaryTotalThirdPartyDisburse.KeyPress
        Dim strModule As String = "::txtSummaryTotalThirdPartyDisburse_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same key filter to the third-party taxes summary.
    ''' </summary>
    Private Sub txtSummaryTotalThirdPartyTaxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSummaryTotalThirdPartyTaxes.KeyPress
        Dim strModule As String = "::txtSummaryTotalThirdPartyTaxes_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Applies the same key filter to the main payable amount box.
    ''' </summary>
    Private Sub txtAmtPayable_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmtPayable.KeyPress
        Dim strModule As String = "::txtAmtPayable_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowToEnter(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Name combos use DontAllowQuotes instead of the numeric filter. A 0 result drops the key in
    ''' the same way.
    ''' </summary>
    Private Sub cmbInvToContactName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvToContactName.KeyPress
        Dim strModule As String = "::cmbInvToContactName_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowQuotes(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each new selection refreshes the recipient email from the reference data.
    ''' </summary>
    Private Sub cmbInvToContactName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvToContactName.SelectedIndexChanged
        ContactToEmail()
    End Sub

    ''' <summary>
    ''' Finds the first child of /invoicedefaults/clublist whose ContactName attribute equals the
    ''' combo text and copies its email attribute into txtInvToEmail. If nothing matches, the email
    ''' box keeps its previous value.
    ''' </summary>
    Private Sub ContactToEmail()
        Dim Node As Xml.XmlElement
        Dim objnodelist As Xml.XmlElement
        Dim strModule As String = "::ContactToEmail"
        Try
            ' The path is absolute, so the document root must be invoicedefaults. If the node is
            ' absent, SelectSingleNode returns Nothing and the loop below throws, which ends in
            ' Err.Raise.
            objnodelist = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/clublist")
            ' The loop variable is typed XmlElement, so each child must be an element. Other node
            ' kinds would fail the cast and land in the Catch.
            For Each Node In objnodelist.ChildNodes
                If Me.cmbInvToContactName.Text = Node.GetAttribute("ContactName") Then
                    ' GetAttribute returns an empty string for a missing attribute, so an entry
                    ' without email clears the box.
                    Me.txtInvToEmail.Text = IIf(Node.GetAttribute("email") = String.Empty, "", Node.GetAttribute("email"))
                    ' Stopping here makes the first matching contact win when names repeat.
                    Exit For
                End If
            Next
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try

    End Sub

    Private Sub cmbInvFromName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvFromName.KeyPress
        Dim strModule As String = "::cmbInvFromName_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowQuotes(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the sender details only while the form is visible. A selection change made before the
    ''' form is shown leaves the address boxes as they are.
    ''' </summary>
    Private Sub cmbInvFromName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvFromName.SelectedIndexChanged
        If Me.Visible Then
            InvoiceFromRest()
        End If
    End Sub

    ''' <summary>
    ''' Looks up the selected sender in InvoiceFromCompany_List and copies its address lines,
    ''' contact, email, fax and telephone. The loop has no early exit, so with two entries named the
    ''' same the second one's values are the ones left in the boxes. With no match, nothing changes.
    ''' </summary>
    Private Sub InvoiceFromRest()
        Dim Node As Xml.XmlElement
        Dim objnodelist As Xml.XmlElement
        Dim strModule As String = "::InvoiceFromRest"
        Try
            ' The leading // searches the whole document for invoicedefaults, unlike the absolute
            ' paths in ContactToEmail and ContactFromEmail.
            objnodelist = m_objCommon.General.refdata.SelectSingleNode("//invoicedefaults/InvoiceFromCompany_List")
            For Each Node In objnodelist.ChildNodes
                ' The comparison is case-sensitive on the name attribute. A combo text that
                ' differs only in case does not match.
                If Me.cmbInvFromName.Text = Node.GetAttribute("name") Then
                    Me.txtInvFromAddressLine1.Text = Node.GetAttribute("addressa")
                    Me.txtInvFromAddressLine2.Text = Node.GetAttribute("addressb")
                    Me.txtInvFromAddressLine3.Text = Node.GetAttribute("addressc")
                    Me.txtInvFromAddressLine4.Text = Node.GetAttribute("addressd")
                    Me.cmbInvFromContactName.Text = Node.GetAttribute("ContactNamea")
                    Me.txtInvFromEmail.Text = Node.GetAttribute("emaila")
                    Me.txtInvFromFax.Text = Node.GetAttribute("FaxNo")
                    Me.txtInvFromTel.Text = Node.GetAttribute("Telephone")
                End If
            Next
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Sets the sender email from the invoicefrom node's children, matching on ContactNamea. It
    ''' reads a different node than InvoiceFromRest, which takes contact and email from
    ''' InvoiceFromCompany_List. Every match is applied in turn, so the last one decides.
    ''' </summary>
    Private Sub ContactFromEmail()
        Dim Node As Xml.XmlElement
        Dim objnodelist As Xml.XmlElement
        Dim strModule As String = "::ContactFromEmail"
        Try
            objnodelist = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/invoicefrom")

            For Each Node In objnodelist.ChildNodes
                If Me.cmbInvFromContactName.Text = Node.GetAttribute("ContactNamea") Then
                    ' An entry whose emaila is missing or empty blanks the sender email box.
                    Me.txtInvFromEmail.Text = IIf(Node.GetAttribute("emaila") = String.Empty, "", Node.GetAttribute("emaila"))
                End If
            Next
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    Private Sub cmbPayeeName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPayeeName.KeyPress
        Dim strModule As String = "::cmbPayeeName_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowQuotes(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Each selection change copies the payee's address and registration details.
    ''' </summary>
    Private Sub cmbPayeeName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPayeeName.SelectedIndexChanged
        PayeeToRest()
    End Sub

    Private Sub PayeeToRest()
        Dim Node As Xml.XmlElement
        Dim objnodelist As Xml.XmlElement
        Dim strModule As String = "::PayeeToRest"
        Try
            objnodelist = m_objCommon.General.refdata.SelectSingleNode("//invoicedefaults/PayeeName_List")
            For Each Node In objnodelist.ChildNodes
                If Me.cmbPayeeName.Text = Node.GetAttribute("name") Then
                    Me.txtPayeeAddressLine1.Text = Node.GetAttribute("addres")
                    Me.txtPayeeAddressLine2.Text = Node.GetAttribute("address1")
                    Me.txtPayeeAddressLine3.Text = Node.GetAttribute("address2")
                    Me.txtPayeeAddressLine4.Text = Node.GetAttribute("address3")
                    Me.txtPayeeAddressLine5.Text = Node.GetAttribute("address4")
                    Me.txtPayeeVATNumber.Text = Node.GetAttribute("vatnumber")
                    Me.txtPayeeRegistration.Text = Node.GetAttribute("registration")
                End If
            Next
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Blocks the keys DontAllowQuotes rejects in the remittance account combo.
    ''' </summary>
    Private Sub cmbRemitAccName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbRemitAccName.KeyPress
        Dim strModule As String = "::cmbRemitAccName_KeyPress"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowQuotes(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Choosing an account name fills in the bank details.
    ''' </summary>
    Private Sub cmbRemitAccName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRemitAccName.SelectedIndexChanged
        BankToRest()
    End Sub

    Private Sub BankToRest()
        Dim Node As Xml.XmlElement
        Dim objnodelist As Xml.XmlElement
        Dim strModule As String = "::BankToRest"
        Try
            objnodelist = m_objCommon.General.refdata.SelectSingleNode("//invoicedefaults/BankName_List")
            For Each Node In objnodelist.ChildNodes
                If Me.cmbRemitAccName.Text = Node.GetAttribute("Accname") Then
                    Me.txtRemitBank.Text = Node.GetAttribute("name")
                    Me.txtRemitAddressLine1.Text = Node.GetAttribute("address")
                    Me.txtRemitAddressLine2.Text = Node.GetAttribute("address1")
                    Me.txtRemitAddressLine3.Text = Node.GetAttribute("address2")
                    Me.txtRemitAddressLine4.Text = Node.GetAttribute("address3")
                    Me.txtRemitAccNumber.Text = Node.GetAttribute("number")
                    Me.txtRemitSortCode.Text = Node.GetAttribute("sortcode")
                    Me.txtRemitSwift.Text = Node.GetAttribute("swiftcode")
                End If
            Next
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    Private Sub cmbInvFromContactName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvFromContactName.KeyPress
        ' This tag has no _KeyPress suffix, so errors from this handler show up in Err.Source as
        ' ::cmbInvFromContactName.
        Dim strModule As String = "::cmbInvFromContactName"
        Dim iKeyAsc As Integer
        Try
            iKeyAsc = Asc(e.KeyChar)
            iKeyAsc = m_objCommon.General.DontAllowQuotes(iKeyAsc)
            If iKeyAsc = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Changing the sender contact refreshes only the sender email.
    ''' </summary>
    Private Sub cmbInvFromContactName_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvFromContactName.SelectedIndexChanged
        ContactFromEmail()
    End Sub

    ''' <summary>
    ''' Switches the recipient section between a plain name and a care-of layout. An empty selection
    ''' shows "Name :" and hides btnAddress. Any other text shows "c/o :", shows btnAddress and
    ''' loads the member details through GetMemberDetails.
    ''' </summary>
    Private Sub cmbInvTo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvTo.SelectedIndexChanged
        ' Errors from this handler are tagged ::cmbInvTo_TextChanged even though it handles
        ' SelectedIndexChanged.
        Dim strModule As String = "::cmbInvTo_TextChanged"
        Try

            If cmbInvTo.Text = "" Then
                Me.lblInvToName.Text = "Name :"
                btnAddress.Visible = False
                ' Leaving early on empty text means GetMemberDetails never runs without a
                ' selection.
                Exit Sub
            End If

            If Len(cmbInvTo.Text) = 0 Then Exit Sub
            Me.lblInvToName.Text = "c/o :"
            btnAddress.Visible = True
            GetMemberDetails()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strModule, Err.Description)
        End Try

    End Sub
End Class
