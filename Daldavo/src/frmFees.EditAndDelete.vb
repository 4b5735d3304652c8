' Edit and delete handlers for the fee and disbursement grids on two sides, the correspondent side
' (grid index 0) and the third-party side (grid index 1), plus handlers that check and format the
' form's total fields. An edit copies the current grid row into the shared Disbursements dialog
' and shows it modally. The public Edit routines read those same dialog fields back, write them
' through AddDisbursements or AddPaymentsToYou, and refill the grid. A delete removes the row from
' the backing DataTable at the grid's current index and refills the grid from that table. After
' any change, totals, button state and grid formatting are recomputed. TextChanged handlers
' recompute the summary unless m_setzerotofields is set.
Imports Common
Imports BL

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

    'Corres

    'Third-Party

    Sub CorresFeesEdit()
        ' Reads the AddFees dialog back, writes it as a correspondent fee with AddPaymentsToYou,
        ' then reloads the invoice file, refills grid 0 from m_dtCorrespondFee, and recomputes the
        ' summary, buttons and formatting in that order.
        Const cstrFunctionName As String = "::btnEdit_Click"

        Try
            ' Dates and numbers go through the ISO converters first because Val reads only a
            ' period as the decimal mark and stops at the first other character, so locale text
            ' such as "1,5" would otherwise become 1.
            AddPaymentsToYou(CDate(m_objCommon.LocalSetting.ConvertDateToISO(m_objForm.AddFees.txtDate.Text)), m_objForm.AddFees.cmbContractor.Text, m_objForm.AddFees.cmbUnitOfMeasure.Text, Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.AddFees.txtUnitCost.Text)), Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.AddFees.txtQuantity.Text)), Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.AddFees.txtFeeAmount.Text)), m_objForm.AddFees.txtWorkPerformed.Text, False, True)
            m_invoiceXML.Load(m_InvoicePath)
            PopulatePaymentsToYou(0, m_dtCorrespondFee) 'corresbondance
            fgSummary()
            CheckButtons()
            FormatGrid()
        Catch ex As Exception
            ' The error is raised again with this routine's name appended to the source, so
            ' callers see a chain such as "Source->::btnEdit_Click"; every handler in this class
            ' uses the same pattern.
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try

    End Sub

    Private Sub btnCorresFeesDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorresFeesDelete.Click
        Const cstrFunctionName As String = "::btnCorresFeesDelete_Click"
        Try
            ' The grid row index is used directly as the DataTable row index, so the grid must
            ' show the table's rows in the same order. If no row is current, the access throws and
            ' the catch raises it again.
            Dim n As Integer = dgvCorresFees.CurrentRow.Index
            m_dtCorrespondFee.Rows.RemoveAt(n)
            ' The row is removed before the grid is refilled, so the refill, summary and button
            ' checks all see the reduced table.
            m_invoiceXML.Load(m_InvoicePath)
            PopulatePaymentsToYou(0, m_dtCorrespondFee) 'corresbondance
            CheckButtons()
            fgSummary()
            FormatGrid()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub btnThirdPartyDisburseEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThirdPartyDisburseEdit.Click
        EditTPDisburse()
    End Sub

    ''' <summary>
    ''' Copies the current third-party disbursement row into the Disbursements dialog and opens it
    ''' modally; EditThirdPartyDisburse later reads back the same fields.
    ''' </summary>
    Private Sub EditTPDisburse()
        Const cstrFunctionName As String = "::btnThirdPartyDisburseEdit_Click"
        Dim intTRow As Integer
        Dim dblAmount As Double = 0
        Try

            intTRow = dgvThirdPartyDisburse.CurrentRow.Index
            ' "E" in txtEdit puts the shared dialog into edit mode for this row.
            m_objForm.Disbursements.txtEdit.Text = "E"
            m_objForm.Disbursements.cmbType.Text = dgvThirdPartyDisburse.Item("Type", intTRow).Value
            ' A zero amount is written through the format, which for zero gives ".00" with no
            ' leading digit; any other value is copied as it is stored in the cell.
            If dgvThirdPartyDisburse.Item("Amount", intTRow).Value = 0 Then
                m_objForm.Disbursements.txtGAmount.Text = dblAmount.ToString("###,###,###.00")
            Else
                m_objForm.Disbursements.txtGAmount.Text = dgvThirdPartyDisburse.Item("Amount", intTRow).Value
            End If

            m_objForm.Disbursements.txtComments.Text = dgvThirdPartyDisburse.Item("Comments", intTRow).Value
            ' The label shows how many of 600 comment characters are left; a 120-character comment
            ' gives 480.
            m_objForm.Disbursements.lblChararcterLength.Text = 600 - Len(dgvThirdPartyDisburse.Item("Comments", intTRow).Value)

            ' The second argument is "Yes" here and "No" in the correspondent version, which is
            ' the only difference in how the dialog is initialised for the two sides.
            m_objForm.Disbursements.initForm(m_InvoicePath, "Yes", m_strCurrentProjectDirectory)
            m_objForm.Disbursements.ShowDialog()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the dialog's type, amount and comments as a third-party disbursement and refills grid
    ''' 1 from m_dtThirdPartydDisburse before recomputing the third-party total. Unlike the
    ''' correspondent version, it does not call CheckButtons.
    ''' </summary>
    Public Sub EditThirdPartyDisburse()
        Const cstrFunctionName As String = "::EditCorresDisbursements"
        Try
            ' The last flag is False here and True in EditCorresDisbursements; this flag and the
            ' table passed to PopulateDisbursements are what separate the two sides.
            AddDisbursements(m_objForm.Disbursements.cmbType.Text, Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.Disbursements.txtGAmount.Text)), m_objForm.Disbursements.txtComments.Text, False, False)
            PopulateDisbursements(1, m_dtThirdPartydDisburse)
            TotTPDisbursements()
            FormatGrid()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    ''' <summary>
    ''' Correspondent counterpart of EditThirdPartyDisburse: it refills grid 0 from
    ''' m_dtCorrespondDisbursments, recomputes the correspondent total and refreshes the button
    ''' state.
    ''' </summary>
    Public Sub EditCorresDisbursements()
        Const cstrFunctionName As String = "::EditCorresDisbursements"
        Try
            AddDisbursements(m_objForm.Disbursements.cmbType.Text, Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.Disbursements.txtGAmount.Text)), m_objForm.Disbursements.txtComments.Text, False, True)
            PopulateDisbursements(0, m_dtCorrespondDisbursments)
            TotDisbursements()
            CheckButtons()
            FormatGrid()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub
    Private Sub btnCorresDisbEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorresDisbEdit.Click
        EditCorresDisb()
    End Sub

    ''' <summary>
    ''' Same steps as EditTPDisburse, but read from dgvCorresDisburse and with "No" passed to
    ''' initForm.
    ''' </summary>
    Private Sub EditCorresDisb()
        Const cstrFunctionName As String = "::btnCorresDisbEdit_Click"
        Dim intTRow As Integer
        Dim dblAmount As Double = 0
        Try
            m_objForm.Disbursements.txtEdit.Text = "E"
            intTRow = dgvCorresDisburse.CurrentRow.Index
            m_objForm.Disbursements.cmbType.Text = dgvCorresDisburse.Item("Type", intTRow).Value
            If dgvCorresDisburse.Item("Amount", intTRow).Value = 0 Then
                m_objForm.Disbursements.txtGAmount.Text = dblAmount.ToString("###,###,###.00")
            Else
                m_objForm.Disbursements.txtGAmount.Text = dgvCorresDisburse.Item("Amount", intTRow).Value
            End If

            m_objForm.Disbursements.txtComments.Text = dgvCorresDisburse.Item("Comments", intTRow).Value
            m_objForm.Disbursements.lblChararcterLength.Text = 600 - Len(dgvCorresDisburse.Item("Comments", intTRow).Value)

            m_objForm.Disbursements.initForm(m_InvoicePath, "No", m_strCurrentProjectDirectory)
            m_objForm.Disbursements.ShowDialog()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub btnCorresDisbDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorresDisbDelete.Click
        Const cstrFunctionName As String = "::btnCorresDisbDelete_Click"

        Try
            ' Removes the correspondent disbursement at the current grid index, then refills grid
            ' 0 before the button state and the total are recomputed.
            Dim intTRow As Integer = dgvCorresDisburse.CurrentRow.Index
            m_dtCorrespondDisbursments.Rows.RemoveAt(intTRow)
            PopulateDisbursements(0, m_dtCorrespondDisbursments)
            CheckButtons()
            TotDisbursements()
            FormatGrid()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub btnThirdPartyDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThirdPartyDelete.Click
        Const cstrFunctionName As String = "::btnThirdPartyDelete_Click"
        Try
            ' Third-party fees live in dgvThirdPartyPayments backed by m_dtThirdPartydFee; after
            ' the removal they are refilled as grid 1 and summed with fgTPSummary.
            Dim intTRow As Integer = dgvThirdPartyPayments.CurrentRow.Index
            m_dtThirdPartydFee.Rows.RemoveAt(intTRow)
            PopulatePaymentsToYou(1, m_dtThirdPartydFee) '3rd party
            fgTPSummary()
            CheckButtons()
            FormatGrid()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub btnThirdPartyDisburseDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThirdPartyDisburseDelete.Click
        Const cstrFunctionName As String = "::btnThirdPartyDisburseDelete_Click"
        Try
            ' Removes the third-party disbursement at the current index from
            ' m_dtThirdPartydDisburse and refills grid 1 from it.
            Dim intTRow As Integer = dgvThirdPartyDisburse.CurrentRow.Index
            m_dtThirdPartydDisburse.Rows.RemoveAt(intTRow)
            PopulateDisbursements(1, m_dtThirdPartydDisburse)
            TotTPDisbursements()
            CheckButtons()
            FormatGrid()
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub dgvCorresFees_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCorresFees.CellDoubleClick
        ' A double-click on an empty grid does nothing, so the edit routine never reads a current
        ' row that does not exist.
        If dgvCorresFees.Rows.Count = 0 Then Exit Sub
        EditCorresFees()
    End Sub

    Private Sub dgvCorresDisburse_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCorresDisburse.CellDoubleClick
        If dgvCorresDisburse.Rows.Count = 0 Then Exit Sub
        EditCorresDisb()
    End Sub

    Private Sub dgvThirdPartyPayments_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvThirdPartyPayments.CellDoubleClick
        If dgvThirdPartyPayments.Rows.Count = 0 Then Exit Sub
        EditThirdParty()
    End Sub

    Private Sub dgvThirdPartyDisburse_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvThirdPartyDisburse.CellDoubleClick
        If dgvThirdPartyDisburse.Rows.Count = 0 Then Exit Sub
        EditTPDisburse()
    End Sub

    ''' <summary>
    ''' Accepts text that is empty or numeric as typed. Otherwise it tries to repair the text: a
    ''' lone decimal separator or any non-numeric text containing "-" becomes zero. Anything else
    ''' keeps only its first period and drops commas. The value is then written back in the fixed
    ''' format, and Multiply(0) runs only if that text is numeric.
    ''' </summary>
    Private Sub txtThirdPartyLocalTaxes_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThirdPartyLocalTaxes.Leave
        Dim objLocalSetting As New clsLocalSetting
        Dim intCharLoc As Integer
        Dim dblValue As Double
        If Len(txtThirdPartyLocalTaxes.Text) = 0 Then
            dblValue = 0
        ElseIf IsNumeric(txtThirdPartyLocalTaxes.Text) = True Then
            dblValue = CDbl(txtThirdPartyLocalTaxes.Text)
        ElseIf txtThirdPartyLocalTaxes.Text = objLocalSetting.GetDecimalSep Or InStr(txtThirdPartyLocalTaxes.Text, "-") <> 0 Then
            dblValue = 0
        Else
            ' Only the first period is kept: for "1.234.5" the first period is at index 1,
            ' removing all periods gives "12345", and inserting one back at 1 gives "1.2345".
            If InStr(txtThirdPartyLocalTaxes.Text, ".") <> 0 Then
                intCharLoc = txtThirdPartyLocalTaxes.Text.IndexOf(".")
                txtThirdPartyLocalTaxes.Text = txtThirdPartyLocalTaxes.Text.Replace(".", "")
                txtThirdPartyLocalTaxes.Text = txtThirdPartyLocalTaxes.Text.Insert(intCharLoc, ".")
            End If
            If IsNumeric(txtThirdPartyLocalTaxes.Text.Replace(",", "")) Then dblValue = CDbl(txtThirdPartyLocalTaxes.Text.Replace(",", "")) Else dblValue = Double.NaN
        End If
        ' With this format, zero shows as ".00" with no leading digit, and 1234.5 shows as
        ' "1,234.50". The group and decimal marks follow the current culture.
        ' Text that is no number even then is left as typed, so the check below refuses it.
        If Not Double.IsNaN(dblValue) Then txtThirdPartyLocalTaxes.Text = dblValue.ToString("###,###,###.00")

        ' The formatted text is checked again, so a value that failed to parse leaves the field
        ' empty and takes focus back after the message.
        If IsNumeric(txtThirdPartyLocalTaxes.Text) Then
            Multiply(0)
        Else
            MsgBox("Total Local Taxes has to be a numeric. ", MsgBoxStyle.OkOnly, "Data Validation")
            txtThirdPartyLocalTaxes.Text = String.Empty
            txtThirdPartyLocalTaxes.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Same parse and format as the local-taxes field, but a valid value calls Multiply(1) instead
    ''' of Multiply(0).
    ''' </summary>
    Private Sub txtCorresTotalVAT_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresTotalVAT.Leave

        Dim objLocalSetting As New clsLocalSetting
        Dim intCharLoc As Integer
        Dim dblValue As Double
        If Len(txtCorresTotalVAT.Text) = 0 Then
            dblValue = 0
        ElseIf IsNumeric(txtCorresTotalVAT.Text) = True Then
            dblValue = CDbl(txtCorresTotalVAT.Text)
        ElseIf txtCorresTotalVAT.Text = objLocalSetting.GetDecimalSep Or InStr(txtCorresTotalVAT.Text, "-") <> 0 Then
            dblValue = 0
        Else
            If InStr(txtCorresTotalVAT.Text, ".") <> 0 Then
                intCharLoc = txtCorresTotalVAT.Text.IndexOf(".")
                txtCorresTotalVAT.Text = txtCorresTotalVAT.Text.Replace(".", "")
                txtCorresTotalVAT.Text = txtCorresTotalVAT.Text.Insert(intCharLoc, ".")
            End If
            If IsNumeric(txtCorresTotalVAT.Text.Replace(",", "")) Then dblValue = CDbl(txtCorresTotalVAT.Text.Replace(",", "")) Else dblValue = Double.NaN
        End If
        ' Text that is no number even then is left as typed, so the check below refuses it.
        If Not Double.IsNaN(dblValue) Then txtCorresTotalVAT.Text = dblValue.ToString("###,###,###.00")

        If IsNumeric(txtCorresTotalVAT.Text) Then
            Multiply(1)
        Else
            MsgBox("Total Local Taxes has to be a numeric. ", MsgBoxStyle.OkOnly, "Data Validation")
            txtCorresTotalVAT.Text = String.Empty
            txtCorresTotalVAT.Focus()
        End If
    End Sub

    Private Sub txtCorresTotalTaxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCorresTotalTaxes.KeyPress
        Const cstrFunctionName As String = "::txtCorresTotalTaxes_KeyPress"
        Try
            ' DontAllowToEnter returns 0 for a key it rejects; setting Handled then stops the
            ' character from reaching the box.
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            KeyAscii = m_objCommon.General.DontAllowToEnter(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & TypeName(Me) & cstrFunctionName, Err().Description)
        End Try
    End Sub

    ''' <summary>
    ''' Text that is not numeric is replaced by the formatted zero ".00" without any message, unlike
    ''' the Leave handlers above.
    ''' </summary>
    Private Sub txtCorresTotalTaxes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresTotalTaxes.LostFocus
        Dim dblNumber As Double

        dblNumber = 0
        If Len(txtCorresTotalTaxes.Text) = 0 Then
            dblNumber = 0
        ElseIf IsNumeric(txtCorresTotalTaxes.Text) Then
            dblNumber = CDbl(txtCorresTotalTaxes.Text)
        End If
        txtCorresTotalTaxes.Text = IIf(dblNumber.ToString("###,###,###.00") = "", 0, dblNumber.ToString("###,###,###.00"))
    End Sub

    Private Sub txtCorresTotalTaxes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresTotalTaxes.TextChanged
        ' While m_setzerotofields is set, text written by code does not trigger a summary
        ' recalculation; otherwise the reformat in LostFocus also fires TotalSummary.
        If m_setzerotofields Then Exit Sub
        TotalSummary()
    End Sub

    Private Sub cmbInvCurrency_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvCurrency.KeyPress
        Const cstrFunctionName As String = "::cmbInvCurrency_KeyPress"
        Try
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            KeyAscii = m_objCommon.General.DontAllowToEnter(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & TypeName(Me) & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub cmbInvCurrency_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvCurrency.SelectedIndexChanged
        Dim strCurrency As String
        ' The currency list is read two positions past the combo's index, so entry 0 in the combo
        ' maps to list item 2, and no selection (-1) reads item 1. The first three characters are
        ' removed and any ")" is dropped before the remainder is shown in txtAmtPayable1.
        strCurrency = CStr(m_objLookUps.CurrencyList(m_strCurrentProjectDirectory).Item(cmbInvCurrency.SelectedIndex + 2)).Remove(0, 3)
        txtAmtPayable1.Text = strCurrency.Replace(")", "")
    End Sub

    ''' <summary>
    ''' Same parse, format and check as txtThirdPartyLocalTaxes_Leave, also ending in Multiply(0)
    ''' for a valid value.
    ''' </summary>
    Private Sub txtThirdPartyVATNumber_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThirdPartyVATNumber.Leave

        Dim objLocalSetting As New clsLocalSetting
        Dim intCharLoc As Integer
        Dim dblValue As Double
        If Len(txtThirdPartyVATNumber.Text) = 0 Then
            dblValue = 0
        ElseIf IsNumeric(txtThirdPartyVATNumber.Text) = True Then
            dblValue = CDbl(txtThirdPartyVATNumber.Text)
        ElseIf txtThirdPartyVATNumber.Text = objLocalSetting.GetDecimalSep Or InStr(txtThirdPartyVATNumber.Text, "-") <> 0 Then
            dblValue = 0
        Else
            If InStr(txtThirdPartyVATNumber.Text, ".") <> 0 Then
                intCharLoc = txtThirdPartyVATNumber.Text.IndexOf(".")
                txtThirdPartyVATNumber.Text = txtThirdPartyVATNumber.Text.Replace(".", "")
                txtThirdPartyVATNumber.Text = txtThirdPartyVATNumber.Text.Insert(intCharLoc, ".")
            End If
            If IsNumeric(txtThirdPartyVATNumber.Text.Replace(",", "")) Then dblValue = CDbl(txtThirdPartyVATNumber.Text.Replace(",", "")) Else dblValue = Double.NaN
        End If
        ' Text that is no number even then is left as typed, so the check below refuses it.
        If Not Double.IsNaN(dblValue) Then txtThirdPartyVATNumber.Text = dblValue.ToString("###,###,###.00")

        If IsNumeric(txtThirdPartyVATNumber.Text) Then
            Multiply(0)
        Else
            MsgBox("Total Local Taxes has to be a numeric. ", MsgBoxStyle.OkOnly, "Data Validation")
            txtThirdPartyVATNumber.Text = String.Empty
            txtThirdPartyVATNumber.Focus()
        End If
    End Sub

    Private Sub txtThirdPartyTotalDisburse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThirdPartyTotalDisburse.KeyPress
        Const cstrFunctionName As String = "::txtThirdPartyTotalDisburse"
        Try
            ' Filters keys through DontAllowToEnter in the same way as the other KeyPress
            ' handlers.
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            KeyAscii = m_objCommon.General.DontAllowToEnter(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & TypeName(Me) & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub txtThirdPartyTotalDisburse_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThirdPartyTotalDisburse.TextChanged
        ' Recomputes the summary when the third-party disbursement total changes, unless fields
        ' are being zeroed.
        If m_setzerotofields Then Exit Sub
        TotalSummary()
    End Sub

    Private Sub txtThirdPartyTotalTaxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThirdPartyTotalTaxes.KeyPress
        Const cstrFunctionName As String = "::txtThirdPartyTotalTaxes_KeyPress"
        Try
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            KeyAscii = m_objCommon.General.DontAllowToEnter(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & TypeName(Me) & cstrFunctionName, Err().Description)
        End Try
    End Sub

    Private Sub txtThirdPartyTotalTaxes_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThirdPartyTotalTaxes.LostFocus
        ' This LostFocus also returns early while m_setzerotofields is set, so fields being zeroed
        ' are not reformatted here.
        If m_setzerotofields Then Exit Sub
        Dim dblNumber As Double

        dblNumber = 0
        If Len(txtThirdPartyTotalTaxes.Text) = 0 Then
            dblNumber = 0
        ElseIf IsNumeric(txtThirdPartyTotalTaxes.Text) Then
            dblNumber = CDbl(txtThirdPartyTotalTaxes.Text)
        End If
        txtThirdPartyTotalTaxes.Text = IIf(dblNumber.ToString("###,###,###.00") = "", 0, dblNumber.ToString("###,###,###.00"))
    End Sub

    Private Sub txtThirdPartyTotalTaxes_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtThirdPartyTotalTaxes.TextChanged
        ' Recomputes the summary on each change of the third-party tax total unless fields are
        ' being zeroed.
        If m_setzerotofields Then Exit Sub
        TotalSummary()
    End Sub

    Private Sub txtCorresTotalDisuburse_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCorresTotalDisuburse.KeyPress
        Const cstrFunctionName As String = "::txtCorresTotalDisuburse_KeyPress"
        Try
            ' Rejects the keys that DontAllowToEnter maps to 0 for the correspondent disbursement
            ' total.
            Dim KeyAscii As Integer = Asc(e.KeyChar)
            KeyAscii = m_objCommon.General.DontAllowToEnter(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err().Raise(Err().Number, Err().Source & "->" & TypeName(Me) & cstrFunctionName, Err().Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reformats the correspondent disbursement total on leaving; empty or non-numeric text becomes
    ''' ".00", and this handler does not check m_setzerotofields.
    ''' </summary>
    Private Sub txtCorresTotalDisuburse_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCorresTotalDisuburse.LostFocus
        Dim dblNumber As Double

        dblNumber = 0
        If Len(txtCorresTotalDisuburse.Text) = 0 Then
            dblNumber = 0
        ElseIf IsNumeric(txtCorresTotalDisuburse.Text) Then
            dblNumber = CDbl(txtCorresTotalDisuburse.Text)
        End If
        txtCorresTotalDisuburse.Text = IIf(dblNumber.ToString("###,###,###.00") = "", 0, dblNumber.ToString("###,###,###.00"))
    End Sub

End Class
