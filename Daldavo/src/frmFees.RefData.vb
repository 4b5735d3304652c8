Imports System.Windows.forms
Imports System.IO
Imports System.Xml
Imports System.Data.OleDb
Imports System.Math
Imports System.ComponentModel
Imports BL

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

#Region " Event handling for forms "
    ''' <summary>
    ''' Stores the Invoice To party on the form as a member element under
    ''' /invoicedefaults/memberlist in the shared reference data, keyed on the combo text. The
    ''' element gets the name, the four address lines and an empty vat attribute. Nothing is written
    ''' to disk here.
    ''' </summary>
    Private Sub SaveRefDataMember()
        Dim strProcName As String = "::SaveRefDataMember"
        Try
            Dim bExists As Boolean
            Dim newMem As XmlElement
            Dim xe As XmlNode
            Dim pnode = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist/member[@name= " & _
               frmAddFees.XPathLiteral(cmbInvTo.Text) & "]")
            ' An empty name returns here, after the lookup, so nothing is added to memberlist.
            If cmbInvTo.Text = "" Then Exit Sub
            ' With no match, a bare member element is appended to memberlist and pnode becomes the
            ' list node itself, so the loop below walks every member element. With a match, pnode
            ' stays the found element and the loop walks that element's own child nodes.
            If pnode Is Nothing Then
                newMem = m_objCommon.General.refdata.CreateElement("member")
                pnode = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
                pnode.AppendChild(newMem)
            Else
                newMem = pnode
            End If
            ' bExists turns True when any node walked has a name attribute equal to the combo
            ' text. Nodes with no attributes, such as text nodes, give Nothing and are passed
            ' over.
            For Each xe In pnode
                If Not xe.Attributes("name") Is Nothing Then
                    If cmbInvTo.Text = xe.Attributes("name").Value Then
                        bExists = True
                    End If
                End If
            Next
            ' Attributes and text are written only while bExists is False. Setting InnerText
            ' replaces the element's child nodes with the name but leaves its attributes in place.
            If bExists = False Then
                newMem.SetAttribute("name", cmbInvTo.Text)
                newMem.SetAttribute("address1", txtInvToAddressLine1.Text)
                newMem.SetAttribute("address2", txtInvToAddressLine2.Text)
                newMem.SetAttribute("address3", txtInvToAddressLine3.Text)
                newMem.SetAttribute("address4", txtInvToAddressLine4.Text)
                newMem.SetAttribute("vat", "")
                newMem.InnerText = cmbInvTo.Text
            End If
        Catch ex As Exception
            ' Err holds the caught exception here, so the same number and description are raised
            ' again with the form and procedure added to the source, for example
            ' Source->frmFees::SaveRefDataMember.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Adds or updates the PayeeName entry keyed on the payee combo text. There is no existence
    ''' test as in SaveRefDataMember, so an existing entry has all its attributes overwritten on
    ''' every call.
    ''' </summary>
    Private Sub SaveRefDataPayee()
        Dim strProcName As String = "::SaveRefDataPayee"

        Try
            Dim newCtc As XmlElement
            Dim ctcNode = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/PayeeName_List/PayeeName[@name= " & _
               frmAddFees.XPathLiteral(cmbPayeeName.Text) & "]")
            ' An empty payee name leaves the reference data unchanged.
            If cmbPayeeName.Text = "" Then Exit Sub
            If ctcNode Is Nothing Then
                newCtc = m_objCommon.General.refdata.CreateElement("PayeeName")
                ctcNode = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/PayeeName_List")
                ctcNode.AppendChild(newCtc)
            Else
                newCtc = ctcNode
            End If
            newCtc.SetAttribute("name", cmbPayeeName.Text)
            newCtc.SetAttribute("addres", txtPayeeAddressLine1.Text)
            newCtc.SetAttribute("address1", txtPayeeAddressLine2.Text)
            newCtc.SetAttribute("address2", txtPayeeAddressLine3.Text)
            newCtc.SetAttribute("address3", txtPayeeAddressLine4.Text)
            newCtc.SetAttribute("address4", txtPayeeAddressLine5.Text)
            newCtc.SetAttribute("registration", txtPayeeRegistration.Text)
            newCtc.SetAttribute("vatnumber", txtPayeeVATNumber.Text)
            newCtc.InnerText = cmbPayeeName.Text
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Adds or updates a BankName entry keyed on its Accname attribute, which comes from the
    ''' remittance account name rather than the bank. A second account at the same bank becomes a
    ''' separate entry, and the bank's own name goes to the name attribute.
    ''' </summary>
    Private Sub SaveBankRefData()
        Dim strProcName As String = "::SaveBankRefData"

        Try
            Dim NewAcc As XmlElement
            Dim AccNode = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankName_List/BankName[@Accname= " & _
               frmAddFees.XPathLiteral(cmbRemitAccName.Text) & "]")
            ' An empty account name writes nothing.
            If cmbRemitAccName.Text = "" Then Exit Sub
            If AccNode Is Nothing Then
                NewAcc = m_objCommon.General.refdata.CreateElement("BankName")
                AccNode = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankName_List")
                AccNode.AppendChild(NewAcc)
            Else
                NewAcc = AccNode
            End If
            NewAcc.SetAttribute("name", txtRemitBank.Text)
            NewAcc.SetAttribute("address", txtRemitAddressLine1.Text)
            NewAcc.SetAttribute("address1", txtRemitAddressLine2.Text)
            NewAcc.SetAttribute("address2", txtRemitAddressLine3.Text)
            NewAcc.SetAttribute("address3", txtRemitAddressLine4.Text)
            NewAcc.SetAttribute("Accname", cmbRemitAccName.Text)
            NewAcc.SetAttribute("number", txtRemitAccNumber.Text)
            NewAcc.SetAttribute("sortcode", txtRemitSortCode.Text)
            NewAcc.SetAttribute("swiftcode", txtRemitSwift.Text)

            ' InnerText repeats the account name, so the element's text matches its Accname key.
            NewAcc.InnerText = cmbRemitAccName.Text
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Overwrites the supplier, payee, bank and currency last-used nodes from the current form
    ''' values. Each node must already exist, because a missing one yields Nothing and the next
    ''' SetAttribute raises, which the Catch re-raises with this procedure's name.
    ''' </summary>
    Private Sub SaveLastUsed()
        Dim strProcName As String = "::SaveLastUsed"
        Try
            Dim xmlLastUsed As XmlElement
            ' SelectSingleNode returns an XmlNode, and this assignment to XmlElement is an
            ' implicit narrowing conversion. A node that is not an element would raise here.
            xmlLastUsed = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/SupplierLastUsed")
            xmlLastUsed.SetAttribute("name", cmbInvFromName.Text)
            xmlLastUsed.SetAttribute("addressa", txtInvFromAddressLine1.Text)
            xmlLastUsed.SetAttribute("addressb", txtInvFromAddressLine2.Text)
            xmlLastUsed.SetAttribute("addressc", txtInvFromAddressLine3.Text)
            xmlLastUsed.SetAttribute("addressd", txtInvFromAddressLine4.Text)
            xmlLastUsed.SetAttribute("ContactNamea", cmbInvFromContactName.Text)
            xmlLastUsed.SetAttribute("FaxNo", txtInvFromFax.Text)
            xmlLastUsed.SetAttribute("Telephone", txtInvFromTel.Text)
            xmlLastUsed.SetAttribute("emaila", txtInvFromEmail.Text)

            xmlLastUsed = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/PayeeLastUsed")

            xmlLastUsed.SetAttribute("name", cmbPayeeName.Text)
            xmlLastUsed.SetAttribute("addres", txtPayeeAddressLine1.Text)
            xmlLastUsed.SetAttribute("address1", txtPayeeAddressLine2.Text)
            xmlLastUsed.SetAttribute("address2", txtPayeeAddressLine3.Text)
            xmlLastUsed.SetAttribute("address3", txtPayeeAddressLine4.Text)
            xmlLastUsed.SetAttribute("address4", txtPayeeAddressLine5.Text)

            ' The bank node uses its own keys (accname, bankname, accnum, accsort, accswift,
            ' address, address1, address2 and address4). These differ from the keys written to
            ' BankName_List, so code reading BankLastUsed must use these names.
            xmlLastUsed = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankLastUsed")
            xmlLastUsed.SetAttribute("accname", cmbRemitAccName.Text)
            xmlLastUsed.SetAttribute("bankname", txtRemitBank.Text)
            xmlLastUsed.SetAttribute("address", txtRemitAddressLine1.Text)
            xmlLastUsed.SetAttribute("address1", txtRemitAddressLine2.Text)
            xmlLastUsed.SetAttribute("address2", txtRemitAddressLine3.Text)
            xmlLastUsed.SetAttribute("address4", txtRemitAddressLine4.Text)
            xmlLastUsed.SetAttribute("accnum", txtRemitAccNumber.Text)
            xmlLastUsed.SetAttribute("accsort", txtRemitSortCode.Text)
            xmlLastUsed.SetAttribute("accswift", txtRemitSwift.Text)

            xmlLastUsed = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/CurrencyLastUsed")
            xmlLastUsed.SetAttribute("currency", cmbInvCurrency.Text)

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)

        End Try
    End Sub
  
    ''' <summary>
    ''' Only keys that AllowNumericOnly accepts reach the box. A return of 0 marks the key as
    ''' handled, which drops the character. Any other return lets the original key through, because
    ''' intNum is not written back to e.KeyChar.
    ''' </summary>
    Private Sub txtCorresLocalTax_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCorresLocalTax.KeyPress
        Dim strProcName As String = "::txtCorresLocalTax_KeyPress"
        Try
            Dim intNum As Integer = Asc(e.KeyChar)
            intNum = m_objCommon.General.AllowNumericOnly(intNum)
            If intNum = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Normalises the local tax to a two-decimal figure when focus leaves the box, then refreshes
    ''' the correspondent tax total through Multiply(1).
    ''' </summary>
    Private Sub txtCorresLocalTax_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresLocalTax.Leave
        Dim lSetting As New Common.clsLocalSetting
        Dim convDouble As Double

        If Len(txtCorresLocalTax.Text) = 0 Then
            convDouble = 0
        ElseIf (IsNumeric(txtCorresLocalTax.Text)) Then
            convDouble = CDbl(txtCorresLocalTax.Text)
        ElseIf ((txtCorresLocalTax.Text = lSetting.GetDecimalSep) Or (InStr(txtCorresLocalTax.Text, "-") <> 0)) Then
            convDouble = 0
        Else
            ' Keeps only the first period. For 1.2.3 the first period is at index 1, so removing
            ' all periods gives 123 and putting one back at index 1 gives 1.23.
            If InStr(txtCorresLocalTax.Text, ".") <> 0 Then
                Dim strFromSepIndex As Integer = txtCorresLocalTax.Text.IndexOf(".", StringComparison.Ordinal)
                txtCorresLocalTax.Text = txtCorresLocalTax.Text.Replace(".", "")
                txtCorresLocalTax.Text = txtCorresLocalTax.Text.Insert(strFromSepIndex, ".")
            End If
            ' Commas are removed only for the test and the conversion. For example, 1.2.3,4
            ' becomes 1.23,4 above and is read here as 1.234, while anything still not numeric
            ' becomes NaN.
            If IsNumeric(txtCorresLocalTax.Text.Replace(",", String.Empty)) Then convDouble = CDbl(txtCorresLocalTax.Text.Replace(",", String.Empty)) Else convDouble = Double.NaN
        End If

        ' Text that is no number even then is left as typed, so the check below refuses it.
        If Not Double.IsNaN(convDouble) Then txtCorresLocalTax.Text = convDouble.ToString("###,###,###.00")

        ' The formatted text uses the current culture's separators. Under comma grouping with a
        ' period decimal, 1234.5 shows as 1,234.50 and 0 as .00, and both pass this test, so the
        ' total is recalculated.
        If IsNumeric(txtCorresLocalTax.Text) Then
            Multiply(1)
        Else
            ' Rejected text is cleared and focus is sent back to the box. The totals are not
            ' recalculated in that case.
            MsgBox("Total Local Taxes has to be a numeric. ", , "Data Validation")
            txtCorresLocalTax.Text = String.Empty
            txtCorresLocalTax.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Recomputes one tax total from its two parts. Index 1 adds the correspondent local tax and
    ''' total VAT into txtCorresTotalTaxes, Index 0 adds the third-party local taxes and
    ''' txtThirdPartyVATNumber into txtThirdPartyTotalTaxes, and any other value changes nothing.
    ''' </summary>
    Private Sub Multiply(ByVal Index As Integer)
        Try
            Dim value As Decimal
            ' Val stops at the first character it cannot read, so Val("1,234.50") is 1. The parts
            ' add correctly only when ConvertNumericToISO returns text without group separators;
            ' for example, 12.5 and 3 give 15.5.
            If Index = 1 Then
                'below statement Valid for 2.0, this overcomes Convert.toecimal function in cref:B02053, it will Parse through it withut exceptions.
                txtCorresTotalTaxes.Text = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresLocalTax.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtCorresTotalVAT.Text))

                ' The sum has just been stored as text, so it is read back into a Decimal through
                ' an implicit conversion from that text.
                If Len(txtCorresTotalTaxes.Text) = 0 Then
                    value = 0
                Else
                    value = txtCorresTotalTaxes.Text
                End If
                ' This pattern formats zero as .00 and 15.5 as 15.50.
                txtCorresTotalTaxes.Text = IIf(value.ToString("###,###,###.00") = "", 0, value.ToString("###,###,###.00"))
            End If
            ' Same steps for the third-party total. The second part comes from
            ' txtThirdPartyVATNumber, the same box btnSave_Click saves as the third-party VAT
            ' total.
            If Index = 0 Then
                'below statement Valid for 2.0, this overcomes Convert.toecimal function in cref:B02053, it will Parse through it withut exceptions.
                txtThirdPartyTotalTaxes.Text = Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyLocalTaxes.Text)) + Val(m_objCommon.LocalSetting.ConvertNumericToISO(txtThirdPartyVATNumber.Text))

                If Len(txtThirdPartyTotalTaxes.Text) = 0 Then
                    value = 0
                Else
                    value = txtThirdPartyTotalTaxes.Text
                End If
                txtThirdPartyTotalTaxes.Text = IIf(value.ToString("###,###,###.00") = "", 0, value.ToString("###,###,###.00"))
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & "::" & "Multiply", Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Loads the blank invoice from Data\Lookup\eFees.xml under the project directory into
    ''' m_objInvoice. When that file is missing, only a message is shown and m_objInvoice is left as
    ''' it was.
    ''' </summary>
    Private Sub GetNewTemplate()
        Dim strProcName As String = "::GetNewTemplate"
        Try
            If File.Exists(m_strCurrentProjectDirectory & "\Data\Lookup\eFees.xml") Then
                Me.m_objInvoice.LoadNewInvoice(m_strCurrentProjectDirectory & "\Data\Lookup\eFees.xml")
            Else
                MsgBox("An error occured while loading up a new invoice. " & "Please contact an administrator.",  , "DaldaVo")
            End If
        Catch e As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the fee dialog to add a third-party payment. The AddFees form gets its title, an edit
    ''' code of A, and blank or zero fields before initForm and the modal ShowDialog. Note that
    ''' "Yes" is the first initForm argument here, while the disbursement dialog takes the invoice
    ''' path first.
    ''' </summary>
    Private Sub btnThirdPartyAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnThirdPartyAdd.Click
        Dim strProcName As String = "::btnThirdPartyAdd"
        Try
            m_objForm.AddFees.Text = "Payments to Third Parties - Add"
            m_objForm.AddFees.txtEdit.Text = "A"
            m_objForm.AddFees.txtDate.Text = String.Empty
            m_objForm.AddFees.txtUnitCost.Text = 0
            m_objForm.AddFees.txtQuantity.Text = 0
            m_objForm.AddFees.txtFeeAmount.Text = 0
            m_objForm.AddFees.cmbContractor.Text = String.Empty
            m_objForm.AddFees.txtWorkPerformed.Text = String.Empty
            m_objForm.AddFees.initForm("Yes", m_InvoicePath, m_strCurrentProjectDirectory)
            m_objForm.AddFees.ShowDialog()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Takes the completed fee dialog and adds its values as a third-party row. The date passes
    ''' through ConvertDateToISO and CDate, so an unreadable date raises. Amounts pass through
    ''' ConvertNumericToISO, Val and CDec, so text that is not a number becomes 0 instead of
    ''' raising.
    ''' </summary>
    Public Sub AddThirdPartyFee(ByVal objfrmAddFees As frmAddFees)
        Dim strProcName As String = "::AddThirdPartyFee"
        Try
            AddPaymentsToYou(CDate(m_objCommon.LocalSetting.ConvertDateToISO(objfrmAddFees.txtDate.Text)), objfrmAddFees.cmbContractor.Text, objfrmAddFees.cmbUnitOfMeasure.Text, CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(objfrmAddFees.txtUnitCost.Text))), CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(objfrmAddFees.txtQuantity.Text))), CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(objfrmAddFees.txtFeeAmount.Text))), objfrmAddFees.txtWorkPerformed.Text, True, False)
            ' After the row is added, the grid is refilled from m_dtThirdPartydFee with index 1,
            ' then the summary, totals, buttons and grid formatting are redone so the screen
            ' reflects the table.
            Call PopulatePaymentsToYou(1, m_dtThirdPartydFee)

            fgTPSummary()

            'Refresh the Total screen...
            TotalSummary()
            CheckButtons()
            FormatGrid()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Same pattern for a third-party disbursement: txtEdit is set to A, and the amount, comments
    ''' and type are blanked before initForm and the modal dialog.
    ''' </summary>
    Private Sub btnThirdPartyDisburseAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnThirdPartyDisburseAdd.Click
        Dim strProcName As String = "::btnThirdPartyDisburseAdd_Click"
        Try
            m_objForm.Disbursements.txtEdit.Text = "A"
            m_objForm.Disbursements.txtGAmount.Text = String.Empty
            m_objForm.Disbursements.txtComments.Text = String.Empty
            m_objForm.Disbursements.cmbType.Text = String.Empty
            m_objForm.Disbursements.initForm(m_InvoicePath, "Yes", m_strCurrentProjectDirectory)
            m_objForm.Disbursements.ShowDialog()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Adds the disbursement dialog's type, amount and comments as a third-party row. The amount
    ''' passes through ConvertNumericToISO and Val, so non-numeric text is stored as 0. The grid and
    ''' its total are then refreshed from m_dtThirdPartydDisburse.
    ''' </summary>
    Public Sub AddThirdPartyDisbursements(ByVal ofrmDisbursements As frmDisbursements)
        Dim strProcName As String = "::AddThirdPartyDisbursements"
        Try
            Call AddDisbursements(ofrmDisbursements.cmbType.Text, CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(ofrmDisbursements.txtGAmount.Text))), ofrmDisbursements.txtComments.Text, True, False)
            PopulateDisbursements(1, m_dtThirdPartydDisburse)
            'Refresh the Total screen...
            TotTPDisbursements()
            CheckButtons()
            FormatGrid()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    '-------------------------------------------------------
    '|   OTHER INFORMATION TAB
    '-------------------------------------------------------
    Private Sub btnOtherInfoAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOtherInfoAdd.Click
        ' Attaches one chosen file to the invoice by copying it into Data\Attached\<invoice
        ' number>\ under the project directory and adding its source path to lstAttached. This
        ' happens only after CheckFileExtension has passed the file type and combined size.
        Dim strProcName As String = "::btnOtherInfoAdd_Click"
        Try
            Dim strFileExt As String
            Dim strFileName As String
            Dim dblFileSize As Double
            Dim varBytes As Double
            Dim intResult As Integer
            Dim dblTotal As Double
            Dim dblCurrentLength As Double
            Dim IBytes As Double
            GetFileExtension(FileDiagAttached)
            If System.Windows.Forms.DialogResult.OK = FileDiagAttached.ShowDialog Then
                ' The Attached folder is created as soon as the dialog returns OK, before any of
                ' the checks below.
                If Directory.Exists(m_strCurrentProjectDirectory + "Data\Attached\") = False Then
                    CreateNewFolder(m_strCurrentProjectDirectory + "Data\", "Attached")
                End If

                If FileDiagAttached.FileName.ToString <> String.Empty And System.IO.File.Exists(FileDiagAttached.FileName.ToString) = True Then

                    strFileName = System.IO.Path.GetFileName(FileDiagAttached.FileName.ToString())
                    strFileExt = System.IO.Path.GetExtension(FileDiagAttached.FileName.ToString())
                    dblFileSize = FileLen(FileDiagAttached.FileName.ToString())
                    Dim Invdir As New DirectoryInfo(m_strCurrentProjectDirectory + "Data\Attached\" & txtInvoiceNumber.Text & "\")
                    If Invdir.Exists = True Then
                        ' The size checked is the new file plus what FileLength reports for this
                        ' invoice's existing folder. For example, a 200,000-byte file added to
                        ' 50,000 bytes already attached is checked as 250,000; with no folder yet,
                        ' the existing part is 0.
                        IBytes = FileLength(m_strCurrentProjectDirectory + "Data\Attached\" & txtInvoiceNumber.Text)

                    Else
                        IBytes = 0
                    End If

                    dblTotal = IBytes + dblFileSize

                    ' The label's current value is kept as a number so it can be shown again if
                    ' the file is found to be attached already.
                    If Len(lblFileLenght.Text) > 0 Then
                        dblCurrentLength = CDbl(lblFileLenght.Text)
                    End If

                    ' A result of 1 means an unsupported type and 2 means too large, each shown
                    ' with a message; 3 stops without one. varBytes is passed in, and its value is
                    ' what the size label shows afterwards.
                    intResult = CheckFileExtension(strFileExt, dblTotal, varBytes)
                    If Len(varBytes) = 0 Then
                        varBytes = 0
                    End If

                    If intResult = 1 Then
                        MsgBox("File format not supported", , "Validation")
                        Exit Sub
                    ElseIf intResult = 2 Then
                        MsgBox("File size is too large", , "Validation")
                        Exit Sub
                    ElseIf intResult = 3 Then
                        Exit Sub
                    End If
                    ' The invoice number is checked only after the size test. With no number, the
                    ' user gets a message and nothing is copied.
                    If txtInvoiceNumber.Text = String.Empty Then
                        MsgBox("Invoice number missing.Please input Invoice number and attach file. ", , "Validation")
                    Else
                        Dim strFilePath As String = m_strCurrentProjectDirectory + "Data\Attached\" + txtInvoiceNumber.Text + "\" & strFileName
                        Dim FilePath As New FileInfo(strFilePath)

                        ' Any file with the same name already in the invoice folder counts as
                        ' attached, whatever its content or source folder.
                        If FilePath.Exists = False Then
                            ' The list receives the full source path, not the copy's path, and the
                            ' entry is added before the copy, so a failing copy still leaves it
                            ' listed. btnSave_Click later reads each listed path, falling back to
                            ' the attached folder when the source no longer exists.
                            lstAttached.Items.Insert(lstAttached.Items.Count, FileDiagAttached.FileName.ToString)
                            If Directory.Exists(m_strCurrentProjectDirectory + "Data\Attached\" & txtInvoiceNumber.Text) = True Then
                                System.IO.File.Copy(FileDiagAttached.FileName.ToString, strFilePath)
                            Else

                                ' When the invoice folder is missing, it is created as a nested
                                ' path under the project directory before the copy.
                                CreateNewFolder(m_strCurrentProjectDirectory, "Data\Attached\" & txtInvoiceNumber.Text)
                                System.IO.File.Copy(FileDiagAttached.FileName.ToString, strFilePath)
                            End If
                            ' After the copy, permissions are set on the new file and its
                            ' read-only flag is cleared, so a read-only source does not produce a
                            ' read-only attachment.
                            SetPermissionToFile(strFilePath)
                            SetAttr(strFilePath, GetAttr(strFilePath) And Not FileAttribute.ReadOnly)
                        Else
                            MsgBox("File is already Attached", , "Validation")
                            lblFileLenght.Text = dblCurrentLength.ToString("###,###,###,##")
                            Exit Sub
                        End If
                    End If
                End If
                ' This pattern groups larger values, so 250000 shows as 250,000, but zero gives
                ' empty text. When the chosen file did not exist, varBytes is still 0 and the
                ' label is cleared.
                lblFileLenght.Text = varBytes.ToString("###,###,###,##")
            Else
                ' Cancelling the dialog leaves the label as it was.
                lblFileLenght.Text = lblFileLenght.Text

            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)

        End Try
    End Sub

#End Region

End Class
