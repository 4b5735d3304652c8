' Manages the attachments kept for an invoice, plus a few entry filters and the fee-editing dialog
' launch. Attachments live under the project directory in Data\Attached\<invoice number>\.
' GetFileExtension builds the open-dialog filter from the shared system reference XML.
' CheckFileExtension and FileLength check an upload's extension and size against SystemRefData.xml
' and the folder's current total. The two Edit handlers copy the selected grid row into the shared
' AddFees dialog and show it modally, and EditThirdPartyPayment reads that dialog back and
' refreshes the grid. Every method rethrows through Err.Raise, adding "->" and its procedure name
' to Err.Source so the call chain builds up.
Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

#Region " Declaration"

    Private m_strTabName As String = "tabGeneralInfo"
    Private m_strSystemRefData As String = "SystemRefData.xml"
    Private m_objInvoice As New BL.clsInvoice
    Private m_objLookUps As New BL.clsLookUp
    Private m_dt As New DataTable

    'variables to access xml file
    Private m_invoiceXML As New Xml.XmlDocument
    Private m_dtCorrespondFee As New DataTable
    Private m_dtCorrespondDisbursments As New DataTable
    ''' <summary>
    ''' Passed to PopulatePaymentsToYou by EditThirdPartyPayment to rebuild the third-party payments
    ''' grid.
    ''' </summary>
    Private m_dtThirdPartydFee As New DataTable
    Private m_dtThirdPartydDisburse As New DataTable
#End Region


