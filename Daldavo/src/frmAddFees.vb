''' <summary>
''' Collects one fee line (date, contractor, unit of measure, unit cost, quantity) and shows the
''' resulting fee amount. initForm has to run first: it records whether the form serves ordinary
''' ("No") or third-party ("Yes") contractors, makes sure the reference XML is loaded, and fills the
''' contractor list from it. Picking a contractor copies its stored rate into the unit cost. Leaving
''' the cost or quantity box reformats it and recalculates the fee through Multiply. OK runs
''' Validated, which also writes the contractor back into refdata.xml, then passes the form to one
''' of four Fees routines and closes it, mostly through the shared Daldavo.m_objForm.AddFees
''' reference rather than Me.
''' </summary>
Public Class frmAddFees

    ''' <summary>
    ''' Either "Yes" or "No", set by initForm, and it picks the contractor list that is read and
    ''' saved. With any other value the contractor list stays empty and Validated saves nothing.
    ''' </summary>
    Dim TPType As String
    ''' <summary>
    ''' Holds the same text as TPType. Only btnOk_Click reads it, and anything other than "No" sends
    ''' the fee down the third-party path.
    ''' </summary>
    Dim m_IsThirdParty As String
    ''' <summary>
    ''' Root folder used both to open the reference data and to build the path refdata.xml is saved
    ''' to.
    ''' </summary>
    Dim m_CurrentProjectDirectory As String

    ''' <summary>
    ''' Refills the unit of measure list on every load, so index 0 is always hourly and index 1
    ''' fixed. Setting SelectedIndex in add mode raises cmbUnitOfMeasure_SelectedIndexChanged, which
    ''' sets the quantity to 0 and recalculates.
    ''' </summary>
    Private Sub frmAddFees_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        cmbUnitOfMeasure.Items.Clear()
        txtQuantity.Enabled = True
        Daldavo.m_objForm.AddFees.txtDate.TabIndex = 1
        Daldavo.m_objForm.AddFees.txtDate.Focus()

        cmbUnitOfMeasure.Items.Insert(0, "Rate (hourly)")
        cmbUnitOfMeasure.Items.Insert(1, "Fixed Amount")

        If Daldavo.m_objForm.AddFees.txtEdit.Text = "A" Then
            cmbUnitOfMeasure.SelectedIndex = 0
        End If

        ' Shows the user the culture's short date pattern, which txtDate_LostFocus also uses to
        ' rewrite the typed date.
        lblDateFormat.Text = "(" & Daldavo.m_objCommon.LocalSetting.GetShortDateFormat & ")"


        ' Accepts both "Fixed Amount" and "Fixed", and either one locks the quantity at 1.
        If cmbUnitOfMeasure.Text = "Fixed Amount" Or cmbUnitOfMeasure.Text = "Fixed" Then
            txtQuantity.Text = "1"
            txtQuantity.Enabled = False
        Else
            txtQuantity.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Must run before the form is used, because TPType, m_IsThirdParty and the project folder are
    ''' only set here. If either reference document cannot be opened, the form closes and returns
    ''' with an empty contractor list.
    ''' </summary>
    Public Sub initForm(ByVal IsThirdParty As String, ByVal CurrentInvoiceFilePath As String, ByVal CurrentProjectDirectory As String)
        Const Source As String = "::Initform"
        Try

            m_CurrentProjectDirectory = CurrentProjectDirectory
            TPType = IsThirdParty

           
            txtCurrentInvoiceFilePath.Text = CurrentInvoiceFilePath
            m_IsThirdParty = IsThirdParty
            cmbContractor.Items.Clear()

            ' refdata is held on the shared General object, so it is opened only the first time
            ' any form needs it.
            If Daldavo.m_objCommon.General.refdata Is Nothing Then
                'Try to open the refdata document
                If Daldavo.m_objCommon.General.OpenRefData(m_CurrentProjectDirectory) = False Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            If Daldavo.m_objCommon.General.SystemRefData Is Nothing Then
                'Try to open the system refdata document
                If Daldavo.m_objCommon.General.OpenSysRefData(m_CurrentProjectDirectory) = False Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            Dim elmt As Xml.XmlElement
            Dim refcontractors As Xml.XmlNode
            Dim counter As Integer
            ' The matching list node must exist, otherwise ChildNodes fails on Nothing and the
            ' error is re-raised. Each child is cast to XmlElement, so the list is expected to
            ' hold elements only. Names are inserted in document order.
            If TPType = "No" Then
                refcontractors = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/Contractor_List")
                counter = 0
                For Each elmt In refcontractors.ChildNodes()
                    cmbContractor.Items.Insert(counter, elmt.GetAttribute("name"))
                    counter = counter + 1
                Next elmt

            ElseIf TPType = "Yes" Then

                refcontractors = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/ThirdPartyContractor_List")
                counter = 0
                For Each elmt In refcontractors.ChildNodes()
                    cmbContractor.Items.Insert(counter, elmt.GetAttribute("name"))
                    counter = counter + 1
                Next elmt

            End If

            Daldavo.m_objForm.AddFees.txtDate.TabIndex = 1
            Daldavo.m_objForm.AddFees.txtDate.Focus()

        Catch ex As Exception
            ' Adds "->frmAddFees::Initform" to the error source, so the caller sees the chain of
            ' routines the error passed through.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try
    End Sub

    Private Sub cmbContractor_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbContractor.KeyPress
        Const Source As String = "::cmbInvToName_KeyPress"

        Try

            ' A zero returned by the helper marks the key as handled, so that character never
            ' reaches the combo box.
            Dim KeyA As Integer = Asc(e.KeyChar)
            KeyA = Daldavo.m_objCommon.General.DontAllowQuotes(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Compares every element in the chosen list with the typed or picked name. If names repeat,
    ''' the last match sets the cost, and if none match the cost box is left as it was.
    ''' </summary>
    Private Sub cmbContractor_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbContractor.SelectedIndexChanged
        Const Source As String = "::cbocontractor_Change"
        Dim refcontractors As Xml.XmlNode
        Dim elmt As Xml.XmlElement
        Dim unitcost As Decimal
        Try

            ' Any value other than "Yes" reads the ordinary list here, whereas initForm fills
            ' nothing unless the value is exactly "No".
            If TPType = "Yes" Then
                refcontractors = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/ThirdPartyContractor_List")

            Else
                refcontractors = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/Contractor_List")

            End If

            For Each elmt In refcontractors.ChildNodes()
                If elmt.GetAttribute("name") = cmbContractor.Text Then
                    ' Val reads the leading number with "." as the decimal point and gives 0 for
                    ' text it cannot read, e.g. a rate of "45.50" gives 45.5.
                    unitcost = Val(elmt.GetAttribute("rate"))


                    txtUnitCost.Text = Val(Daldavo.m_objCommon.LocalSetting.ConvertNumericToISO(unitcost.ToString))


                End If
            Next


        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try


    End Sub

    ''' <summary>
    ''' Runs its checks in a fixed order. The first one that fails shows a message, focuses the
    ''' field and returns False. Passing every check also saves the contractor to refdata.xml before
    ''' returning True, so calling it is not free of side effects.
    ''' </summary>
    Private Function Validated() As Boolean
        Dim xPos As Integer
        Dim xPos1 As Integer

        Const Source As String = "::Validated"
        Try
            Validated = False
            'Date textbox check
            If IsDate(txtDate.Text) = True Then
                ' Today is formatted to the short date pattern and parsed back, which drops the
                ' time of day, so a date equal to today passes and only later dates fail.
                If CDate(txtDate.Text) > CDate(Date.Now.ToString(Daldavo.m_objCommon.LocalSetting.GetShortDateFormat)) Then
                    MsgBox("Date cannot be greater than today. ", MsgBoxStyle.OkOnly, "Data Validation")
                    Validated = False
                    txtDate.Focus()
                    Exit Function
                End If
                ' The year is taken as the text after the second "/" of the date written as
                ' dd/MM/yyyy, whatever the culture's own pattern, and it must fall between 999
                ' and 9999.
                Dim strDate As String = CDate(txtDate.Text).ToString(Common.clsConstant.scFMT_FESSABLE_DATE, Globalization.CultureInfo.InvariantCulture)
                ' With a two-digit day and month, the first "/" is at position 3 and the second at
                ' 6, so the year is read from character 7 onward.
                xPos = InStr(1, strDate, "/")
                xPos1 = InStr(xPos + 1, strDate, "/")
                If IsNumeric(Mid(strDate, xPos1 + 1)) = True Then
                    If Mid(strDate, xPos1 + 1) < 999 Or Mid(strDate, xPos1 + 1) > 9999 Then
                        MsgBox("Incorrect date year. ", MsgBoxStyle.OkOnly, "Data Validation")
                        Validated = False
                        txtDate.Focus()
                        Exit Function
                    End If
                Else
                    MsgBox("Incorrect date year. ", MsgBoxStyle.OkOnly, "Data Validation")
                    Validated = False
                    txtDate.Focus()
                    Exit Function
                End If
            Else
                MsgBox("Date is the wrong format.", MsgBoxStyle.OkOnly, "Data Validation")
                Validated = False
                txtDate.Focus()
                Exit Function
            End If

            ' A second year check, this time on the raw text as typed rather than on the
            ' reformatted date.
            If Daldavo.m_objCommon.General.IsValidYear(txtDate.Text) = False Then
                MsgBox("Incorrect date year. ", MsgBoxStyle.OkOnly, "Data Validation")
                Validated = False
                txtDate.Focus()
                Exit Function
            End If

            ' The contractor box accepts typed names, so a new name passes here and SaveContractor
            ' adds it to the list.
            If cmbContractor.Text = "" Then
                MsgBox("Contractor Name is a mandatory. ", MsgBoxStyle.OkOnly, "Data Validation")
                Validated = False
                cmbContractor.Focus()
                Exit Function
            End If


            'Unit cost check

            If cmbUnitOfMeasure.Text = "" Then
                MsgBox("Unit of Measure is a mandatory. ", MsgBoxStyle.OkOnly, "Data Validation")
                Validated = False
                cmbUnitOfMeasure.Focus()
                Exit Function
            End If

            If txtUnitCost.Text = "" Then
                MsgBox("Unit Cost is a mandatory. ", MsgBoxStyle.OkOnly, "Data Validation")
                Validated = False
                txtUnitCost.Focus()
                Exit Function
            Else
                ' IsNumeric follows the current culture, so group separators like those the Leave
                ' handlers add still pass.
                If IsNumeric(txtUnitCost.Text) = True Then
                Else
                    MsgBox("Unit Cost has to be numeric", MsgBoxStyle.OkOnly, "Data Validation")
                    Validated = False
                    txtUnitCost.Focus()
                    Exit Function
                End If
            End If
            'Quantity check
            If txtQuantity.Text = "" Then
                MsgBox("Quantity is a mandatory. ", MsgBoxStyle.OkOnly, "Data Validation")
                Validated = False
                txtQuantity.Focus()
                Exit Function
            Else
                If IsNumeric(txtQuantity.Text) = True Then
                Else
                    MsgBox("Quantity has to be a numeric. ", MsgBoxStyle.OkOnly, "Data Validation")
                    txtQuantity.Focus()
                    Validated = False
                    Exit Function
                End If
            End If

            ' The text is compared with the number 1 after conversion, so "1.00" passes while "2"
            ' is reset to 1 and rejected.
            If cmbUnitOfMeasure.Text = "Fixed Amount" Then
                If txtQuantity.Text <> 1 Then
                    MsgBox("Quantity can only be 1 for Fixed Amount. ", MsgBoxStyle.OkOnly, "Data Validation")
                    txtQuantity.Text = 1
                    txtQuantity.Focus()
                    Validated = False
                    Exit Function
                End If
            End If


            ' 1 saves to the ordinary contractor list and 0 to the third-party one. Any other
            ' TPType skips the save but still returns True.
            If TPType = "No" Then
                SaveContractor(1)
            ElseIf TPType = "Yes" Then
                SaveContractor(0)
            End If

            Validated = True

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try


    End Function

    ''' <summary>
    ''' Builds an XPath string literal for a name typed by the user (contractor, member, payee,
    ''' account), so quotes in the name cannot end the literal early. Double quotes are used unless the value contains one. Single quotes are used
    ''' unless it contains one. A value holding both is split with concat(), e.g. O'Neil "Jr"
    ''' becomes concat("O'Neil ",'"',"Jr",'"',"").
    ''' </summary>
    Friend Shared Function XPathLiteral(ByVal value As String) As String
        If Not value.Contains("""") Then Return """" & value & """"
        If Not value.Contains("'") Then Return "'" & value & "'"
        ' Each double quote closes the current double-quoted piece, adds the quote as '"', and
        ' opens a new piece, so the parts joined by concat rebuild the value exactly.
        Return "concat(""" & value.Replace("""", """,'""',""") & """)"
    End Function

    ''' <summary>
    ''' Index 1 writes to Contractor_List and any other value to ThirdPartyContractor_List. An
    ''' existing ContractorName with the same name is updated in place, and a new one is appended
    ''' otherwise. The whole document is saved even when the name is empty and nothing changed.
    ''' </summary>
    Private Sub SaveContractor(ByVal Index As Integer)
        Const Source As String = "::SaveContractor"
        Dim WorkPerformedNode As Xml.XmlElement
        Dim WorkPerformed As Xml.XmlNode

        Try

            If Index = 1 Then

                ' SelectSingleNode returns the first match only, so if a name already appears
                ' twice, only its first entry is updated.
                WorkPerformed = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/Contractor_List/ContractorName[@name= " & XPathLiteral(cmbContractor.Text) & "]")
                If cmbContractor.Text = "" Then
                Else
                    If WorkPerformed Is Nothing Then
                        WorkPerformedNode = Daldavo.m_objCommon.General.refdata.CreateElement("ContractorName")
                        ' If the list node is missing, AppendChild fails on Nothing and the error
                        ' is re-raised with this routine's source.
                        WorkPerformed = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/Contractor_List")
                        WorkPerformed.AppendChild(WorkPerformedNode)
                    Else
                        WorkPerformedNode = WorkPerformed
                    End If
                    WorkPerformedNode.SetAttribute("name", cmbContractor.Text)
                    Dim UnitCost As String
                    ' The rate is stored exactly as ConvertNumericToISO returns it, with no Val
                    ' step.
                    UnitCost = Convert.ToString(Daldavo.m_objCommon.LocalSetting.ConvertNumericToISO(txtUnitCost.Text))
                    WorkPerformedNode.SetAttribute("rate", UnitCost)

                    ' The stored date is always today, taken as a short-date string and converted
                    ' to ISO, not the fee date the user typed.
                    WorkPerformedNode.SetAttribute("date", Daldavo.m_objCommon.LocalSetting.ConvertDateToISO(Date.Now.ToString(Daldavo.m_objCommon.LocalSetting.GetShortDateFormat)))
                    WorkPerformedNode.InnerText = cmbContractor.Text
                End If
            Else


                WorkPerformed = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/ThirdPartyContractor_List/ContractorName[@name= " & XPathLiteral(cmbContractor.Text) & "]")
                If cmbContractor.Text = "" Then
                Else
                    If WorkPerformed Is Nothing Then
                        WorkPerformedNode = Daldavo.m_objCommon.General.refdata.CreateElement("ContractorName")

                        WorkPerformed = Daldavo.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/ThirdPartyContractor_List")
                        WorkPerformed.AppendChild(WorkPerformedNode)
                    Else
                        WorkPerformedNode = WorkPerformed
                    End If

                    WorkPerformedNode.SetAttribute("name", cmbContractor.Text)
                    ' Here the rate goes through Val before being stored, unlike the
                    ' Contractor_List branch, and is written with "." as its decimal point.
                    WorkPerformedNode.SetAttribute("rate", Val(Daldavo.m_objCommon.LocalSetting.ConvertNumericToISO(txtUnitCost.Text)).ToString(Globalization.CultureInfo.InvariantCulture))

                    WorkPerformedNode.SetAttribute("date", Daldavo.m_objCommon.LocalSetting.ConvertDateToISO(Date.Now.ToString(Daldavo.m_objCommon.LocalSetting.GetShortDateFormat)))
                    WorkPerformedNode.InnerText = cmbContractor.Text
                End If
            End If

            ' Overwrites the lookup file under the project folder, so the change is kept even if
            ' the fee itself is never used.
            Daldavo.m_objCommon.General.refdata.Save(m_CurrentProjectDirectory & "\Data\Lookup\refdata.xml")
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Does nothing unless Validated passes, so a failed check leaves the form open with the focus
    ''' on the bad field. txtEdit "E" edits the fee, and any other text adds one. The add routines
    ''' receive the form so they can read its fields.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        If Validated() = True Then
            If m_IsThirdParty = "No" Then
                If Daldavo.m_objForm.AddFees.txtEdit.Text = "E" Then
                    Daldavo.m_objForm.Fees.CorresFeesEdit()
                Else
                    Daldavo.m_objForm.Fees.AddCorrespondendFee(Daldavo.m_objForm.AddFees)
                End If

            Else
                If Daldavo.m_objForm.AddFees.txtEdit.Text = "E" Then
                    Daldavo.m_objForm.Fees.EditThirdPartyPayment()
                Else
                    Daldavo.m_objForm.Fees.AddThirdPartyFee(Daldavo.m_objForm.AddFees)
                End If
            End If
            Daldavo.m_objForm.AddFees.Close()
        End If
    End Sub

    ''' <summary>
    ''' Works only when both boxes parse as numbers, and otherwise leaves the fee as it was. For
    ''' example, 45.5 × 2 = 91 gives "91.00", and 1234.5 × 3 gives "3,703.50".
    ''' </summary>
    Private Sub Multiply()
        Const Source As String = "::Multiply"
        Try
            If IsNumeric(txtUnitCost.Text) = True And IsNumeric(txtQuantity.Text) = True Then
                Dim productvalue As Double

                productvalue = CDbl(txtUnitCost.Text) * CDbl(txtQuantity.Text)

                If Len(productvalue) = 0 Then
                    productvalue = 0
                End If
                ' The "###,###,###.00" pattern would show 0 as ".00", so zero is written as "0". A
                ' fee below 1, such as 0.5, still shows as ".50".
                If productvalue = 0 Then
                    txtFeeAmount.Text = 0
                Else
                    txtFeeAmount.Text = productvalue.ToString("###,###,###.00")
                End If
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Closes without saving, so refdata.xml is only written on a successful OK.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Daldavo.m_objForm.AddFees.Close()
    End Sub

    Private Sub cmbUnitOfMeasure_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbUnitOfMeasure.KeyPress
        Const Source As String = "::cmbUnitOfMeasure"

        Try

            Dim KeyA As Integer = Asc(e.KeyChar)
            ' A zero returned by the helper marks the key as handled and drops it.
            KeyA = Daldavo.m_objCommon.General.DontAllowToEnter(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try
    End Sub

    Private Sub txtFeeAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtFeeAmount.KeyPress
        Const Source As String = "::txtFeeAmount_KeyPress"

        Try

            Dim KeyA As Integer = Asc(e.KeyChar)
            ' A zero returned by the helper marks the key as handled, so the character is not
            ' added to the fee box.
            KeyA = Daldavo.m_objCommon.General.DontAllowToEnter(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Switching to Fixed Amount locks the quantity at 1. Switching away resets it to 0, so a
    ''' quantity entered earlier is lost. Multiply then recalculates, e.g. a cost of 100 gives
    ''' "100.00" when fixed, and "0" when hourly with quantity 0.
    ''' </summary>
    Private Sub cmbUnitOfMeasure_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUnitOfMeasure.SelectedIndexChanged
        Const Source As String = "::cmbUnitOfMeasure_SelectedIndexChanged"
        Try
            If cmbUnitOfMeasure.Text = "Fixed Amount" Then
                txtQuantity.Text = "1"
                txtQuantity.Enabled = False
            Else
                txtQuantity.Text = 0
                txtQuantity.Enabled = True
            End If
            Multiply()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try
    End Sub


    Private Sub txtQuantity_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtQuantity.Enter
        ' Clears only the exact text "0", so the user can type a quantity without deleting the
        ' placeholder first.
        If txtQuantity.Text = "0" Then txtQuantity.Text = String.Empty
    End Sub

    Private Sub txtQuantity_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtQuantity.KeyPress
        Const Source As String = "::txtQuantity_KeyPress"

        Try

            Dim KeyA As Integer = Asc(e.KeyChar)
            ' A zero returned by the helper marks the key as handled, so the character never
            ' reaches the box.
            KeyA = Daldavo.m_objCommon.General.AllowNumericOnly(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' An empty box becomes "." and Multiply is not called, so the fee keeps its last value.
    ''' </summary>
    Private Sub txtQuantity_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtQuantity.Leave
        If (Len(txtQuantity.Text) = 0) Or (txtQuantity.Text = ".") Then
            txtQuantity.Text = "."
        Else
            Dim LclSetting As New Common.clsLocalSetting
            Dim tmpNumber As Double

            If Len(txtQuantity.Text) = 0 Then
                tmpNumber = 0
            ElseIf IsNumeric(txtQuantity.Text) Then
                tmpNumber = CDbl(txtQuantity.Text)
            Else
                ' Text that is only the culture's decimal separator, or holds a minus sign, counts
                ' as 0.
                If txtQuantity.Text = LclSetting.GetDecimalSep Or InStr(txtQuantity.Text, "-") <> 0 Then
                    tmpNumber = 0
                Else
                    ' Non-numeric text has every "." and "," removed before parsing, e.g. "1.2.3"
                    ' becomes 123.
                    If InStr(txtQuantity.Text, ".") <> 0 Then
                        txtQuantity.Text = txtQuantity.Text.Replace(".", "")
                    End If
                    tmpNumber = CDbl(txtQuantity.Text.Replace(",", ""))
                End If
            End If

            ' 2.5 becomes "2.50" and 1500 becomes "1,500.00". Separators follow the current
            ' culture.
            txtQuantity.Text = tmpNumber.ToString("###,###,###.00")

            If IsNumeric(txtQuantity.Text) Then
                Multiply()
            Else
                MsgBox("Quantity Cost has to be a numeric. ", MsgBoxStyle.OkOnly, "Data Validation")
                txtQuantity.Text = String.Empty
                txtQuantity.Focus()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Recalculates the fee with the text as it stands, then rewrites the cost with optional
    ''' decimals. For example, "1,500.00" becomes "1,500" and "12.50" becomes "12.5". A zero cost
    ''' becomes empty, because the all-# pattern writes nothing for 0.
    ''' </summary>
    Private Sub txtUnitCost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUnitCost.Enter
        Try
            If txtUnitCost.Text = "." Then
            Else
                Dim tmpNumber As Decimal
                Multiply()
                If Len(txtUnitCost.Text) = 0 Then
                    tmpNumber = 0
                ElseIf IsNumeric(txtUnitCost.Text) = True Then
                    tmpNumber = CDec(txtUnitCost.Text)
                Else
                    ' Commas are removed so text that IsNumeric rejects can still be converted.
                    tmpNumber = CDec(txtUnitCost.Text.Replace(",", ""))
                End If
                txtUnitCost.Text = tmpNumber.ToString("###,###,###.##")

            End If
        Catch ex As Exception
            ' Errors here are shown to the user rather than re-raised.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub txtUnitCost_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtUnitCost.KeyPress
        Const Source As String = "::txtUnitCost_KeyPress"

        Try

            Dim KeyA As Integer = Asc(e.KeyChar)
            ' A zero returned by the helper marks the key as handled and drops it.
            KeyA = Daldavo.m_objCommon.General.AllowNumericOnly(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same rules as txtQuantity_Leave: an empty box becomes ".", text that is only a
    ''' separator or holds "-" counts as 0, other text has separators removed, and the result is
    ''' written with two decimals before the fee is recalculated.
    ''' </summary>
    Private Sub txtUnitCost_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUnitCost.Leave
        If (Len(txtUnitCost.Text) = 0) Or (txtUnitCost.Text = ".") Then
            txtUnitCost.Text = "."
        Else
            Dim LclSetting As New Common.clsLocalSetting
            Dim tmpNumber As Double
            If Len(txtUnitCost.Text) = 0 Then
                tmpNumber = 0
            ElseIf IsNumeric(txtUnitCost.Text) Then
                tmpNumber = CDbl(txtUnitCost.Text)
            Else
                If txtUnitCost.Text = LclSetting.GetDecimalSep Or InStr(txtUnitCost.Text, "-") <> 0 Then
                    tmpNumber = 0
                Else
                    If InStr(txtUnitCost.Text, ".") <> 0 Then
                        txtUnitCost.Text = txtUnitCost.Text.Replace(".", "")
                    End If
                    tmpNumber = CDbl(txtUnitCost.Text.Replace(",", ""))
                End If
            End If

            txtUnitCost.Text = tmpNumber.ToString("###,###,###.00")

            If IsNumeric(txtUnitCost.Text) Then
                Multiply()
            Else
                MsgBox("Unit Cost has to be a numeric. ", MsgBoxStyle.OkOnly, "Data Validation")
                txtUnitCost.Text = String.Empty
                txtUnitCost.Focus()
            End If

        End If

    End Sub

    Private Sub txtDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress
        Const Source As String = "::txtIncDate_KeyPress"

        Try

            Dim KeyA As Integer = Asc(e.KeyChar)
            ' A zero returned by the helper marks the key as handled and drops it.
            KeyA = Daldavo.m_objCommon.General.AllowNumericOnly(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' A readable date whose year passes IsValidYear is rewritten in the short-date pattern.
    ''' Anything else is cleared, so Validated then reports the wrong format.
    ''' </summary>
    Private Sub txtDate_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDate.LostFocus

        Dim ExpectedDate As Date
        Try
            If IsDate(txtDate.Text) Then
                If Not Daldavo.m_objCommon.General.IsValidYear(Daldavo.m_objCommon.LocalSetting.ConvertToCultureDateFormat(txtDate.Text)) Then
                    txtDate.Text = ""
                Else
                    ExpectedDate = CDate(txtDate.Text)
                    txtDate.Text = ExpectedDate.ToString(Daldavo.m_objCommon.LocalSetting.GetShortDateFormat)
                End If
            Else
                txtDate.Text = ""
            End If

        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Shows how many of the 600 allowed characters remain, e.g. 450 typed gives 150. It only
    ''' updates when the text has more than one character, and beeps once it is past 600.
    ''' </summary>
    Private Sub txtWorkPerformed_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWorkPerformed.GotFocus
        Dim intLen As Integer

        intLen = Len(txtWorkPerformed.Text)
        If intLen > 1 Then
            If intLen < 601 Then
                lblChararcterLength.Text = 600 - intLen
            Else
                Beep()
            End If
        End If
    End Sub

    Private Sub txtWorkPerformed_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtWorkPerformed.KeyPress
        Const Source As String = "::txtWorkPerformed_KeyPress"

        Try

            Dim KeyA As Integer = Asc(e.KeyChar)
            KeyA = Daldavo.m_objCommon.General.DontAllowTags(KeyA)
            If KeyA = 0 Then e.Handled = True Else e.Handled = False

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Updates the counter on every change, so empty text shows 600. Past 600 it beeps and the
    ''' counter keeps its last value.
    ''' </summary>
    Private Sub txtWorkPerformed_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtWorkPerformed.TextChanged
        Dim intLen As Integer

        intLen = Len(txtWorkPerformed.Text)
        If intLen < 601 Then
            lblChararcterLength.Text = 600 - intLen
        Else
            Beep()
        End If
    End Sub

End Class
