' Handles the fee and disbursement grids of the fees form, the attachment folder, invoice
' addressee lookup and amount-field formatting. Fee and disbursement rows go into one of two
' DataTables, chosen by a correspondent/third-party flag. The same add routine serves dialog entry
' and XML loading. Cancel first checks that no file under the project's Data\Attached folder is
' locked, then deletes those files and closes the form. Choosing an addressee fills the invoice
' fields and shared settings from the clublist node of the system reference data.
Imports System.Xml
Imports BL
Imports System.IO


Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Creates a new fee row, or overwrites the row selected in the matching grid when isNew is
    ''' False. The grid's current row index is used as the row's position in the DataTable, so
    ''' editing assumes the grid shows the table's rows in table order. The NewRow created first is
    ''' discarded on the edit path.
    ''' </summary>
    Public Sub AddPaymentsToYou( _
        ByVal dteFeeDate As Date, _
        ByVal strContractor As String, _
        ByVal strUnit As String, _
        ByVal curCost As Decimal, _
        ByVal lngQuantity As Decimal, _
        ByVal curAmount As Decimal, _
        ByVal strwork As String, _
        ByVal isNew As Boolean, _
        ByVal isCorrespondFee As Boolean)

        Dim drFees As DataRow
        Dim rowindex As Integer

        If isCorrespondFee = True Then
            drFees = m_dtCorrespondFee.NewRow
            If Not isNew Then
                rowindex = dgvCorresFees.CurrentRow.Index
                drFees = m_dtCorrespondFee.Rows(rowindex)
            End If

            drFees.Item("Date") = dteFeeDate
            drFees.Item("Contractor") = strContractor
            drFees.Item("Unit Measure") = strUnit
            ' Numbers are stored as text with the current culture's separators; 1234.5 becomes
            ' "1,234.50" under an English culture, and because # does not force a digit, 0 becomes
            ' ".00" and 0.5 becomes ".50".
            drFees.Item("Unit Cost") = curCost.ToString("###,###,###.00")
            drFees.Item("Quantity") = lngQuantity.ToString("###,###,###.00")
            drFees.Item("Fee Amount") = curAmount.ToString("###,###,###.00")
            drFees.Item("Work performed") = strwork

            If Not isNew Then
                ' Committing the edited row and table right away leaves the row Unchanged rather
                ' than Modified, so code that reads row state will not see edits as pending.
                drFees.AcceptChanges()
                m_dtCorrespondFee.AcceptChanges()
            Else
                m_dtCorrespondFee.Rows.Add(drFees)
            End If

        Else
            drFees = m_dtThirdPartydFee.NewRow
            If Not isNew Then
                rowindex = dgvThirdPartyPayments.CurrentRow.Index
                drFees = m_dtThirdPartydFee.Rows(rowindex)
            End If

            drFees.Item("Date") = dteFeeDate
            drFees.Item("Contractor") = strContractor
            drFees.Item("Unit Measure") = strUnit
            drFees.Item("Unit Cost") = curCost.ToString("###,###,###.00")
            drFees.Item("Quantity") = lngQuantity.ToString("###,###,###.00")
            drFees.Item("Fee Amount") = curAmount.ToString("###,###,###.00")
            drFees.Item("Work performed") = strwork

            If Not isNew Then
                drFees.AcceptChanges()
                m_dtThirdPartydFee.AcceptChanges()
            Else
                m_dtThirdPartydFee.Rows.Add(drFees)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the form-level XmlDocument from the string and adds one new disbursement row per
    ''' "disbursement" child of the root element. Every child of the root is cast to XmlElement, so
    ''' the root must contain only elements. Each disbursement must carry type, comments and amount
    ''' attributes, because a missing one makes GetNamedItem return Nothing before .Value is read.
    ''' Always returns False, whatever was loaded.
    ''' </summary>
    Public Function LoadXMLDisbursements(ByVal XMLString As String, _
    ByVal IsCorrespondDisb As Boolean) As Boolean

        Dim lstXMLChildNodes As XmlNodeList
        Dim objNode As XmlElement
        Dim dblAmount As Decimal
        Dim lstAttributes As XmlAttributeCollection

        m_objXMLDoc = New XmlDocument
        m_objXMLDoc.LoadXml(XMLString)
        lstXMLChildNodes = m_objXMLDoc.DocumentElement.ChildNodes

        For Each objNode In lstXMLChildNodes
            If objNode.Name = "disbursement" Then
                lstAttributes = objNode.Attributes


                If IsCorrespondDisb Then
                    Dim strType As String
                    Dim strComments As String


                    strType = objNode.Attributes.GetNamedItem("type").Value
                    strComments = objNode.Attributes.GetNamedItem("comments").Value

                    ' Val reads the leading number using a period decimal separator, so "12.50"
                    ' gives 12.5 and a non-numeric value gives 0.
                    dblAmount = Val(objNode.Attributes.GetNamedItem("amount").Value)

                    Dim objOptionNode As XmlNode
                    Dim objListNode As XmlElement

                    ' The stored type is an ID; it is replaced by the InnerText of the first
                    ' Disbursement_List option with the same ID. If none matches, the raw ID is
                    ' kept as the displayed type.
                    objListNode = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/Disbursement_List")
                    For Each objOptionNode In objListNode.ChildNodes
                        If objOptionNode.Attributes("ID").Value = strType Then
                            strType = objOptionNode.InnerText
                            Exit For
                        End If
                    Next

                    Me.AddDisbursements(strType, dblAmount, strComments, True, True)
                Else
                    Dim strType As String
                    Dim strComments As String


                    strType = objNode.Attributes.GetNamedItem("type").Value
                    strComments = objNode.Attributes.GetNamedItem("comments").Value

                    dblAmount = Val(objNode.Attributes.GetNamedItem("amount").Value)

                    Dim objOptionNode As XmlNode
                    Dim objListNode As XmlElement

                    objListNode = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/Disbursement_List")
                    For Each objOptionNode In objListNode.ChildNodes
                        If objOptionNode.Attributes("ID").Value = strType Then
                            strType = objOptionNode.InnerText
                            Exit For
                        End If
                    Next

                    Me.AddDisbursements(strType, dblAmount, strComments, True, False)
                End If

            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Works like AddPaymentsToYou: it adds a row, or overwrites the grid's current row position
    ''' when isNew is False. Unlike fees, Amount is stored as a Decimal rather than as formatted
    ''' text.
    ''' </summary>
    Public Sub AddDisbursements(ByVal strType As String, _
    ByVal curAmount As Decimal, _
    ByVal strComments As String, _
    ByVal isNew As Boolean, _
    ByVal isCorrespondDisburse As Boolean)

        Dim drDisburse As DataRow
        Dim rowindex As Integer

        If isCorrespondDisburse = True Then
            drDisburse = m_dtCorrespondDisbursments.NewRow
            If Not isNew Then
                rowindex = dgvCorresDisburse.CurrentRow.Index
                drDisburse = m_dtCorrespondDisbursments.Rows(rowindex)
            End If

            drDisburse.Item("Type") = strType
            drDisburse.Item("Amount") = curAmount
            drDisburse.Item("Comments") = strComments

            If Not isNew Then
                drDisburse.AcceptChanges()
                m_dtCorrespondDisbursments.AcceptChanges()
            Else
                m_dtCorrespondDisbursments.Rows.Add(drDisburse)
            End If
        Else
            drDisburse = m_dtThirdPartydDisburse.NewRow
            If Not isNew Then
                rowindex = dgvThirdPartyDisburse.CurrentRow.Index
                drDisburse = m_dtThirdPartydDisburse.Rows(rowindex)
            End If

            drDisburse.Item("Type") = strType
            drDisburse.Item("Amount") = curAmount
            drDisburse.Item("Comments") = strComments

            If Not isNew Then
                drDisburse.AcceptChanges()
                m_dtThirdPartydDisburse.AcceptChanges()
            Else
                m_dtThirdPartydDisburse.Rows.Add(drDisburse)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Prepares the shared disbursement dialog for adding and shows it modally. The input fields
    ''' are cleared after initForm, so they start blank whatever initForm loaded.
    ''' </summary>
    Private Sub btnCorresDisbAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCorresDisbAdd.Click
        Dim strProcedure As String
        strProcedure = ":: btnCorresDisbAdd_Click"

        Try
            m_objForm.Disbursements.txtEdit.Text = "A"
            m_objForm.Disbursements.initForm(m_InvoicePath, "No", m_strCurrentProjectDirectory)
            m_objForm.Disbursements.txtGAmount.Text = String.Empty
            m_objForm.Disbursements.txtComments.Text = String.Empty
            m_objForm.Disbursements.lblChararcterLength.Text = String.Empty
            m_objForm.Disbursements.cmbType.Text = String.Empty
            m_objForm.Disbursements.ShowDialog()
        Catch ex As Exception
            ' Re-raises the error with this form and procedure appended to the source chain, which
            ' gives the outer handler a call path.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)

        End Try
    End Sub

    ''' <summary>
    ''' Called with the disbursement dialog to add its entry as a new correspondent row, then
    ''' refresh the grid, total, buttons and formatting in that order. The amount text is converted
    ''' to ISO number form before Val, because Val only accepts a period as the decimal separator;
    ''' under a comma-decimal culture "12,50" would otherwise read as 12.
    ''' </summary>
    Public Sub AddDisbursements(ByVal ofrmDisbursements As frmDisbursements)

        Dim strProcedure As String
        strProcedure = "::AddDisbursements"

        Try
            AddDisbursements(ofrmDisbursements.cmbType.Text, Val(m_objCommon.LocalSetting.ConvertNumericToISO(ofrmDisbursements.txtGAmount.Text)), _
                                                        ofrmDisbursements.txtComments.Text, True, True)
            PopulateDisbursements(0, m_dtCorrespondDisbursments)
            TotDisbursements()
            CheckButtons()
            FormatGrid()

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' The form closes only when no attached file is locked; otherwise the check has already named
    ''' the locked file and the form stays open.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If ToCheckFileIsOpen() Then
            RemoveAllFile()
            m_objForm.Fees.Close()
        End If
    End Sub

    ''' <summary>
    ''' Deletes every file in each subfolder of Data\Attached, then each subfolder. Files placed
    ''' directly in Attached are left alone.
    ''' </summary>
    Private Sub RemoveAllFile()
        Dim strProcedure As String
        Dim strPath As String
        Dim streamWrite As StreamWriter
        strProcedure = "::RemoveAllFile"

        Try
            strPath = m_strCurrentProjectDirectory & "Data\Attached\"

            If Directory.Exists(strPath) Then
                Dim strDirectory As DirectoryInfo
                strDirectory = New DirectoryInfo(strPath)

                For Each SubDirectory As DirectoryInfo In strDirectory.GetDirectories
                    Dim fileInfor As DirectoryInfo
                    fileInfor = New DirectoryInfo(strPath & "\" & SubDirectory.Name)
                    For Each fi As FileInfo In fileInfor.GetFiles
                        ' Opening the file for append is used as a lock probe. The loop shows a
                        ' message and repeats until the user closes the file. DoEvents lets the
                        ' window keep processing messages between attempts.
                        Do
                            Try
                                streamWrite = New StreamWriter(strPath & "\" & SubDirectory.Name & "\" & fi.Name, True)
                                Exit Do
                            Catch ex1 As IOException
                                MsgBox("Please close the file:  " & fi.Name, MsgBoxStyle.OkOnly, "Validation")
                            End Try
                            Application.DoEvents()
                        Loop
                        ' The probe stream must be closed before the delete, or this process's own
                        ' handle would block File.Delete.
                        streamWrite.Close()
                        File.Delete(strPath & "\" & SubDirectory.Name & "\" & fi.Name)
                    Next

                    ' Directory.Delete without recursion only succeeds on an empty folder, which
                    ' is why the files are removed first.
                    Directory.Delete(strPath & "\" & SubDirectory.Name)
                Next
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when every file in the Attached subfolders can be opened for append, or when
    ''' the folder does not exist. On the first file that raises IOException, it names that file and
    ''' returns False without checking the rest.
    ''' </summary>
    Private Function ToCheckFileIsOpen() As Boolean
        Dim strProcedure As String
        Dim strPath As String
        Dim streamWrite As StreamWriter
        strProcedure = "::ToCheckFileIsOpen"

        Try
            ToCheckFileIsOpen = True
            strPath = m_strCurrentProjectDirectory & "Data\Attached\"

            If Directory.Exists(strPath) Then
                Dim strDirectory As DirectoryInfo
                strDirectory = New DirectoryInfo(strPath)

                For Each SubDirectory As DirectoryInfo In strDirectory.GetDirectories
                    Dim fileInfor As DirectoryInfo
                    fileInfor = New DirectoryInfo(strPath & "\" & SubDirectory.Name)
                    For Each fi As FileInfo In fileInfor.GetFiles
                        ToCheckFileIsOpen = True
                        Try
                            streamWrite = New StreamWriter(strPath & "\" & SubDirectory.Name & "\" & fi.Name, True)
                        Catch ex1 As IOException
                            MsgBox("Please close the file: " & fi.Name, MsgBoxStyle.OkOnly, "Validation")
                            ToCheckFileIsOpen = False
                            Exit Function
                        End Try
                        ' Each probe handle is closed at once so that this check does not itself
                        ' leave the files locked for RemoveAllFile.
                        streamWrite.Close()
                    Next
                Next
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try

    End Function

    ''' <summary>
    ''' Puts focus back on the date field every time the form is activated, not only on first
    ''' display.
    ''' </summary>
    Private Sub frmFees_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.txtDate.TabIndex = 1
        Me.txtDate.Focus()
    End Sub

    Private Sub frmFees_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The tab is forced to the first page, so the following test holds on every load.
            TabFee.SelectedIndex = 0

            If TabFee.SelectedIndex = 0 Then
                txtDate.Focus()
                txtDate.TabIndex = 1
                txtDate.Focus()
                btnNext.TabIndex = 32
                btnPrint.TabIndex = 33
                btnSave.TabIndex = 34
                btnCancel.TabIndex = 35
            End If

            ' Previous is disabled when the first tab is the one named in m_strTabName.
            If TabFee.SelectedTab.Name = m_strTabName Then
                btnPrevious.Enabled = False
            End If

            ' Shows the expected short-date pattern from local settings in the date label.
            lblDate.Text = "Date      (" & m_objCommon.LocalSetting.GetShortDateFormat() & ")"
            Me.tooltip.SetToolTip(btnAddress, "Add member address")
            Me.tooltip.SetToolTip(chkName, "Check if you DO NOT wish address to autofill.")
        Catch exErr As Exception
            ' Do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Attachments are re-enabled only when some exist and the change did not come from page
    ''' loading. Checking chkName means the address is not auto-filled, so only the ID, VAT, alias
    ''' and name are taken from the club entry.
    ''' </summary>
    Private Sub cmbInvToName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbInvToName.SelectedIndexChanged
        Dim strProcedure As String
        strProcedure = "::cmbInvToName_SelectedIndexChanged"

        Try
            If lstAttached.Items.Count > 0 And m_IspageLoad = False Then
                EnableAttachment(1)
            End If
            If chkName.Checked Then
                Call InvoiceToRestOnlyID()
            Else
                Call InvoiceToRest()
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Stops at the first clublist entry whose alias matches the combo text. Unlike InvoiceToRest,
    ''' it does not load SystemRefData when that is Nothing. Reading ID through Attributes.Item
    ''' needs an ID attribute on the matching entry, whereas GetAttribute gives an empty string for
    ''' a missing one.
    ''' </summary>
    Private Sub InvoiceToRestOnlyID()
        Dim strProcedure As String
        strProcedure = "::InvoiceToRestOnlyID"
        Dim nodeOption As XmlElement
        Dim nodeList As XmlElement

        Try
            nodeList = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/clublist")
            For Each nodeOption In nodeList.ChildNodes
                If cmbInvToName.Text = nodeOption.GetAttribute("alias") Then
                    If nodeOption.Attributes.Item("ID").Value = String.Empty Then
                        txtIDHidden.Text = ""
                    Else
                        txtIDHidden.Text = nodeOption.GetAttribute("ID")
                    End If
                    If nodeOption.GetAttribute("vat") = String.Empty Then
                        m_objCommon.General.ps_VatNum = ""
                    Else
                        m_objCommon.General.ps_VatNum = nodeOption.GetAttribute("vat")
                    End If
                    If nodeOption.GetAttribute("alias") = String.Empty Then
                        m_objCommon.General.ps_alias = ""
                    Else
                        m_objCommon.General.ps_alias = nodeOption.GetAttribute("alias")
                    End If
                    If nodeOption.GetAttribute("name") = String.Empty Then
                        m_objCommon.General.ps_FullName = ""
                    Else
                        m_objCommon.General.ps_FullName = nodeOption.GetAttribute("name")
                    End If
                    Exit For
                End If
            Next
        Catch exErr As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the system reference data on demand, and exits silently if that fails, leaving the
    ''' fields unchanged. The loop has no Exit For, so if several clubs share the alias the last
    ''' one's values are kept. Every club node must have an alias attribute, because GetNamedItem is
    ''' read without a null check.
    ''' </summary>
    Private Sub InvoiceToRest()

        Dim strProcedure As String
        strProcedure = "::InvoiceToRest"

        Try
            If m_objCommon.General.SystemRefData Is Nothing Then
                If Not m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) Then
                    Exit Sub
                End If
            End If

            Dim nodeOption As XmlElement
            Dim nodeList As XmlElement
            nodeList = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/clublist")
            For Each nodeOption In nodeList.ChildNodes
                If cmbInvToName.Text = nodeOption.Attributes.GetNamedItem("alias").Value() Then
                    If nodeOption.GetAttribute("addressa") = String.Empty Then
                        txtInvToAddressLine1.Text = ""
                    Else
                        txtInvToAddressLine1.Text = nodeOption.GetAttribute("addressa")
                    End If
                    If nodeOption.GetAttribute("address1a") = String.Empty Then
                        txtInvToAddressLine2.Text = ""
                    Else
                        txtInvToAddressLine2.Text = nodeOption.GetAttribute("address1a")
                    End If
                    If nodeOption.GetAttribute("address2a") = String.Empty Then
                        txtInvToAddressLine3.Text = ""
                    Else
                        txtInvToAddressLine3.Text = nodeOption.GetAttribute("address2a")
                    End If
                    If nodeOption.GetAttribute("address3a") = String.Empty Then
                        txtInvToAddressLine4.Text = ""
                    Else
                        txtInvToAddressLine4.Text = nodeOption.GetAttribute("address3a")
                    End If
                    If nodeOption.GetAttribute("ID") = String.Empty Then
                        txtIDHidden.Text = ""
                    Else
                        txtIDHidden.Text = nodeOption.GetAttribute("ID")
                    End If
                    If nodeOption.GetAttribute("vat") = String.Empty Then
                        m_objCommon.General.ps_VatNum = ""
                    Else
                        m_objCommon.General.ps_VatNum = nodeOption.GetAttribute("vat")
                    End If
                    If nodeOption.GetAttribute("alias") = String.Empty Then
                        m_objCommon.General.ps_alias = ""
                    Else
                        m_objCommon.General.ps_alias = nodeOption.GetAttribute("alias")
                    End If
                    If nodeOption.GetAttribute("name") = String.Empty Then
                        m_objCommon.General.ps_FullName = ""
                    Else
                        m_objCommon.General.ps_FullName = nodeOption.GetAttribute("name")
                    End If
                End If
            Next

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the member address dialog modally and copies its name, four address lines and VAT
    ''' number into form fields after it closes. The name combo reverts to the original member when
    ''' the dialog reports no change.
    ''' </summary>
    Private Sub btnAddress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddress.Click
        Dim strProcedure As String
        strProcedure = "::btnAddress_Click"

        Try
            m_objForm.MemberAddress.initForm(cmbInvTo.Text, mInvoiceXML, Me.txtInvoiceNumber.Text, m_objInvoice, m_objInvoice.invoiceto, m_strCurrentProjectDirectory)
            m_objForm.MemberAddress.ShowDialog()
            m_membername = m_objForm.MemberAddress.cmbTo.Text
            m_memberad1 = m_objForm.MemberAddress.txtAddress.Text
            m_memberad2 = m_objForm.MemberAddress.txtAddressLineOne.Text
            m_memberad3 = m_objForm.MemberAddress.txtAddressLineTwo.Text
            m_memberad4 = m_objForm.MemberAddress.txtAddressLineThree.Text
            m_vat = m_objForm.MemberAddress.txtVatNumber.Text

            If m_objForm.MemberAddress.GetChange = False Then
                cmbInvTo.Text = m_objForm.MemberAddress.GetOrigMember()
            Else
                cmbInvTo.Text = m_membername
            End If


        Catch exErr As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' DontAllowToEnter returns 0 for a key that is not allowed; marking the event handled then
    ''' keeps the character out of the box.
    ''' </summary>
    Private Sub txtAmountPayable_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAmountPayable.KeyPress

        Dim strProcedure As String
        strProcedure = "::txtAmountPayable_KeyPress"
        Dim intKeyAscii As Integer

        Try
            intKeyAscii = Asc(e.KeyChar)
            intKeyAscii = m_objCommon.General.DontAllowToEnter(intKeyAscii)
            If intKeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If

        Catch exErr As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcedure, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' m_setzerotofields suppresses reformatting while fields are being set in code. Otherwise the
    ''' text is parsed and rewritten in two-decimal grouped form, so typing "5" becomes "5.00" and
    ''' an emptied box becomes ".00", because ToString never returns an empty string here.
    ''' </summary>
    Private Sub txtAmountPayable_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAmountPayable.TextChanged
        If m_setzerotofields = False Then
            Dim cur As Double
            If Len(txtAmountPayable.Text) = 0 Then
                cur = 0.0
            Else
                ' CDbl parses with the current culture, so a grouped value this handler produced
                ' earlier, such as "1,234.50", parses back to the same number.
                cur = CDbl(txtAmountPayable.Text)
            End If
            txtAmountPayable.Text = IIf(cur.ToString("###,###,###.00") = "", 0, cur.ToString("###,###,###.00"))
        End If

    End Sub

End Class