#Region " General Sub Used In This Form"
    ''' <summary>
    ''' Fills an OpenFileDialog filter, which always starts with an "All Files" entry. After it come
    ''' description and pattern pairs taken from each child of /systemdefaults/AttachedFile that has
    ''' text. The description is the child's text, and the pattern is "*" followed by its Extension
    ''' attribute.
    ''' </summary>
    Private Sub GetFileExtension(ByRef diagControl As OpenFileDialog)
        Const strProcName As String = "::GetFileExtension"
        Dim strExtension As String = String.Empty
        Dim lstDetailLevel As Collections.IEnumerator
        Dim objNode As Xml.XmlElement
        Dim objNodeDetailLevel As Xml.XmlElement
        Try
            ' Reset puts the dialog back to its defaults first. When the AttachedFile node is
            ' missing, or lists no extension, Filter offers all files only.
            diagControl.Reset()
            diagControl.Filter = "All Files|*.*"
            objNodeDetailLevel = modVariables.m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/AttachedFile")
            If Not objNodeDetailLevel Is Nothing Then
                lstDetailLevel = objNodeDetailLevel.ChildNodes.GetEnumerator
                Do While lstDetailLevel.MoveNext
                    objNode = lstDetailLevel.Current
                    If Not objNode.InnerText = String.Empty Then
                        ' Each entry adds "text|*ext|". For example, a child with text Word and
                        ' Extension .doc adds "Word|*.doc|". The last pipe is cut below, because a
                        ' filter string may not end with a separator.
                        strExtension = strExtension & objNode.InnerText & "|*" & objNode.GetAttribute("Extension") & "|"
                    End If
                Loop
                If strExtension <> String.Empty Then
                    strExtension = strExtension.Remove(Len(strExtension) - 1, 1)
                    diagControl.Filter = "All Files|*.*|" & strExtension
                End If
            End If
        Catch ex As Exception
            ' Rethrows the current error with this form and procedure added to the source chain,
            ' so callers see where it passed through.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Grants the current Windows user full control of the file as an extra Allow rule; existing
    ''' rules are kept. Skipped where the platform has no Windows access rules.
    ''' </summary>
    Private Sub SetPermissionToFile(ByVal SavedFileName As String)
        Const strProcName As String = "::SetPermissionToFile"
        Try
            If Environment.OSVersion.Platform <> PlatformID.Win32NT Then Exit Sub
            Dim CurrentUser As System.Security.Principal.WindowsIdentity = System.Security.Principal.WindowsIdentity.GetCurrent()
            AddFileSecurity(SavedFileName, CurrentUser.Name, System.Security.AccessControl.FileSystemRights.FullControl, System.Security.AccessControl.AccessControlType.Allow)
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Creates the folder through the late-bound Scripting.FileSystemObject COM object. It returns
    ''' True only when it made the folder, and False when the folder already existed. Path and
    ''' NewFolderName are joined with no separator, so Path must end with a backslash.
    ''' </summary>
    Function CreateNewFolder(ByVal Path, ByVal NewFolderName)
        Const strProcName As String = "::CreateNewFolder"
        CreateNewFolder = False
        Try
            Dim fso, f
            fso = CreateObject("Scripting.FileSystemObject")
            f = Path & NewFolderName
            If Not fso.FolderExists(f) Then
                fso.CreateFolder(f)
                CreateNewFolder = True
            Else
                CreateNewFolder = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Function
#End Region

#Region " Event Handler Sub For Attachments Tab "
    ''' <summary>
    ''' Deletes the selected attachment from the invoice's folder, removes it from lstAttached, and
    ''' adds the file's byte size to the number shown in lblFileLenght. Nothing happens unless
    ''' ToCheckFileIsOpen returns True.
    ''' </summary>
    Private Sub btnOtherInfoRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtherInfoRemove.Click
        'Begin TFS13340
        Const strProcName As String = "::btnOtherInfoRemove_Click"
        'End TFS13340
        Dim dblFileSize As Double
        Dim strDirectoryFileAttached As String
        Dim strFileExtension As String
        Dim objFile As IO.FileInfo

        Try
            If ToCheckFileIsOpen() Then
                ' m_strCurrentProjectDirectory is joined straight to "Data", so it is expected to
                ' end with a separator.
                strDirectoryFileAttached = m_strCurrentProjectDirectory & "Data\Attached"

                If Not Me.lstAttached.SelectedIndex <= -1 Then
                    strFileExtension = CStr(lstAttached.Items(Me.lstAttached.SelectedIndex))
                    ' List items may carry a full path; only the file name is kept and joined to
                    ' the invoice folder.
                    strFileExtension = IO.Path.GetFileName(strFileExtension)

                    If strFileExtension = String.Empty Then
                        MsgBox("Select the file to remove", MsgBoxStyle.OkOnly, "Validation")
                        Exit Sub
                    End If

                    objFile = New IO.FileInfo(strDirectoryFileAttached & "\" & txtInvoiceNumber.Text & "\" & strFileExtension)
                    If objFile.Exists Then
                        lstAttached.Items.RemoveAt(Me.lstAttached.SelectedIndex)
                        ' An empty label is set to 0 so the CDbl below has a number to parse. The
                        ' "#" format writes a zero total as an empty string, so this case does
                        ' occur.
                        If Len(lblFileLenght.Text) = 0 Then
                            lblFileLenght.Text = 0
                        End If

                        ' The size is read before the delete on the next steps, since FileLen
                        ' needs the file to still exist.
                        dblFileSize = FileLen(strDirectoryFileAttached & "\" & txtInvoiceNumber.Text & "\" & strFileExtension)
                        ' Commas are stripped because the label is shown with group separators.
                        ' For example, a label of "1,500" plus a 2048-byte file gives 3548, shown
                        ' as "3,548".
                        dblFileSize = dblFileSize + CDbl(lblFileLenght.Text.Replace(",", ""))
                        lblFileLenght.Text = dblFileSize.ToString("###,###,###,##")

                        System.IO.File.Delete(strDirectoryFileAttached & "\" & txtInvoiceNumber.Text & "\" & strFileExtension)
                    Else
                        MsgBox("File not found", MsgBoxStyle.OkOnly, "Validation")
                    End If
                End If
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file's current ACL, appends one rule, and writes the whole ACL back, so existing
    ''' entries stay in place. A failure to read or set the ACL is raised to the caller.
    ''' </summary>
    Private Sub AddFileSecurity(ByVal fileName As String, ByVal account As String, ByVal rights As System.Security.AccessControl.FileSystemRights, ByVal controlType As System.Security.AccessControl.AccessControlType)
        Const strProcName As String = "::AddFileSecurity"
        Try
            Dim fSecurity As System.Security.AccessControl.FileSecurity = System.IO.File.GetAccessControl(fileName)
            Dim accessRule As System.Security.AccessControl.FileSystemAccessRule = New System.Security.AccessControl.FileSystemAccessRule(account, rights, controlType)
            fSecurity.AddAccessRule(accessRule)
            System.IO.File.SetAccessControl(fileName, fSecurity)
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub
#End Region

#Region " Event Handler Sub for General Tab "
    Private Sub txtCorresTotalVAT_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtCorresTotalVAT.KeyPress
        Const strProcName As String = "::txtCorresTotalVAT_KeyPress"
        Dim charVal As Integer
        Try
            ' AllowNumericOnly gets the key's character code, and a return of 0 is treated as a
            ' rejected key. Setting Handled to True stops the character from reaching the text
            ' box.
            charVal = Asc(e.KeyChar)
            charVal = m_objCommon.General.AllowNumericOnly(charVal)
            If charVal = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)

        End Try
    End Sub


    Private Sub txtThirdPartyLocalTaxes_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThirdPartyLocalTaxes.KeyPress
        Const strProcName As String = "::txtThirdPartyLocalTaxes_KeyPress"

        Dim intCharValue As Integer

        Try
            intCharValue = Asc(e.KeyChar)
            ' Same key filter as txtCorresTotalVAT: a zero result suppresses the keystroke.
            intCharValue = m_objCommon.General.AllowNumericOnly(intCharValue)

            If intCharValue = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub


    Private Sub txtThirdPartyVATNumber_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtThirdPartyVATNumber.KeyPress

        Const strProcName As String = "::txtThirdPartyVATNumber_KeyPress"
        Dim intCharValue As Integer

        Try
            intCharValue = Asc(e.KeyChar)
            ' Same numeric-only key filter, applied to the VAT number box.
            intCharValue = m_objCommon.General.AllowNumericOnly(intCharValue)

            If intCharValue = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strProcName, Err.Description)
        End Try
    End Sub

#End Region

#Region " Check File Extension "
    ''' <summary>
    ''' Reloads SystemRefData.xml from disk on every call and checks an extension and a byte size
    ''' against its File and FileSize tables. On success, RemainingFileSize receives the bytes left
    ''' under the limit.
    ''' </summary>
    Private Function CheckFileExtension(Optional ByVal FileExtension As String = "", Optional ByVal FileSize As Double = 0, Optional ByRef RemainingFileSize As Double = 0) As Integer
        '0 Extension Ok
        '1 Extension is not allowed
        '2 File size exceeds the allowed limit
        '3 FileSize setting is not numeric
        Dim TotalSizeAllowed As Double
        Dim ds As New DataSet
        Dim AllowedSize As String
        Dim AllowedFiles As DataRow()
        Dim Sizes As DataRow()
        Dim Str As String
        Const strProcName As String = ":CheckFileExtension"

        Try
            CheckFileExtension = 0
            ' The extension is upper-cased before it is matched against the File table's Extension
            ' column.
            FileExtension = UCase(FileExtension)
            ds.ReadXml(m_strCurrentProjectDirectory & "\Data\Lookup\SystemRefData.xml")
            ' Single quotes are doubled so an odd extension cannot break the DataTable.Select
            ' filter expression.
            Str = "Extension='" & FileExtension.Replace("'", "''") & "'"
            AllowedFiles = ds.Tables("File").Select(Str)
            Sizes = ds.Tables("FileSize").Select()

            ' An empty extension skips this test, so a call with only a size checks the size
            ' alone.
            If AllowedFiles.Length = 0 And Not FileExtension = "" Then
                CheckFileExtension = 1
                Exit Function
            End If

            ' With no FileSize row the result stays 0 and RemainingFileSize is left unchanged.
            If Sizes.Length = 0 Then
                Exit Function
            End If

            AllowedSize = CStr(Sizes(0)(0))
            ' The last two characters of the first FileSize value are dropped before the numeric
            ' check. For example, 10MB becomes 10, giving a limit of 10 × 1024 × 1024 = 10485760
            ' bytes. A value shorter than two characters makes Remove throw, and that error is
            ' raised.
            AllowedSize = AllowedSize.Remove(Len(AllowedSize) - 2, 2)
            If IsNumeric(AllowedSize) Then
                TotalSizeAllowed = CDbl(AllowedSize.Trim)
            Else
                CheckFileExtension = 3
                MsgBox("Please set the numeric value in FileSize field in SystemRefData file", MsgBoxStyle.OkOnly, "Validation")
                Exit Function
            End If

            If TotalSizeAllowed * 1024 * 1024 < FileSize Then
                CheckFileExtension = 2
                Exit Function
            Else
                ' With a 10 MB limit and a FileSize of 4000000, RemainingFileSize becomes 6485760
                ' and the result stays 0.
                RemainingFileSize = TotalSizeAllowed * 1024 * 1024 - FileSize
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & strProcName, Err.Description)
        End Try
    End Function

    ''' <summary>
    ''' Adds up the byte lengths of the files directly in the folder; subfolders are not counted. A
    ''' missing folder makes GetFiles throw, and that error is raised. Being Shared, it can be
    ''' called without a form instance.
    ''' </summary>
    Public Shared Function FileLength(ByVal AttachedDirectory As String) As Double
        Dim Folder As System.IO.DirectoryInfo
        Dim File As System.IO.FileInfo
        Dim lngFileLen As Double = 0
        Dim lngFolderLen As Double
        Const strProcName As String = ":FileLength"

        Try
            Folder = New System.IO.DirectoryInfo(AttachedDirectory)
            For Each File In Folder.GetFiles()
                lngFileLen = lngFileLen + File.Length()
            Next
            lngFolderLen = lngFileLen
            FileLength = lngFolderLen
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & strProcName, Err.Description)
        End Try
    End Function

    Public Function GetTempPath() As String
        ' Path.GetTempPath returns the current user's temp folder, ending with a directory
        ' separator.
        GetTempPath = System.IO.Path.GetTempPath
    End Function

    ''' <summary>
    ''' Opens the selected attachment from the invoice's folder with the program associated with its
    ''' file type, through Process.Start. A missing file shows a message instead.
    ''' </summary>
    Private Sub btnOtherInfoView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOtherInfoView.Click
        Const strProcName As String = ":btnOtherInfoView_Click"
        Dim strSelectedFile As String = String.Empty
        Dim objFile As IO.FileInfo
        Try
            If Not Me.lstAttached.SelectedIndex <= -1 Then
                strSelectedFile = CStr(lstAttached.Items(Me.lstAttached.SelectedIndex))
                strSelectedFile = IO.Path.GetFileName(strSelectedFile)
            End If

            ' With no selection, strSelectedFile stays empty and this message ends the handler.
            If strSelectedFile = String.Empty Then
                MsgBox("Select the file to view", MsgBoxStyle.OkOnly, "Validation")
                Exit Sub
            End If

            If Not Me.lstAttached.SelectedIndex <= -1 Then
                objFile = New IO.FileInfo(m_strCurrentProjectDirectory & "Data\Attached\" & txtInvoiceNumber.Text & "\" & strSelectedFile)
                If objFile.Exists Then
                    System.Diagnostics.Process.Start(m_strCurrentProjectDirectory & "Data\Attached\" & txtInvoiceNumber.Text & "\" & strSelectedFile)
                Else
                    MsgBox("Unable to open the file", MsgBoxStyle.OkOnly, "Validation")
                End If
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & strProcName, Err.Description)
        End Try
    End Sub
#End Region

#Region " Form Level Event "
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

#Region " Correspondents Fees "
    Private Sub btnThirdPartyEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnThirdPartyEdit.Click
        EditThirdParty()
    End Sub

    ''' <summary>
    ''' Loads the current row of dgvThirdPartyPayments into the shared AddFees dialog in edit mode
    ''' and shows it modally. With no current row, CurrentRow is Nothing and the error is raised.
    ''' Errors carry the click handler's name as their procedure.
    ''' </summary>
    Private Sub EditThirdParty()
        Const strProcName As String = "::btnThirdPartyEdit_Click"
        Dim dblTemp As Double = 0.0
        Dim i As Integer
        Try
            i = dgvThirdPartyPayments.CurrentRow.Index

            m_objForm.AddFees.txtDate.Text = CStr(dgvThirdPartyPayments.Item("Date", i).Value)
            m_objForm.AddFees.cmbContractor.Text = CStr(dgvThirdPartyPayments.Item("Contractor", i).Value)
            m_objForm.AddFees.cmbUnitOfMeasure.Text = CStr(dgvThirdPartyPayments.Item("Unit Measure", i).Value)

            If dgvThirdPartyPayments.Item("Unit Cost", i).Value = 0 Then
                ' A zero value is shown by formatting 0.0 with "###,###,###.00", which gives ".00"
                ' because the "#" placeholders print nothing for zero.
                m_objForm.AddFees.txtUnitCost.Text = dblTemp.ToString("###,###,###.00")
            Else
                m_objForm.AddFees.txtUnitCost.Text = CStr(dgvThirdPartyPayments.Item("Unit Cost", i).Value)
            End If

            If dgvThirdPartyPayments.Item("Quantity", i).Value = 0 Then
                m_objForm.AddFees.txtQuantity.Text = dblTemp.ToString("###,###,###.00")
            Else
                m_objForm.AddFees.txtQuantity.Text = CStr(dgvThirdPartyPayments.Item("Quantity", i).Value)
            End If

            If dgvThirdPartyPayments.Item("Fee Amount", i).Value = 0 Then
                m_objForm.AddFees.txtFeeAmount.Text = dblTemp.ToString("###,###,###.00")
            Else
                m_objForm.AddFees.txtFeeAmount.Text = CStr(dgvThirdPartyPayments.Item("Fee Amount", i).Value)
            End If

            m_objForm.AddFees.txtWorkPerformed.Text = CStr(dgvThirdPartyPayments.Item("Work performed", i).Value)
            ' Sets the remaining-character counter against a 600-character limit; for example, 150
            ' characters of work text shows 450.
            m_objForm.AddFees.lblChararcterLength.Text = 600 - Len(dgvThirdPartyPayments.Item("Work performed", i).Value)

            m_objForm.AddFees.Text = "Payments to Third Parties - Edit"
            ' "E" in txtEdit marks the dialog as editing an existing row. The first initForm
            ' argument is "Yes" here and "No" in the correspondents path.
            m_objForm.AddFees.txtEdit.Text = "E"
            m_objForm.AddFees.initForm("Yes", m_InvoicePath, m_strCurrentProjectDirectory)
            ' ShowDialog blocks until the dialog closes. EditThirdPartyPayment is Public and reads
            ' back these same AddFees controls.
            m_objForm.AddFees.ShowDialog()

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & strProcName, Err.Description)
        End Try
    End Sub

    Public Sub EditThirdPartyPayment()
        'NOTE : Copy from New ThirdPartyPayment
        Const strProcName As String = "::EditThirdPartyPayment"
        Try
            ' Date and number text are first normalised by ConvertDateToISO and
            ' ConvertNumericToISO, so that CDate and Val can parse locale-formatted input. Val
            ' returns 0 for empty text or text that does not start with a number. The edited
            ' values go through AddPaymentsToYou with both flags False.
            Me.AddPaymentsToYou(CDate(m_objCommon.LocalSetting.ConvertDateToISO(m_objForm.AddFees.txtDate.Text)), CStr(m_objForm.AddFees.cmbContractor.Text), _
                                CStr(m_objForm.AddFees.cmbUnitOfMeasure.Text), CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.AddFees.txtUnitCost.Text))), _
                                CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.AddFees.txtQuantity.Text))), CDec(Val(m_objCommon.LocalSetting.ConvertNumericToISO(m_objForm.AddFees.txtFeeAmount.Text))), CStr(m_objForm.AddFees.txtWorkPerformed.Text), False, False)
            ' The grid is rebuilt from m_dtThirdPartydFee before the summary, button state and
            ' grid formatting are refreshed, so those steps see the new row.
            Me.PopulatePaymentsToYou(1, m_dtThirdPartydFee)
            Me.fgTPSummary()

            Me.CheckButtons()
            Me.FormatGrid()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & strProcName, Err.Description)
        End Try
    End Sub

    Private Sub btnCorresFeesEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCorresFeesEdit.Click
        EditCorresFees()
    End Sub

    ''' <summary>
    ''' Same flow as EditThirdParty, but it reads dgvCorresFees and sets the correspondents' fees
    ''' title. Its errors carry the procedure name btnEdit_Click.
    ''' </summary>
    Private Sub EditCorresFees()
        Const strProcName As String = "::btnEdit_Click"
        Dim dblTemp As Double = 0.0
        Dim i As Integer
        Try
            i = dgvCorresFees.CurrentRow.Index

            m_objForm.AddFees.txtDate.Text = CStr(dgvCorresFees.Item("Date", i).Value)
            m_objForm.AddFees.cmbContractor.Text = CStr(dgvCorresFees.Item("Contractor", i).Value)
            m_objForm.AddFees.cmbUnitOfMeasure.Text = CStr(dgvCorresFees.Item("Unit Measure", i).Value)

            If dgvCorresFees.Item("Unit Cost", i).Value = 0 Then
                m_objForm.AddFees.txtUnitCost.Text = dblTemp.ToString("###,###,###.00")
            Else
                m_objForm.AddFees.txtUnitCost.Text = CStr(dgvCorresFees.Item("Unit Cost", i).Value)
            End If

            If dgvCorresFees.Item("Quantity", i).Value = 0 Then
                m_objForm.AddFees.txtQuantity.Text = dblTemp.ToString("###,###,###.00")
            Else
                m_objForm.AddFees.txtQuantity.Text = CStr(dgvCorresFees.Item("Quantity", i).Value)
            End If

            If dgvCorresFees.Item("Fee Amount", i).Value = 0 Then
                m_objForm.AddFees.txtFeeAmount.Text = dblTemp.ToString("###,###,###.00")
            Else
                m_objForm.AddFees.txtFeeAmount.Text = CStr(dgvCorresFees.Item("Fee Amount", i).Value)
            End If

            m_objForm.AddFees.txtWorkPerformed.Text = CStr(dgvCorresFees.Item("Work performed", i).Value)
            m_objForm.AddFees.lblChararcterLength.Text = 600 - Len(dgvCorresFees.Item("Work performed", i).Value)

            m_objForm.AddFees.Text = "Breakdown of Correspondents Fees - Edit"
            m_objForm.AddFees.txtEdit.Text = "E"
            ' "No" is passed as the first initForm argument, where the third-party path passes
            ' "Yes".
            m_objForm.AddFees.initForm("No", m_InvoicePath, m_strCurrentProjectDirectory)

            m_objForm.AddFees.ShowDialog()

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & strProcName, Err.Description)
        End Try
    End Sub

#End Region

End Class
