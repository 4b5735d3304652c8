''' <summary>
''' Collects a disbursement's type, amount and comments in a dialog, then hands the dialog itself to
''' the fees form to add or edit an entry. initForm must run first: it stores the third-party flag
''' and the project directory, fills the type list from the Disbursement_List node of the system
''' reference data, and sets the validated flag. Key handlers filter typed characters through
''' m_objCommon.General helpers. The amount is reformatted when its box loses focus, and the
''' comments box shows how many characters remain. OK runs Validated, which checks the fields and
''' then calls one of four m_objForm.Fees methods, chosen by the flag and the txtEdit text.
''' </summary>
Public Class frmDisbursements
    ''' <summary>
    ''' Compared with exactly "No" in Validated; any other value, including an empty one, takes the
    ''' third-party path.
    ''' </summary>
    Private m_IsThirdParty As String
    Private m_CurrentProjectDirectory As String
    ''' <summary>
    ''' Set True by initForm and False only when the amount fails the numeric check; Paint resets
    ''' the type box's tab index only while it is True.
    ''' </summary>
    Private m_validated As Boolean

    Public Sub initForm(ByVal currentInvoiceFilePath As String, ByVal IsThirdParty As String, ByVal CurrentProjectDirectory As String)
        Dim strProcName As String
        ' Appended to the error source when an error is re-raised, so a failure here reports as
        ' Source->frmDisbursements::Initform.
        strProcName = "::" & "Initform"
        Try

            m_validated = True
            m_IsThirdParty = IsThirdParty
            Me.txtCurrentInvoiceFilePath.Text = currentInvoiceFilePath
            m_CurrentProjectDirectory = CurrentProjectDirectory
            cmbType.Items.Clear()
            Dim m_Rs As Integer
            ' Reference data is loaded from the project directory only when it isn't loaded yet;
            ' if loading fails, the dialog is closed and the type list stays empty.
            If m_objCommon.General.SystemRefData Is Nothing Then
                If m_objCommon.General.OpenSysRefData(m_CurrentProjectDirectory) = False Then
                    m_objForm.Disbursements.Close()
                    Exit Sub
                End If
            End If
            Dim currentNode As Xml.XmlElement
            Dim objXMLRecent As Xml.XmlNode
            objXMLRecent = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/" & "Disbursement_List")
            ' m_Rs is the next insert position, so each non-empty child goes after the previous
            ' one and the list keeps document order; empty entries leave no gaps.
            m_Rs = 0
            If objXMLRecent Is Nothing = False Then
                For Each currentNode In objXMLRecent.ChildNodes
                    If currentNode.InnerText <> String.Empty Then
                        cmbType.Items.Insert(m_Rs, currentNode.InnerText)
                        m_Rs = m_Rs + 1
                    End If
                Next
                If m_objForm.Disbursements.txtEdit.Text = "A" Then
                    cmbType.SelectedIndex = -1
                End If
            End If
        Catch ex As Exception
            ' Re-raises with this form and procedure appended to the source, keeping the original
            ' number and description for the caller.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    Private Sub txtGAmount_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtGAmount.KeyPress
        Dim strProcName As String
        Dim l_txtChar As Integer
        strProcName = "::" & "txtGAmount_KeyPress"
        Try
            l_txtChar = Asc(e.KeyChar)
            ' The helper returns 0 for a character it rejects, and marking the event handled stops
            ' that key from reaching the box.
            l_txtChar = m_objCommon.General.AllowNumericOnly(l_txtChar)
            If l_txtChar = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim l_Valid As Boolean
        l_Valid = Validated()
        If l_Valid = True Then
            ' Closing a modal dialog only hides it, so the instance in m_objForm.Disbursements
            ' keeps the entered values.
            m_objForm.Disbursements.Close()
            Return
        End If
    End Sub
    ''' <summary>
    ''' Shadows hides the inherited Validated member, so btnOk_Click reaches this function. Checks
    ''' run in order: type, amount present, amount numeric. The first failure shows a message and
    ''' returns False, which leaves the dialog open.
    ''' </summary>
    Private Shadows Function Validated() As Boolean
        Dim strProcName As String
        Dim l_Status As Boolean
        strProcName = "::" & "Validated"
        Try
            If cmbType.Text = "" Then
                MsgBox("Type is a mandatory field ", 0, "Data Validation")
                Validated = False
                Exit Function
            End If
            If txtGAmount.Text = "" Then
                MsgBox("Amount is a mandatory field ", 0, "Data Validation")
                Validated = False
                txtGAmount.Focus()
                Exit Function
            End If
            If Not IsNumeric(txtGAmount.Text) Then
                MsgBox("Amount has to be numeric ", 0, "Data Validation")
                Validated = False
                m_validated = False
                Exit Function
            End If

            l_Status = True
            ' The txtEdit text picks add or edit: "A" passes this dialog to an Add method, and any
            ' other text calls an Edit method that takes no argument.
            If m_IsThirdParty = "No" Then
                If m_objForm.Disbursements.txtEdit.Text = "A" Then
                    m_objForm.Fees.AddDisbursements(m_objForm.Disbursements)
                Else
                    m_objForm.Fees.EditCorresDisbursements()
                End If
            Else
                If m_objForm.Disbursements.txtEdit.Text = "A" Then
                    m_objForm.Fees.AddThirdPartyDisbursements(m_objForm.Disbursements)
                Else
                    m_objForm.Fees.EditThirdPartyDisburse()
                End If
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
        Return l_Status
    End Function
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without running Validated, so nothing is passed to the fees form.
        m_objForm.Disbursements.Close()
    End Sub
    Private Sub txtGAmount_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGAmount.Leave
        Dim amount As Double
        Dim l_Amt As String
        ' Empty text and a lone dot are left as they are. Numeric text converts directly.
        ' Non-numeric text that is the decimal separator or contains a minus sign becomes 0.
        If Len(txtGAmount.Text) > 0 And txtGAmount.Text <> "." Then
            Dim l_Dsep As New Common.clsLocalSetting
            If Len(txtGAmount.Text) = 0 Then
                amount = 0
            ElseIf IsNumeric(txtGAmount.Text) = True Then
                amount = CDbl(txtGAmount.Text)
            ElseIf txtGAmount.Text = l_Dsep.GetDecimalSep _
            Or InStr(txtGAmount.Text, "-") <> 0 Then
                amount = 0
            Else
                ' Otherwise only the first dot is kept and commas are stripped before conversion,
                ' so "1.2.3" becomes 1.23. Text that is still no number is left as typed for OK's
                ' check to refuse.
                If InStr(txtGAmount.Text, ".") <> 0 Then
                    Dim intCharLoc As Integer = txtGAmount.Text.IndexOf(".")
                    txtGAmount.Text = txtGAmount.Text.Replace("." & "", "").Insert(intCharLoc, ".")
                End If
                l_Amt = txtGAmount.Text.Replace("," & "", "")
                If Not IsNumeric(l_Amt) Then Exit Sub
                amount = CDbl(l_Amt)
            End If
            ' Uses the current culture's separators: 1234.5 becomes "1,234.50", and 0 becomes
            ' ".00" because the # placeholders drop a zero integer part.
            txtGAmount.Text = amount.ToString("###,###,###.00")
        End If
    End Sub
    Private Sub cmbType_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbType.KeyPress
        Dim strProcName As String
        Dim l_txtChar As Integer
        strProcName = "::" & "cmbInvToName_KeyPress"
        Try
            l_txtChar = Asc(e.KeyChar)
            ' DontAllowToEnter returns 0 for characters that may not be typed in the type box, and
            ' those characters are swallowed.
            l_txtChar = m_objCommon.General.DontAllowToEnter(l_txtChar)
            If l_txtChar = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub

    Private Sub frmDisbursements_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbType.TabIndex = 1
        cmbType.Focus()
    End Sub

    Private Sub frmDisbursements_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' After a failed numeric check the flag stays False, and repaints no longer reset the tab
        ' index.
        If m_validated = True Then
            cmbType.TabIndex = 1
        End If
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
    End Sub

    Private Sub txtComments_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComments.GotFocus
        Dim l_txtCommentsLenght As Integer
        Dim l_txtCommentsMaxLenght As Integer
        ' Shows the characters left out of 600, so 250 typed shows 350. A length of one or less
        ' leaves the label unchanged, and 601 or more only beeps.
        l_txtCommentsLenght = Len(txtComments.Text)

        l_txtCommentsMaxLenght = 601
        If Not l_txtCommentsLenght <= 1 Then
            If l_txtCommentsLenght < l_txtCommentsMaxLenght Then
                lblChararcterLength.Text = 600 - l_txtCommentsLenght
            Else
                Beep()
            End If
        End If
    End Sub

    Private Sub txtComments_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtComments.KeyPress
        Dim strProcName As String
        Dim l_txtChar As Integer
        strProcName = "::" & "txtComments_KeyPress"
        Try
            l_txtChar = Asc(e.KeyChar)
            ' DontAllowTags returns 0 for rejected characters, and those characters are dropped
            ' from the comments.
            l_txtChar = m_objCommon.General.DontAllowTags(l_txtChar)
            If l_txtChar = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub

    Private Sub txtComments_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtComments.TextChanged
        Dim l_txtCommentsLenght As Integer
        Dim l_txtCommentsMaxLenght As Integer
        l_txtCommentsLenght = Len(txtComments.Text)

        l_txtCommentsMaxLenght = 601
        ' Each change sets the label to 600 minus the length, so 598 shows 2 and 600 shows 0. At
        ' 601 or more the label keeps its last value and the form beeps; the text itself is not
        ' trimmed.
        If l_txtCommentsLenght < l_txtCommentsMaxLenght Then
            lblChararcterLength.Text = 600 - l_txtCommentsLenght
        Else
            Beep()
        End If
    End Sub
 
End Class
