' Copies every field of the fees form into the invoice object, packs the listed attachments into a
' shared table and then saves the invoice by one of three routes: new, renumbered or existing. The
' save handler rebuilds the shared table m_dt on each click. EncodeWithString reads each file and
' passes it to AddFileDetails, which appends one base64 row to that table. DecodeWithString does
' the reverse, writing a base64 string back to a file under the invoice's attachment folder.
' GetAttachedData looks up one stored file by name and extension in the invoice XML.
Imports System.IO
Imports System.Math
Imports System.Array
Imports System.Convert
Partial Public Class frmFees
    Inherits System.Windows.Forms.Form




    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' The method name is appended to the error source in the Catch below, so a re-raised error
        ' carries the chain of callers through which it passed.
        Const Method As String = "::cmdSave_Click"
        Try
            If Not ToCheckFileIsOpen() Then Exit Sub
            '====> change invoice number   @@@01775 
            m_objInvoice.InvoiceNumChange = False
            ' A changed number only sets the flag here; when the text matches, the assignment
            ' writes back the same value.
            If m_objInvoice.invoicenumber <> txtInvoiceNumber.Text Then
                m_objInvoice.InvoiceNumChange = True
            Else
                m_objInvoice.invoicenumber = txtInvoiceNumber.Text
            End If

            m_objInvoice.IsInvoice = m_IsInvoice
            ' Validation runs before any date parsing below, so an invalid form exits before CDate
            ' can throw.
            If Validated() = False Then
                Exit Sub
            End If
            Dim dDate As Date
            dDate = CDate(txtDate.Text)
            ' 1-Invoice Data....
            m_objInvoice.InvoiceDate = CDate(dDate.ToString(m_objCommon.LocalSetting.GetShortDateFormat()))


            '2-invoice number
            If m_InvoiceNumber = "New" Then
                m_objInvoice.invoicenumber = txtInvoiceNumber.Text
            Else
                ' For an existing invoice whose number was edited, invoicenumber keeps the number
                ' it was opened with and NEWinvoiceNumber takes the typed one, so the renumbering
                ' save later can find the old record.
                If m_objInvoice.invoicenumber <> txtInvoiceNumber.Text Then
                    m_objInvoice.InvoiceNumChange = True
                    'set invoice number 
                    m_objInvoice.invoicenumber = (m_strInvoiceNumber)
                    m_objInvoice.NEWinvoiceNumber = txtInvoiceNumber.Text
                Else
                    m_objInvoice.invoicenumber = txtInvoiceNumber.Text
                End If
            End If

            dDate = CDate(txtPeriodCovered.Text)
            m_objInvoice.coveredfrom = CDate(dDate.ToString(m_objCommon.LocalSetting.GetShortDateFormat()))

            dDate = CDate(txtTo.Text)
            m_objInvoice.coveredto = CDate(dDate.ToString(m_objCommon.LocalSetting.GetShortDateFormat()))

            '3- final invoice check box 
            m_objInvoice.finalinvoice = chkFinalInvoice.Checked

            '4- invoice to
            m_objInvoice.invoicetoclubalias = cmbInvToName.Text
            m_objInvoice.invoicetoname = m_objCommon.General.ps_FullName
            If cmbInvTo.Text = String.Empty Then
                m_objInvoice.invoiceto = ""
            Else
                m_objInvoice.invoiceto = cmbInvTo.Text
            End If
            m_objInvoice.invoicetoID = txtIDHidden.Text
            m_objInvoice.invoicetoaddress1 = txtInvToAddressLine1.Text
            m_objInvoice.invoicetoaddress2 = txtInvToAddressLine2.Text
            m_objInvoice.invoicetoaddress3 = txtInvToAddressLine3.Text
            m_objInvoice.invoicetoaddress4 = txtInvToAddressLine4.Text
            m_objInvoice.invoicetocontactname = cmbInvToContactName.Text
            m_objInvoice.invoicetoemail = txtInvToEmail.Text
            m_objInvoice.invoicetoclubreference = txtInvToClubRef.Text
            m_objInvoice.invoicetoVAT = m_objCommon.General.ps_VatNum
            ' 5- Authority data
            m_objInvoice.membername = m_membername
            m_objInvoice.memberaddress1 = m_memberad1
            m_objInvoice.memberaddress2 = m_memberad2
            m_objInvoice.memberaddress3 = m_memberad3
            m_objInvoice.memberaddress4 = m_memberad4
            m_objInvoice.memberVAT = m_vat

            '6- invoice from
            If cmbInvFromName.Text = String.Empty Then
                m_objInvoice.invoicefrom = ""
            Else
                m_objInvoice.invoicefrom = cmbInvFromName.Text
            End If

            If txtInvFromAddressLine1.Text = String.Empty Then
                m_objInvoice.invoicefromaddress1 = ""
            Else
                m_objInvoice.invoicefromaddress1 = txtInvFromAddressLine1.Text
            End If

            If txtInvFromAddressLine2.Text = String.Empty Then
                m_objInvoice.invoicefromaddress2 = ""
            Else
                m_objInvoice.invoicefromaddress2 = txtInvFromAddressLine2.Text
            End If

            If txtInvFromAddressLine3.Text = String.Empty Then
                m_objInvoice.invoicefromaddress3 = ""
            Else
                m_objInvoice.invoicefromaddress3 = txtInvFromAddressLine3.Text
            End If

            If txtInvFromAddressLine4.Text = String.Empty Then
                m_objInvoice.invoicefromaddress4 = ""
            Else
                m_objInvoice.invoicefromaddress4 = txtInvFromAddressLine4.Text
            End If

            If cmbInvFromContactName.Text = String.Empty Then
                m_objInvoice.invoicefromcontactname = ""
            Else
                m_objInvoice.invoicefromcontactname = cmbInvFromContactName.Text
            End If

            If txtInvFromEmail.Text = String.Empty Then
                m_objInvoice.invoicefromemail = ""
            Else
                m_objInvoice.invoicefromemail = txtInvFromEmail.Text
            End If

            If txtInvFromTel.Text = String.Empty Then
                m_objInvoice.invoicefromtelephone = ""
            Else
                m_objInvoice.invoicefromtelephone = txtInvFromTel.Text
            End If

            If txtInvFromFax.Text = String.Empty Then
                m_objInvoice.invoicefromfax = ""
            Else
                m_objInvoice.invoicefromfax = txtInvFromFax.Text
            End If

            If txtInvFromReference.Text = String.Empty Then
                m_objInvoice.invoicefromclubref = ""
            Else
                m_objInvoice.invoicefromclubref = txtInvFromReference.Text
            End If

            m_objInvoice.vesselname = txtVesselName.Text
            m_objInvoice.voyagenumber = txtVoyageNumber.Text

            '7 Incident data
            dDate = CDate(txtIncDate.Text)
            m_objInvoice.incidentdate = CDate(dDate.ToString(m_objCommon.LocalSetting.GetShortDateFormat()))

            m_objInvoice.port = txtIncPlace.Text
            m_objInvoice.Description = txtDescription.Text

            '8 payee data
            m_objInvoice.payeename = cmbPayeeName.Text
            m_objInvoice.payeeaddress1 = txtPayeeAddressLine1.Text
            m_objInvoice.payeeaddress2 = txtPayeeAddressLine2.Text
            m_objInvoice.payeeaddress3 = txtPayeeAddressLine3.Text
            m_objInvoice.payeeaddress4 = txtPayeeAddressLine4.Text
            m_objInvoice.payeeregistration = txtPayeeRegistration.Text
            ' The currency code is read from the first amount-payable box, not from a dedicated
            ' currency field.
            m_objInvoice.currency = txtAmtPayable1.Text
            m_objInvoice.payeeVAT = txtPayeeVATNumber.Text


            '9 Remit to
            m_objInvoice.accname = cmbRemitAccName.Text
            m_objInvoice.accnumber = txtRemitAccNumber.Text
            m_objInvoice.accsort = txtRemitSortCode.Text
            m_objInvoice.accswift = txtRemitSwift.Text
            m_objInvoice.bankname = txtRemitBank.Text
            m_objInvoice.bankaddress1 = txtRemitAddressLine1.Text
            m_objInvoice.bankaddress2 = txtRemitAddressLine2.Text
            m_objInvoice.bankaddress3 = txtRemitAddressLine3.Text
            m_objInvoice.bankaddress4 = txtRemitAddressLine4.Text

            m_objInvoice.TotalLocalTax = Convert.ToDouble(txtCorresLocalTax.Text)
            m_objInvoice.TotalVAT = Convert.ToDouble(txtCorresTotalVAT.Text)
            m_objInvoice.TotalTax = Convert.ToDouble(txtCorresTotalTaxes.Text)

            m_objInvoice.TPTotalLocalTax = Convert.ToDouble(txtThirdPartyLocalTaxes.Text)
            m_objInvoice.TPTotalVAT = Convert.ToDouble(txtThirdPartyVATNumber.Text)
            m_objInvoice.TPTotalTax = Convert.ToDouble(txtThirdPartyTotalTaxes.Text)

            '10 other info
            m_objInvoice.other = txtOtherInfoOptional.Text

            ' Columns and rows are cleared on every click so a repeated save does not add
            ' duplicate attachment rows; the three column names must match those written in
            ' AddFileDetails.
            m_dt.Columns.Clear()
            m_dt.Rows.Clear()
            m_dt.Columns.Add(New DataColumn("FileName", GetType(String)))
            m_dt.Columns.Add(New DataColumn("FileExtension", GetType(String)))
            m_dt.Columns.Add(New DataColumn("FileData", GetType(String)))

            If m_InvoiceNumber = "New" Then
                '=====> new invoice 
                Dim j As Integer
                ' A new invoice's list holds full paths picked by the user, so each one is read
                ' directly.
                For j = 0 To lstAttached.Items.Count - 1
                    EncodeWithString(lstAttached.Items.Item(j).ToString)
                Next
            Else
                '=====> import invoice
                Dim j As Integer
                For j = 0 To lstAttached.Items.Count - 1
                    Dim fileAttached As FileInfo = New FileInfo(lstAttached.Items.Item(j).ToString)
                    ' For an opened or imported invoice, an entry may name a file that no longer
                    ' exists at its listed path; it is then rebuilt from the project's attachment
                    ' folder for the original number. For example, a missing C:\docs\report.pdf on
                    ' invoice INV1 becomes <project>Data\Attached\INV1\report.pdf.
                    If fileAttached.Exists Then
                        EncodeWithString(lstAttached.Items.Item(j).ToString)

                    Else
                        Dim pstr As String
                        pstr = m_strCurrentProjectDirectory & "Data\Attached\" & m_strInvoiceNumber
                        ' Empty list entries are skipped rather than turned into a path that names
                        ' only the folder.
                        If lstAttached.Items.Item(j).ToString <> String.Empty Then
                            Dim pstrFileName As String = System.IO.Path.GetFileNameWithoutExtension(lstAttached.Items.Item(j).ToString)
                            Dim pstrExt As String = System.IO.Path.GetExtension(lstAttached.Items.Item(j).ToString)
                            pstr = pstr & "\" & pstrFileName & pstrExt
                            EncodeWithString(pstr)
                        End If
                    End If

                Next
            End If

            ' Reference data (emails, references, payee, bank, last used values) is stored before
            ' the invoice itself, so it is kept even if the invoice save below fails.
            SaveInvoiceToEmail()
            SaveInvoiceFromRefData()
            SaveInvoiceFromEmail()

            SaveRefDataPayee()
            SaveBankRefData()
            SaveLastUsed()

            ' One of three saves runs: SaveNew for a new invoice, SaveNewInvoiceNumber when the
            ' number was edited, and Save otherwise. All three take the attachment table and,
            ' apart from m_strCurrentProjectDirectory, which Save does not take, the same four fee
            ' and disbursement tables.
            If m_InvoiceNumber = "New" Then
                m_objInvoice.SaveNew(m_dt, m_strCurrentProjectDirectory, m_dtCorrespondFee, m_dtCorrespondDisbursments, m_dtThirdPartydFee, m_dtThirdPartydDisburse)
            Else
                If m_objInvoice.InvoiceNumChange = True Then
                    ' An invoice and an import get different messages because renumbering an
                    ' invoice replaces the old one, while for an import a new one is created.
                    If m_IsInvoice Then
                        MsgBox("Changing the invoice number will delete the old invoice and create a new one.  The deleted invoice can be restored from the recycle bin.", MsgBoxStyle.OkOnly, "Invoice")
                    Else
                        MsgBox("Changing the invoice number will create a new one. ", MsgBoxStyle.OkOnly, "Import")
                    End If
                    ' The typed number is assigned again because the block at the top does not set
                    ' NEWinvoiceNumber.
                    m_objInvoice.NEWinvoiceNumber = txtInvoiceNumber.Text
                    m_objInvoice.SaveNewInvoiceNumber(m_dt, m_strCurrentProjectDirectory, m_dtCorrespondFee, m_dtCorrespondDisbursments, m_dtThirdPartydFee, m_dtThirdPartydDisburse)
                    m_objInvoice.invoicenumber = txtInvoiceNumber.Text
                    ' Clearing the flag here means the import delete below also runs after a
                    ' renumbered import, removing the file the form opened.
                    m_objInvoice.InvoiceNumChange = False
                Else
                    m_objInvoice.Save(m_dt, m_dtCorrespondFee, m_dtCorrespondDisbursments, m_dtThirdPartydFee, m_dtThirdPartydDisburse)
                End If
            End If
            '=====> after save import invoice delete it fromImport folder 
            If m_IsInvoice = False And m_objInvoice.InvoiceNumChange = False Then
                ' The import's XML is named after the number the form was opened with,
                ' m_InvoiceNumber, not the number typed in the box.
                File.Delete(m_strCurrentProjectDirectory & "\Data\Imports\" & m_InvoiceNumber & ".xml")
            End If
            ' Text is compared with the number 0 and with two zero spellings, so an amount such as
            ' "0.000" does not trigger the warning.
            If txtAmountPayable.Text = 0 Or txtAmountPayable.Text = "0.00" Or txtAmountPayable.Text = "0.0" Then
                MsgBox("Please note that no fees have been added to this invoice. ", MsgBoxStyle.OkOnly, "Validation")
            End If
            MsgBox("Invoice number " & txtInvoiceNumber.Text & " has been saved", MsgBoxStyle.OkOnly, "Saving")


            ' Both grids on the main form are reloaded so the saved invoice appears and a consumed
            ' import disappears before this form closes.
            frmMain.LoadInvoiceGrid()
            frmMain.LoadImportGrid()
            m_objForm.Fees.Close()


        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Method, Err.Description)
        End Try
    End Sub


    ''' <summary>
    ''' Reads the whole file into memory, turns it into base64 and adds it to m_dt through
    ''' AddFileDetails. The file name is split at the last dot: C:\docs\a.b.pdf gives the name "a.b"
    ''' and the extension ".pdf".
    ''' </summary>
    Public Sub EncodeWithString(ByVal inputFileName As String)
        Const Method As String = "::EncodeWithString"

        '=====> open file 
        Dim base64String As String
        Dim outputData As Byte()

        Try
            ' Any failure to open or read, including a file longer than Int32 allows, which
            ' overflows the CType, shows a message and skips this file. The calling save then
            ' continues without it.
            Dim inputStream As FileStream = New FileStream(inputFileName, FileMode.Open, FileAccess.Read)

            ' VB array bounds are upper indexes, so New Byte(n) allocates n+1 bytes.
            outputData = New [Byte](CType(inputStream.Length, Int32)) {}
            Dim numBytesRead As New Int64
            numBytesRead = inputStream.Read(outputData, 0, CType(inputStream.Length, Int32))
            inputStream.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try
        Try
            ' Base64 keeps the binary file as text so it can sit in the string column FileData.
            base64String = System.Convert.ToBase64String(outputData, 0, outputData.Length)
            Dim FileName As String
            Dim FileExtension As String
            FileName = System.IO.Path.GetFileNameWithoutExtension(inputFileName)
            FileExtension = System.IO.Path.GetExtension(inputFileName)
            AddFileDetails(FileName, FileExtension, base64String)

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Method, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Writes one decoded attachment to Data\Attached\&lt;typed invoice
    ''' number&gt;\&lt;FileName&gt;, creating the two folder levels when they are missing, then
    ''' shows a size on lblFileLenght.
    ''' </summary>
    Private Sub DecodeWithString(ByVal base64String As String, ByVal FileName As String)
        Const Method As String = "::DecodeWithString"

        Dim inputData As Byte()
        Dim pstr As String
        pstr = m_strCurrentProjectDirectory & "Data\Attached\" & txtInvoiceNumber.Text & "\"
        If Not System.IO.Directory.Exists(m_strCurrentProjectDirectory & "Data\Attached\") Then
            CreateNewFolder(m_strCurrentProjectDirectory & "Data\", "Attached")
        End If
        ' A null string or one that is not valid base64 shows a message and returns before any
        ' folder for the invoice is created or any file is written.
        Try
            inputData = System.Convert.FromBase64String(base64String)
        Catch ex As System.ArgumentNullException
            MsgBox("Base 64 string is null.")
            Return
        Catch ex As System.FormatException
            MsgBox("Base 64 length is not 4")
            Return
        End Try

        Try
            If Not System.IO.Directory.Exists(pstr) Then
                CreateNewFolder(m_strCurrentProjectDirectory & "Data\Attached\", txtInvoiceNumber.Text & "\")
            End If
            SetPermissionToFile(pstr)
            Dim outputPath As String
            outputPath = pstr & FileName
            ' An existing file is never overwritten; only the size label is refreshed and the
            ' method returns.
            If File.Exists(outputPath) Then
                Dim k As Integer
                Dim pdblFileLength As Double
                k = CheckFileExtension("", FileLength(pstr), pdblFileLength)
                lblFileLenght.Text = pdblFileLength.ToString("###,###,###,##")
                Exit Sub
            End If
            ' An empty name would make the output path the folder itself, so nothing is written.
            If FileName = String.Empty Then
                Exit Sub
            End If
            Dim outputStream As FileStream = New FileStream(outputPath, FileMode.Create, FileAccess.Write)
            outputStream.Write(inputData, 0, inputData.Length - 1)
            outputStream.Close()
            Dim i As Integer
            Dim dblFileLength As Double
            i = CheckFileExtension("", FileLength(pstr), dblFileLength)
            lblFileLenght.Text = dblFileLength.ToString("###,###,###,##")
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Method, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Appends one attachment row to m_dt and returns that same table, so callers see rows added by
    ''' every earlier call since the last clear.
    ''' </summary>
    Public Function AddFileDetails(ByVal FileName As String, ByVal FileExtension As String, ByVal FileData As String) As DataTable
        Const Method As String = "::AddFileDetails"
        Dim dtNewTable As DataTable = Nothing

        Try
            Dim row As DataRow

            ' NewRow takes the table's current schema, so the columns set up in btnSave_Click must
            ' exist before the first call.
            row = m_dt.NewRow()
            row("FileName") = FileName
            row("FileExtension") = FileExtension
            row("FileData") = FileData

            m_dt.Rows.Add(row)

            dtNewTable = m_dt
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Method, Err.Description)
        End Try
        Return dtNewTable
    End Function

    'Return Attached File(s) Data
    Private Sub GetAttachedData(ByRef FileName As String, ByRef FileType As String, ByRef FileData As String)
        Const Method As String = "::GetAttachedData"
        Try
            ' The whole invoice XML at m_InvoicePath is read on each call, and its File table is
            ' searched by name and extension.
            Dim dsFile As New DataSet
            dsFile.ReadXml(m_InvoicePath)

            Dim rowFiles As DataRow()
            Dim strFilter As String
            ' Single quotes are doubled so names with apostrophes stay valid in the filter:
            ' O'Brien becomes 'O''Brien'.
            strFilter = "Name='" & Replace(FileName, "'", "''") & "'" & _
                  "  AND Extension='" & Replace(FileType, "'", "''") & "'"

            rowFiles = dsFile.Tables("File").Select(strFilter)
            ' Only the first match is used. With no match, the three ByRef arguments come back
            ' unchanged, so FileData keeps whatever the caller passed in.
            If rowFiles.Length > 0 Then
                FileName = rowFiles(0).Item("Name")
                FileType = rowFiles(0).Item("Extension")
                FileData = rowFiles(0).Item("Data")
            End If

        Catch ex As Exception
            ' A missing File table or column makes the lookup throw, and the error is re-raised
            ' here with this method's name added.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & Method, Err.Description)
        End Try
    End Sub

End Class
