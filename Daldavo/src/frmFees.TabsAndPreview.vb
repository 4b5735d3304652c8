' Handles the fee form's tab navigation, the filtering of typed keys, the tidying of dates when a
' field loses focus, and an HTML print preview. A tab change moves focus, renumbers the shared
' navigation buttons and then calls EnableAttachment. EnableAttachment enables the attachments
' group only when the selected club's entry in the system reference data allows attachments. The
' preview turns the invoice XML into result.html with a stylesheet and opens that file through the
' shell. Most handlers catch an error and raise it again, adding their own name to Err.Source so
' the source shows the path the error took.
Option Strict Off
Option Explicit On
Imports BL
Imports System
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Xsl
Imports System.Xml.XPath
Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

    '' event to work when extab selected
    Private Sub TabFee_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabFee.SelectedIndexChanged
        ' strFunctionName is added to Err.Source in the Catch below, so a raised error names this
        ' handler as one link in its chain of callers.
        Dim strFunctionName As String = "::TabFee_SelectedIndexChanged"
        ' The tooltip is set again on every tab change, whichever tab is chosen.
        tooltip.SetToolTip(chkName, "Check if you DO NOT wish address to autofill.")
        Try
            ' Each branch focuses the first control of the new page and renumbers the navigation
            ' buttons so that Tab moves on to them after that page's own controls. For example, on
            ' tab 4 the text box and its three buttons take 1–4, and Previous through Cancel take
            ' 5–9.
            If TabFee.SelectedIndex = 0 Then
                txtDate.Focus()
                txtDate.TabIndex = 1
                btnNext.TabIndex = 32
                btnPrint.TabIndex = 33
                btnSave.TabIndex = 34
                btnCancel.TabIndex = 35
            ElseIf TabFee.SelectedIndex = 1 Then
                cmbPayeeName.Focus()
                btnPrevious.TabIndex = 19
                btnNext.TabIndex = 20
                btnPrint.TabIndex = 21
                btnSave.TabIndex = 22
                btnCancel.TabIndex = 23
            ElseIf TabFee.SelectedIndex = 2 Then
                btnCorresFeesAdd.Focus()
                btnCorresFeesAdd.TabIndex = 1
                btnPrevious.TabIndex = 9
                btnNext.TabIndex = 10
                btnPrint.TabIndex = 11
                btnSave.TabIndex = 12
                btnCancel.TabIndex = 13
            ElseIf TabFee.SelectedIndex = 3 Then
                btnThirdPartyAdd.Focus()
                btnThirdPartyAdd.TabIndex = 1
                btnPrevious.TabIndex = 9
                btnNext.TabIndex = 10
                btnPrint.TabIndex = 11
                btnSave.TabIndex = 12
                btnCancel.TabIndex = 13
            ElseIf TabFee.SelectedIndex = 4 Then
                txtOtherInfoOptional.Focus()
                txtOtherInfoOptional.TabIndex = 1
                btnOtherInfoAdd.TabIndex = 2
                btnOtherInfoRemove.TabIndex = 3
                btnOtherInfoView.TabIndex = 4
                btnPrevious.TabIndex = 5
                btnNext.TabIndex = 6
                btnPrint.TabIndex = 7
                btnSave.TabIndex = 8
                btnCancel.TabIndex = 9
            ElseIf TabFee.SelectedIndex = 5 Then
                btnPrevious.Focus()
                btnPrevious.TabIndex = 1
                btnPrint.TabIndex = 2
                btnSave.TabIndex = 3
                btnCancel.TabIndex = 4
            End If
            ' Both buttons are enabled first. Then index 0 disables Previous and index 5 disables
            ' Next, because the code treats those as the first and last tabs. Every other index
            ' leaves both buttons on.
            btnPrevious.Enabled = True
            btnNext.Enabled = True
            If TabFee.SelectedIndex = 0 Then
                btnPrevious.Enabled = False
                btnNext.Enabled = True
            ElseIf TabFee.SelectedIndex = 5 Then
                btnNext.Enabled = False
                btnPrevious.Enabled = True
            Else
                btnPrevious.Enabled = True
                btnNext.Enabled = True
            End If
            ' Passing 0 uses the silent mode: a club that cannot take attachments only disables
            ' the group, with no message and no reset of the club.
            EnableAttachment(0)
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' The attachments group is disabled first. It stays disabled unless a club whose alias matches
    ''' the combo text has an attachments value other than "0". It also stays disabled when the
    ''' reference data cannot be opened or has no clublist node. A nonzero index turns a refused
    ''' club into a warning that restores the invoice's saved club.
    ''' </summary>
    Private Sub EnableAttachment(ByVal index As Integer)
        GbxAttachments.Enabled = False
        ' The reference data is loaded on first use from the project directory. If loading fails
        ' the method leaves at once and the group stays disabled.
        If m_objCommon.General.SystemRefData Is Nothing Then
            If Not m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) Then
                Exit Sub
            End If
        End If
        Dim n As XmlNode
        Dim element As XmlElement = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/clublist")
        If Not element Is Nothing Then
            ' Each child of clublist is read as one club. Entries whose ID converts to 0 are
            ' passed over and can never match. If several clubs share an alias, the last one
            ' reached sets the final state.
            For Each n In element.ChildNodes
                If CType(n.Attributes.GetNamedItem("ID").Value, Double) = 0 Then
                Else
                    ' The alias is compared with the combo's current text by plain string
                    ' equality, so the match is exact.
                    If cmbInvToName.Text = CStr(n.Attributes.GetNamedItem("alias").Value) Then
                        If CStr(n.Attributes.GetNamedItem("attachments").Value) = "0" Then
                            If index = 0 Then
                                GbxAttachments.Enabled = False
                            Else
                                MsgBox("The Club selected cannot receive attachments. Please remove attachments before changing the club. ", MsgBoxStyle.OkOnly, "Validation")
                                ' Clearing the selection and then setting Text raises TextChanged,
                                ' so cmbInvToName_TextChanged runs again for the restored alias.
                                cmbInvToName.SelectedIndex = -1
                                cmbInvToName.Text = m_objInvoice.invoicetoclubalias
                                Exit Sub
                            End If
                        Else
                            GbxAttachments.Enabled = True
                        End If
                    End If
                End If
            Next
        End If
    End Sub

