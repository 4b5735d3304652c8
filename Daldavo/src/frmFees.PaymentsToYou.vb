' Runs the "payments to you" part of the fees form: it shows invoice totals, looks up the invoice
' recipient's member details, styles four fee and disbursement grids, opens the add-fee dialog and
' adds fees from that dialog or from an XML string. Changing the recipient combo triggers a lookup
' in the shared reference data, which fills member fields on the form. Adding a fee goes through
' AddPaymentsToYou and is followed by a fixed refresh sequence: reload the invoice XML,
' repopulate, summarise, check buttons, then FormatGrid. Each method except LoadXMLPaymentsToYou
' catches errors and re-raises them with its own name appended to Err.Source, building a call
' chain.
#Region "Imports"

Imports System.Xml

#End Region

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

#Region "Declarations"

#Region "PaymentsToYou"

    ''' <summary>
    ''' Populate Summary 
    ''' </summary>
    Private Sub PopulateSummary()
        ' Err.Raise in the Catch keeps the original error number and description and appends
        ' "->frmFees::PopulateSummary" to the source, so a source of "X" becomes
        ' "X->frmFees::PopulateSummary".
        Dim strMethodName As String = "::PopulateSummary"
        Try

            ' The custom format "###,###,###.00" groups thousands and forces two decimals but
            ' suppresses leading zeros: 1234.5 shows as "1,234.50", 0.5 as ".50" and 0 as ".00".
            txtSummaryTotalFees.Text = m_objInvoice.SummtotFee.ToString("###,###,###.00")
            txtSummaryTotalDisburse.Text = m_objInvoice.SummtotDisbursements.ToString("###,###,###.00")
            txtSummaryTotalTaxes.Text = m_objInvoice.SummtotTax.ToString("###,###,###.00")
            txtSummaryTotalThirdPartyFees.Text = m_objInvoice.SummTPtotFee.ToString("###,###,###.00")
            txtSummaryTotalThirdPartyDisburse.Text = m_objInvoice.SummTPtotDisbursements.ToString("###,###,###.00")
            txtSummaryTotalThirdPartyTaxes.Text = m_objInvoice.SummTPtotTax.ToString("###,###,###.00")
            txtAmtPayable.Text = m_objInvoice.SummamountPayable.ToString("###,###,###.00")

            ' The same invoice totals are shown a second time in the per-section total boxes: the
            ' correspondent boxes take the fee, tax and disbursement totals, and the third-party
            ' boxes below take the TP totals.
            txtCorresTotalPay.Text = m_objInvoice.SummtotFee.ToString("###,###,###.00")
            txtCorresTotalTaxes.Text = m_objInvoice.SummtotTax.ToString("###,###,###.00")
            txtCorresTotalDisuburse.Text = m_objInvoice.SummtotDisbursements.ToString("###,###,###.00")

            txtThirdPartyTotalPay.Text = m_objInvoice.SummTPtotFee.ToString("###,###,###.00")
            txtThirdPartyTotalDisburse.Text = m_objInvoice.SummTPtotDisbursements.ToString("###,###,###.00")
            txtThirdPartyTotalTaxes.Text = m_objInvoice.SummTPtotTax.ToString("###,###,###.00")

            ' The amount payable appears in both txtAmtPayable and txtAmountPayable, and both take
            ' SummamountPayable.
            txtAmountPayable.Clear()
            txtAmountPayable.Text = m_objInvoice.SummamountPayable.ToString("###,###,###.00")


        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Finds the member whose name attribute exactly equals the combo text under
    ''' /invoicedefaults/memberlist in the reference data. It then copies that member's name, four
    ''' address lines and VAT value into form fields.
    ''' </summary>
    Private Sub GetMemberDetails()
        Dim strMethodName As String = "::GetMemberDetails"
        Try

            ' An empty recipient returns at once and leaves the member fields as they were; a name
            ' that matches no member does the same, because nothing is reset before the search.
            If cmbInvTo.Text = "" Then
                Exit Sub
            End If

            Dim xnode As XmlElement
            ' SelectSingleNode returns Nothing when the reference data has no memberlist, and the
            ' If below then skips the lookup.
            Dim xmlObjNode As XmlElement = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")

            If Not xmlObjNode Is Nothing Then

                ' The loop leaves at the first match through the Exit For in the vat branch, so if
                ' two members share a name, the earlier one wins.
                For Each xnode In xmlObjNode.ChildNodes
                    If cmbInvTo.Text = xnode.GetAttribute("name") Then
                        m_membername = cmbInvTo.Text
                        ' Address1 is read through the Attributes indexer, which yields Nothing
                        ' for a missing attribute, so .Value throws and the error is re-raised.
                        ' The other lines use GetAttribute, which returns an empty string when the
                        ' attribute is missing.
                        If xnode.Attributes("address1").Value = String.Empty Then
                            m_memberad1 = String.Empty
                        Else
                            m_memberad1 = xnode.GetAttribute("address1")
                        End If
                        ' With GetAttribute both branches of each pair store the same value, an
                        ' empty attribute or an absent one gives String.Empty.
                        If xnode.GetAttribute("address2") = String.Empty Then
                            m_memberad2 = String.Empty
                        Else
                            m_memberad2 = xnode.GetAttribute("address2")
                        End If
                        If xnode.GetAttribute("address3") = String.Empty Then
                            m_memberad3 = String.Empty
                        Else
                            m_memberad3 = xnode.GetAttribute("address3")
                        End If
                        If xnode.GetAttribute("address4") = String.Empty Then
                            m_memberad4 = String.Empty
                        Else
                            m_memberad4 = xnode.GetAttribute("address4")
                        End If
                        ' Both branches of the vat check end the loop, so the VAT line is always
                        ' the last field set for the matched member.
                        If xnode.GetAttribute("vat") = String.Empty Then
                            m_vat = String.Empty
                            Exit For
                        Else
                            m_vat = xnode.GetAttribute("vat")
                            Exit For
                        End If
                    End If
                Next

            End If

        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Passes each typed character code through the shared DontAllowQuotes helper; a returned 0
    ''' cancels the key by setting Handled, any other value lets it through.
    ''' </summary>
    Private Sub cmbInvTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvTo.KeyPress
        Dim strMethodName As String = "::cmbInvTo_KeyPress"
        Try
            ' Asc gives the character code of the pressed key, which is the form the helper takes
            ' and returns.
            Dim keyAscii As Integer = Asc(e.KeyChar)
            keyAscii = m_objCommon.General.DontAllowQuotes(keyAscii)
            If keyAscii = 0 Then
                e.Handled = True
                Exit Sub
            Else
                e.Handled = False
            End If
        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on every text change, typing included, so the member lookup repeats for each character;
    ''' partial names that match no member leave the earlier details in place.
    ''' </summary>
    Private Sub cmbInvTo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvTo.TextChanged
        Dim strMethodName As String = "::cmbInvTo_TextChanged"
        Try
            ' An empty recipient puts the label back to "Name :" and hides the address button; any
            ' text switches the label to "c/o :" and shows the button.
            If cmbInvTo.Text = "" Then
                lblInvToName.Text = "Name :"
                btnAddress.Visible = False
            Else
                ' Len returns an Integer, and VB treats any nonzero length as True; inside this
                ' Else the text is already non-empty.
                If Len(cmbInvTo.Text) Then
                    lblInvToName.Text = "c/o :"
                    btnAddress.Visible = True
                    GetMemberDetails()
                End If
            End If
        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub
#End Region

#End Region

#Region "Implementation"

#Region "Events"

    ''' <summary>
    ''' Sets layout, alignment, width and number format on the named columns of four grids:
    ''' correspondent fees, correspondent disbursements, third-party payments and third-party
    ''' disbursements.
    ''' </summary>
    Private Sub FormatGrid()
        Dim strMethodName As String = "::cmbInvTo_TextChanged"

        Try


            ' Each grid is styled only when it already has columns, so calling this before the
            ' grids are bound leaves them unchanged. Once a grid has columns, every column named
            ' below must exist, because Columns("name") returns Nothing for an unknown name and
            ' setting its properties then throws.
            With dgvCorresFees
                If .Columns.Count > 0 Then
                    ' Both scrollbars and the narrow 4-pixel row header are set only on the
                    ' correspondent fees grid; the other three grids keep their designer settings
                    ' for these.
                    .ScrollBars = System.Windows.Forms.ScrollBars.Both
                    .RowHeadersWidth = 4
                    .AllowUserToResizeColumns = True
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                    ' A new 8-point Arial font object is created for each styled grid on every
                    ' call.
                    .Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)

                    With .Columns("Date")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        ' Every column is made NotSortable, so clicking a header never reorders
                        ' rows and the grids keep the order in which they were filled.
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 75
                    End With

                    With .Columns("Contractor")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 75
                    End With

                    With .Columns("Unit Measure")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 100
                    End With

                    With .Columns("Unit Cost")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 80
                        ' Unit Cost, Quantity and Fee Amount use the same zero-suppressing format
                        ' as the summary boxes, so a quantity of 0 shows as ".00".
                        .DefaultCellStyle.Format = "###,###,###.00"

                    End With

                    With .Columns("Quantity")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 70
                        .DefaultCellStyle.Format = "###,###,###.00"

                    End With

                    With .Columns("Fee Amount")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 90
                        .DefaultCellStyle.Format = "###,###,###.00"
                    End With
                    ' Both branches set identical values for the Work performed column, so
                    ' m_IsCorresFeesCount does not change the result here.
                    If m_IsCorresFeesCount Then
                        With .Columns("Work performed")
                            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                            .Width = 600
                        End With
                    Else
                        With .Columns("Work performed")
                            .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                            .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                            .SortMode = DataGridViewColumnSortMode.NotSortable
                            .Width = 600
                        End With
                    End If

                End If

            End With

            ' This block sits outside the Columns.Count check above, so it runs only while the
            ' grid has an AdjustmentAmount column.
            If dgvCorresFees.Columns.Contains("AdjustmentAmount") Then
            With dgvCorresFees.Columns("AdjustmentAmount")
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .SortMode = DataGridViewColumnSortMode.NotSortable
                .Width = 90
                .DefaultCellStyle.Format = "###,###,###.00"
                ' The adjustment column is formatted but then hidden, so it stays in the grid's
                ' data without being shown.
                .Visible = False
            End With
            End If


            ' The disbursement grids have only Type, Amount and Comments columns, and the wide
            ' Comments column takes most of the row.
            With dgvCorresDisburse
                If .Columns.Count > 0 Then
                    .AllowUserToResizeColumns = True
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                    .Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)

                    With .Columns("Type")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 160

                    End With

                    With .Columns("Amount")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 80
                        .DefaultCellStyle.Format = "###,###,###.00"
                    End With

                    With .Columns("Comments")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 700

                    End With

                End If
            End With

            ' The third-party payments grid gets the same column layout as the correspondent fees
            ' grid, except for the scrollbar and row-header settings.
            With dgvThirdPartyPayments
                If .Columns.Count > 0 Then
                    .AllowUserToResizeColumns = True
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                    .Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)


                    With .Columns("Date")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 75
                    End With

                    With .Columns("Contractor")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 75
                    End With

                    With .Columns("Unit Measure")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 100
                    End With

                    With .Columns("Unit Cost")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 80
                        .DefaultCellStyle.Format = "###,###,###.00"
                    End With

                    With .Columns("Quantity")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 70
                        .DefaultCellStyle.Format = "###,###,###.00"
                    End With

                    With .Columns("Fee Amount")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 90
                        .DefaultCellStyle.Format = "###,###,###.00"
                    End With


                    With .Columns("Work performed")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 600
                    End With
                    ' This sets Work performed to the 600 it already has, so the flag leaves the
                    ' width unchanged.
                    If m_IsThirdPartyPaymentCount Then
                        With .Columns("Work performed")
                            .Width = 600
                        End With
                    End If

                    ' Unlike the correspondent grid, this AdjustmentAmount column is not checked
                    ' with Contains, so it must exist whenever this grid has any columns.
                    With dgvThirdPartyPayments.Columns("AdjustmentAmount")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 90
                        .DefaultCellStyle.Format = "###,###,###.00"
                        .Visible = False
                    End With

                End If

            End With

            With dgvThirdPartyDisburse
                If .Columns.Count > 0 Then

                    .AllowUserToResizeColumns = True
                    .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                    .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
                    .Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular)

                    With .Columns("Type")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 160

                    End With

                    With .Columns("Amount")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 80
                        .DefaultCellStyle.Format = "###,###,###.00"
                    End With

                    With .Columns("Comments")
                        .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                        .SortMode = DataGridViewColumnSortMode.NotSortable
                        .Width = 700

                        ' The width is already 700 from the line above, so
                        ' m_IsThirdPartyDisburseCount does not change it.
                        If m_IsThirdPartyDisburseCount Then
                            .Width = 700
                        End If
                    End With
                End If
            End With


        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Prepares the shared add-fees dialog for a new correspondent fee and shows it modally.
    ''' Execution stays here until the dialog closes.
    ''' </summary>
    Private Sub btnCorresFeesAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorresFeesAdd.Click
        Dim strMethodName As String = "::btnCorresFeesAdd"
        Try

            ' Every input is reset before the dialog opens, so it starts blank whatever it held
            ' before; the numeric boxes receive the Integer 0, which VB converts to the text "0".
            m_objForm.AddFees.Text = "Breakdown of Correspondents Fees - Add"
            m_objForm.AddFees.txtEdit.Text = "A"
            m_objForm.AddFees.txtDate.Text = String.Empty
            m_objForm.AddFees.cmbContractor.Text = String.Empty
            m_objForm.AddFees.txtUnitCost.Text = 0
            m_objForm.AddFees.txtQuantity.Text = 0
            m_objForm.AddFees.txtFeeAmount.Text = 0
            m_objForm.AddFees.lblChararcterLength.Text = String.Empty
            m_objForm.AddFees.txtWorkPerformed.Text = String.Empty
            m_objForm.AddFees.txtDate.TabIndex = 1
            m_objForm.AddFees.txtDate.Focus()
            ' initForm runs after the fields are reset and before ShowDialog, taking the "No"
            ' flag, the invoice file path and the project directory.
            m_objForm.AddFees.initForm("No", m_InvoicePath, m_strCurrentProjectDirectory)
            m_objForm.AddFees.ShowDialog()
        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

#End Region

#Region "Functions and Sub's"

    ''' <summary>
    ''' Reads the values entered in the given add-fees dialog and passes them to AddPaymentsToYou as
    ''' a correspondent fee. It then refreshes the form from the invoice.
    ''' </summary>
    Public Sub AddCorrespondendFee(ByRef objfrmAddFees As frmAddFees)
        Dim strMethodName As String = "::AddCorrespondendFee"
        Try

            ' The date text goes through ConvertDateToISO before CDate, and each number through
            ' ConvertNumericToISO before Val. Val reads digits up to the first character it can't
            ' parse and gives 0 for text with no leading number: "12.5" becomes 12.5 and "abc"
            ' becomes 0. Arguments go in the order unit cost, quantity, fee amount.
            AddPaymentsToYou(CDate(m_objCommon.LocalSetting.ConvertDateToISO(objfrmAddFees.txtDate.Text)), objfrmAddFees.cmbContractor.Text, _
                            objfrmAddFees.cmbUnitOfMeasure.Text, Val(m_objCommon.LocalSetting.ConvertNumericToISO(objfrmAddFees.txtUnitCost.Text)), Val(m_objCommon.LocalSetting.ConvertNumericToISO(objfrmAddFees.txtQuantity.Text)), Val(m_objCommon.LocalSetting.ConvertNumericToISO(objfrmAddFees.txtFeeAmount.Text)), objfrmAddFees.txtWorkPerformed.Text, True, True)
            ' The invoice document is reloaded from m_InvoicePath right after the add, so the
            ' refresh steps that follow work from the file as it now stands rather than an earlier
            ' in-memory copy.
            m_invoiceXML.Load(m_InvoicePath)

            'Populate Fees 
            PopulatePaymentsToYou(0, m_dtCorrespondFee)

            ' The summary and totals are recalculated after the fee grid is repopulated;
            ' CheckButtons follows so that button states match the new contents.
            fgSummary()
            TotalSummary()
            CheckButtons()

            ' Formatting comes last so the column styles apply to whatever columns the grids hold
            ' after the refresh.
            FormatGrid()


        Catch Ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strMethodName, Err.Description)
        End Try
    End Sub

    'Add to the AddtoYou Grid


    Public Function LoadXMLPaymentsToYou(ByVal strXMLString As String, ByVal IsCorrespondFee As Boolean) As Boolean

        ' Each call replaces m_objXMLDoc with a new document built from the string. Setting
        ' XmlResolver to Nothing stops LoadXml from fetching external DTDs or entities that the
        ' string refers to.
        m_objXMLDoc = New XmlDocument
        m_objXMLDoc.XmlResolver = Nothing
        m_objXMLDoc.LoadXml(strXMLString)
        Dim xnodeList As XmlNodeList
        Dim xnodeBookmark As XmlElement

        ' Only direct children of the root are visited, and only those named "fee" are used; other
        ' elements are skipped.
        xnodeList = m_objXMLDoc.DocumentElement.ChildNodes

        For Each xnodeBookmark In xnodeList
            If xnodeBookmark.Name = "fee" Then
                Dim datWorkPerformed As Date
                Dim decUnitCost, decAmount, decQuantity As Decimal
                Dim strContractor, strUnitOfMeasure, strWorkPerformed As String

                ' Both branches read the same seven attributes; the only difference is the last
                ' argument to AddPaymentsToYou, True for correspondent fees and False otherwise,
                ' matching IsCorrespondFee.
                If IsCorrespondFee Then
                    Dim objNamedNodeMap As XmlAttributeCollection = xnodeBookmark.Attributes
                    ' If a fee lacks one of these attributes, GetNamedItem returns Nothing and
                    ' .Value throws. There is no Try block here, so the exception reaches the
                    ' caller, and fees already added from earlier elements stay added.
                    datWorkPerformed = CDate(xnodeBookmark.Attributes.GetNamedItem("date").Value)
                    strContractor = xnodeBookmark.Attributes.GetNamedItem("contractor").Value
                    strUnitOfMeasure = xnodeBookmark.Attributes.GetNamedItem("unit").Value
                    ' Val returns a Double, which is stored in a Decimal here; a cost of "12.50"
                    ' becomes 12.5 and a non-numeric cost becomes 0.
                    decUnitCost = Val(xnodeBookmark.Attributes.GetNamedItem("cost").Value)
                    decAmount = Val(xnodeBookmark.Attributes.GetNamedItem("amount").Value)
                    decQuantity = Val(xnodeBookmark.Attributes.GetNamedItem("quantity").Value)
                    strWorkPerformed = xnodeBookmark.Attributes.GetNamedItem("work").Value
                    ' Quantity is passed before amount, matching the order used in
                    ' AddCorrespondendFee.
                    AddPaymentsToYou(CDate(datWorkPerformed), strContractor, _
                         strUnitOfMeasure, decUnitCost, decQuantity, decAmount, strWorkPerformed, True, True)
                    objNamedNodeMap = Nothing

                Else

                    Dim objNamedNodeMap As XmlAttributeCollection = xnodeBookmark.Attributes
                    datWorkPerformed = CDate(xnodeBookmark.Attributes.GetNamedItem("date").Value)
                    strContractor = xnodeBookmark.Attributes.GetNamedItem("contractor").Value
                    strUnitOfMeasure = xnodeBookmark.Attributes.GetNamedItem("unit").Value
                    decUnitCost = Val(xnodeBookmark.Attributes.GetNamedItem("cost").Value)
                    decAmount = Val(xnodeBookmark.Attributes.GetNamedItem("amount").Value)
                    decQuantity = Val(xnodeBookmark.Attributes.GetNamedItem("quantity").Value)
                    strWorkPerformed = xnodeBookmark.Attributes.GetNamedItem("work").Value
                    AddPaymentsToYou(CDate(datWorkPerformed), strContractor, _
                         strUnitOfMeasure, decUnitCost, decQuantity, decAmount, strWorkPerformed, True, False)
                    objNamedNodeMap = Nothing


                End If
            End If

        Next

        ' The function returns False whenever it finishes, whether or not any fee elements were
        ' found, so the return value does not tell callers how many fees were added.
        LoadXMLPaymentsToYou = False

    End Function

#End Region

#End Region


End Class