#Region "Preview"
    ''' <summary>
    ''' Previews the invoice the form is currently holding.
    ''' </summary>
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        GetPrintPreview(m_InvoiceNumber)
    End Sub

    ''' <summary>
    ''' m_IsInvoice picks the folder. For example, invNumber "123" reads
    ''' &lt;project&gt;\Data\Invoices\123.xml, or Data\Imports\123.xml when the flag is off. The
    ''' stylesheet path is fixed. "result.html" is a relative path, so it resolves against the
    ''' process's current directory both when Transform writes it and when the shell opens it.
    ''' </summary>
    Public Sub GetPrintPreview(ByVal invNumber As String)
        Dim sXslPath As String = m_strCurrentProjectDirectory & "\Data\Lookup\StyleSheet.xsl"
        Dim sXmlPath As String
        If m_IsInvoice Then
            sXmlPath = m_strCurrentProjectDirectory & "\Data\Invoices\" & invNumber & ".xml"
        Else
            sXmlPath = m_strCurrentProjectDirectory & "\Data\Imports\" & invNumber & ".xml"
        End If
        Dim myProcess As New System.Diagnostics.Process()
        Try
            ' The transform must finish before Start, so the shell opens the freshly written file.
            ' Any exception from either step shows one generic message and opens nothing.
            Transform(sXmlPath, sXslPath)
            myProcess.StartInfo.UseShellExecute = True
            myProcess.StartInfo.FileName = "result.html"
            ' With UseShellExecute the file opens in whatever program is registered for .html
            ' files.
            myProcess.Start()
        Catch ex As Exception
            MsgBox("Error while Generate the report")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the transformed page to result.html, replacing any earlier preview. A failure is
    ''' raised to the caller, which reports it and opens no page.
    ''' </summary>
    Public Sub Transform(ByVal sXmlPath As String, ByVal sXslPath As String)
        Try
            ' Ignoring DTDs and clearing the resolver mean no DTD or external entity is fetched
            ' while the invoice XML is read.
            Dim settings As New XmlReaderSettings()
            settings.DtdProcessing = DtdProcessing.Ignore
            settings.XmlResolver = Nothing
            Dim myXPathDoc As XPathDocument
            Using reader As XmlReader = XmlReader.Create(sXmlPath, settings)
                myXPathDoc = New XPathDocument(reader)
            End Using
            ' Load the style sheet.
            Dim xslt As New XslCompiledTransform
            ' Load(String) uses the default XSLT settings, so embedded script and the document()
            ' function are unavailable to the stylesheet.
            xslt.Load(sXslPath)

            ' Transform the file.
            Using myWriter As New XmlTextWriter("result.html", System.Text.Encoding.Unicode)
                xslt.Transform(myXPathDoc, Nothing, myWriter)
            End Using
        Catch ex As Exception
            ' A bare Throw passes the exception on with its original stack trace intact.
            Throw
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' When chkName is checked, the user has asked not to autofill the address, and only
    ''' InvoiceToRestOnlyID runs. Otherwise InvoiceToRest runs.
    ''' </summary>
    Private Sub cmbInvToName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbInvToName.TextChanged
        Dim strFunctionName As String = "::cmbInvToName_TextChanged"
        Try
            If chkName.Checked Then
                InvoiceToRestOnlyID()
            Else
                InvoiceToRest()
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Closing goes ahead only when ToCheckFileIsOpen returns True, and RemoveAllFile runs first.
    ''' Any other result sets e.Cancel, which keeps the form open.
    ''' </summary>
    Private Sub frmFees_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If ToCheckFileIsOpen() = True Then
            RemoveAllFile()
        Else
            e.Cancel = True
        End If
    End Sub
    ''' <summary>
    ''' The selection colours are set on a click, not at load, so they apply only after a cell in
    ''' this grid has been clicked once.
    ''' </summary>
    Private Sub dgvCorresFees_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCorresFees.CellClick
        dgvCorresFees.DefaultCellStyle.SelectionBackColor = Color.RoyalBlue
        dgvCorresFees.DefaultCellStyle.SelectionForeColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Same selection styling as the corresponding-fees grid, for the disbursements grid.
    ''' </summary>
    Private Sub dgvCorresDisburse_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvCorresDisburse.CellClick
        dgvCorresDisburse.DefaultCellStyle.SelectionBackColor = Color.RoyalBlue
        dgvCorresDisburse.DefaultCellStyle.SelectionForeColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Same styling, applied on click, for the third-party payments grid.
    ''' </summary>
    Private Sub dgvThirdPartyPayments_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvThirdPartyPayments.CellClick
        dgvThirdPartyPayments.DefaultCellStyle.SelectionBackColor = Color.RoyalBlue
        dgvThirdPartyPayments.DefaultCellStyle.SelectionForeColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Same styling, applied on click, for the third-party disbursements grid.
    ''' </summary>
    Private Sub dgvThirdPartyDisburse_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvThirdPartyDisburse.CellClick
        dgvThirdPartyDisburse.DefaultCellStyle.SelectionBackColor = Color.RoyalBlue
        dgvThirdPartyDisburse.DefaultCellStyle.SelectionForeColor = Color.WhiteSmoke
    End Sub

    ''' <summary>
    ''' Shows how many of 2500 characters remain. For example, 2400 characters give 100. Empty text
    ''' leaves the label unchanged, and more than 2500 only beeps.
    ''' </summary>
    Private Sub txtOtherInfoOptional_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherInfoOptional.GotFocus
        Dim iCheck As Integer = Len(txtOtherInfoOptional.Text)
        If iCheck > 0 Then
            If iCheck < 2501 Then
                ' With Option Strict Off, the integer result is converted to text for the label.
                lblCharacterLength.Text = 2500 - iCheck
            Else
                Beep()
            End If
        End If
    End Sub


    ''' <summary>
    ''' DontAllowTags returns 0 for a key it refuses. Setting Handled then stops that character
    ''' reaching the box.
    ''' </summary>
    Private Sub txtOtherInfoOptional_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOtherInfoOptional.KeyPress
        Dim strFunctionName As String = "::xtOtherInfoOptional_KeyPress"
        Try
            Dim iKey As Integer = Asc(e.KeyChar)
            iKey = m_objCommon.General.DontAllowTags(iKey)
            If iKey = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Unlike GotFocus, empty text is counted too, so clearing the box shows 2500. The limit is not
    ''' enforced here: past 2500 the label keeps its last value and the code beeps.
    ''' </summary>
    Private Sub txtOtherInfoOptional_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtOtherInfoOptional.TextChanged
        Dim iCheck As Integer = Len(txtOtherInfoOptional.Text)
        If iCheck < 2501 Then
            lblCharacterLength.Text = 2500 - iCheck
        Else
            Beep()
        End If
    End Sub


    ''' <summary>
    ''' AllowNumericOnly returns 0 to refuse a key. The same filter serves txtPeriodCovered, txtTo
    ''' and txtIncDate.
    ''' </summary>
    Private Sub txtDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtDate.KeyPress
        Dim strFunctionName As String = "::txtPeriodCovered_KeyPress"
        Try
            Dim iKey As Integer = Asc(e.KeyChar)
            iKey = m_objCommon.General.AllowNumericOnly(iKey)
            If iKey = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Text that is not a date, including empty text, is cleared. So is a date whose year
    ''' IsValidYear rejects once the text has been converted to the culture's format. A valid date
    ''' is rewritten in the local short date format.
    ''' </summary>
    Private Sub txtDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDate.LostFocus
        Dim strFunctionName As String = "::txtDate_LostFocus"
        Dim d As Date
        Try
            If IsDate(txtDate.Text) Then
                If m_objCommon.General.IsValidYear(CObj(m_objCommon.LocalSetting.ConvertToCultureDateFormat(txtDate.Text))) Then
                    d = CDate(txtDate.Text)
                    ' CDate reads the text in the current culture, so the stored text always ends
                    ' up in one format.
                    txtDate.Text = d.ToString(m_objCommon.LocalSetting.GetShortDateFormat)
                Else
                    txtDate.Text = ""
                End If
            Else
                txtDate.Text = ""
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' AllowInvoiceNumber returns 0 for a refused key, and the keystroke is then swallowed.
    ''' </summary>
    Private Sub txtInvoiceNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInvoiceNumber.KeyPress
        Dim strFunctionName As String = "::txtInvoiceNumber_KeyPress"
        Try
            Dim iKey As Integer = Asc(e.KeyChar)
            iKey = m_objCommon.General.AllowInvoiceNumber(iKey)
            If iKey = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    Private Sub txtInvoiceNumber_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtInvoiceNumber.LostFocus
        Dim strFunctionName As String = "::txtInvoiceNumber_LostFocus"
        Try
            ' InStr returns the position of "/", and 0 when there is none. Under Option Strict
            ' Off, any nonzero value counts as True. For example, "AB/12" gives 3, so the whole
            ' number is cleared.
            If InStr(txtInvoiceNumber.Text, "/") Then
                txtInvoiceNumber.Text = String.Empty
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    Private Sub txtPeriodCovered_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPeriodCovered.KeyPress
        Dim strFunctionName As String = "::txtPeriodCovered_KeyPress"
        Try
            Dim iKey As Integer = Asc(e.KeyChar)
            iKey = m_objCommon.General.AllowNumericOnly(iKey)
            If iKey = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other date fields, IsValidYear here gets the raw text rather than the
    ''' culture-converted text.
    ''' </summary>
    Private Sub txtPeriodCovered_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPeriodCovered.LostFocus
        Dim strFunctionName As String = "::txtPeriodCovered_LostFocus"
        Dim d As Date
        Try
            If IsDate(txtPeriodCovered.Text) Then
                If m_objCommon.General.IsValidYear(txtPeriodCovered.Text) Then
                    d = CDate(txtPeriodCovered.Text)
                    txtPeriodCovered.Text = d.ToString(m_objCommon.LocalSetting.GetShortDateFormat)
                Else
                    txtPeriodCovered.Text = ""
                End If
            Else
                txtPeriodCovered.Text = ""
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric key filter as txtDate.
    ''' </summary>
    Private Sub txtTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTo.KeyPress
        Dim strFunctionName As String = "::txtTo_KeyPress"
        Try
            Dim iKey As Integer = Asc(e.KeyChar)
            iKey = m_objCommon.General.AllowNumericOnly(iKey)
            If iKey = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same checks as txtDate_LostFocus: a non-date or a rejected year clears the field, and a
    ''' valid date is reformatted.
    ''' </summary>
    Private Sub txtTo_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTo.LostFocus
        Dim strFunctionName As String = "::txtTo_LostFocus"
        Dim d As Date
        Try
            If IsDate(txtTo.Text) Then
                If m_objCommon.General.IsValidYear(CObj(m_objCommon.LocalSetting.ConvertToCultureDateFormat(txtTo.Text))) Then
                    d = CDate(txtTo.Text)
                    txtTo.Text = d.ToString(m_objCommon.LocalSetting.GetShortDateFormat)
                Else
                    txtTo.Text = ""
                End If
            Else
                txtTo.Text = ""
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric key filter, for the incident date field.
    ''' </summary>
    Private Sub txtIncDate_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtIncDate.KeyPress
        Dim strFunctionName As String = "::txtIncDate_KeyPress"
        Try
            Dim iKey As Integer = Asc(e.KeyChar)
            iKey = m_objCommon.General.AllowNumericOnly(iKey)
            If iKey = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Same date tidying as txtDate and txtTo, using the culture-converted text for the year check.
    ''' </summary>
    Private Sub txtIncDate_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtIncDate.LostFocus
        Dim strFunctionName As String = "::txtIncDate_LostFocus"
        Dim d As Date
        Try
            If IsDate(txtIncDate.Text) Then
                If m_objCommon.General.IsValidYear(CObj(m_objCommon.LocalSetting.ConvertToCultureDateFormat(txtIncDate.Text))) Then
                    d = CDate(txtIncDate.Text)
                    txtIncDate.Text = d.ToString(m_objCommon.LocalSetting.GetShortDateFormat)
                Else
                    txtIncDate.Text = ""
                End If
            Else
                txtIncDate.Text = ""
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strFunctionName, Err.Description)
        End Try
    End Sub

End Class
