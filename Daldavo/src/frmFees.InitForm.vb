' Prepares the fee invoice form either as a blank new invoice or from a saved invoice XML file,
' and moves the user between its fee tabs. initForm takes the "New" path, which loads a lookup
' template, fills the dropdowns and the four grids (correspondent and third-party fees and
' disbursements) and zeroes the totals. Otherwise it loads an existing file from the Invoices or
' Imports folder and populates the form from it. Every handler rethrows failures through
' Err.Raise, appending "->frmFees::" and its procedure name to the error source.
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Drawing
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports System.Xml
Imports System.ServiceProcess

Partial Public Class frmFees
    Inherits System.Windows.Forms.Form



    ''' <summary>
    ''' Moves one tab forward, then disables Previous only when the new tab is the one named
    ''' m_strTabName; any other tab re-enables it.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Dim sCurrentProcedure As String = "::btnNext"
        Try
            TabFee.SelectedIndex += 1
            If TabFee.SelectedTab.Name = m_strTabName Then
                btnPrevious.Enabled = False
            Else
                btnPrevious.Enabled = True
            End If

        Catch ex As Exception
            ' Keeps the original error number and description but chains the location onto the
            ' source, e.g. "X" becomes "X->frmFees::btnNext".
            Err.Raise(Err.Number, Err.Source + "->" & TypeName(Me) + sCurrentProcedure, Err.Description)

        End Try
    End Sub

    Private Sub btnPrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrevious.Click
        Dim sCurrentProcedure As String = "::btnPrevious"
        Try
            ' Previous only ever disables itself on reaching the m_strTabName tab; re-enabling is
            ' left to btnNext_Click.
            TabFee.SelectedIndex -= 1
            If TabFee.SelectedTab.Name = m_strTabName Then
                btnPrevious.Enabled = False
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source + "->" & TypeName(Me) + sCurrentProcedure, Err.Description)

        End Try
    End Sub


    Public Sub initForm(ByVal Invoice As String, ByVal strCurrentProjectDirectory As String, ByVal IsInvoice As Boolean)
        Try
            ' m_IspageLoad stays True while setup runs; in the code shown it is reset to False
            ' only at the end of the "New" branch.
            m_IspageLoad = True
            m_strCurrentProjectDirectory = strCurrentProjectDirectory
            m_InvoiceNumber = Invoice
            m_IsInvoice = IsInvoice
            ' "New" is the sentinel invoice number; anything else is treated as the file name of a
            ' saved invoice.
            If m_InvoiceNumber = "New" Then
                m_InvoicePath = strCurrentProjectDirectory + "\Data\Lookup\eFees.xml"
                m_objInvoice.IsNew = True
                ClearForm()
                SetButtons()

                GetNewTemplate()
                GetDDM(0)
                GetInvoiceToEmail()
                GetInvoiceFromEmail()

                GetDDMInvoiceFrom(0)
                GetPayeeDDM(0)
                GetCurrencyDDM()
                GetBankDDM(0)
                GetLastUsed()

                GetMemberList()

                ' Each Load call fills a form-level DataTable that the next Populate call reads.
                ' Index 0 targets the correspondent grids and index 1 the third-party grids, so
                ' each Load must run before its Populate.
                LoadCorrespondFee()
                PopulatePaymentsToYou(0, m_dtCorrespondFee)

                LoadCorrespondDisbursments()
                PopulateDisbursements(0, m_dtCorrespondDisbursments)

                LoadThirdPartydFee()
                PopulatePaymentsToYou(1, m_dtThirdPartydFee)

                LoadThirdPartyDisbursments()
                PopulateDisbursements(1, m_dtThirdPartydDisburse)

                CheckButtons()
                CheckTab()
                FormatGrid()
                btnPrint.Enabled = False
                ' Runs after GetMemberList so that filling the member list cannot leave a
                ' recipient name or member address on the blank invoice.
                cmbInvToName.Text = String.Empty
                ClearMemberAddressForm()
                ' m_InvoiceNumber is "New" here, so SetZeroTofields does zero every total field.
                SetZeroTofields()
                m_IspageLoad = False


            Else
                'Read from existing xml file
                If m_IsInvoice Then
                    ' IsInvoice picks the folder. For invoice number "123" the path is
                    ' <project>\Data\Invoices\123.xml, or <project>\Data\Imports\123.xml when
                    ' IsInvoice is False.
                    m_InvoicePath = strCurrentProjectDirectory + "\Data\Invoices\" + m_InvoiceNumber + ".xml"

                Else
                    m_InvoicePath = strCurrentProjectDirectory + "\Data\Imports\" + m_InvoiceNumber + ".xml"
                End If

                lblFileLenght.Text = String.Empty
                btnAddress.Visible = False
                ' Clears the member fields and the invoice object's member properties before
                ' LoadInvoice repopulates them, so no values from a previously shown invoice
                ' survive.
                ClearMemberAddressForm()
                m_objInvoice.LoadInvoice(m_InvoicePath)
                GetInvoiceToEmail()
                GetInvoiceFromEmail()

                PopulateForm()
                ' The member's name, address and VAT are the loaded invoice's own; Save writes them back.
                m_membername = m_objInvoice.membername
                m_memberad1 = m_objInvoice.memberaddress1
                m_memberad2 = m_objInvoice.memberaddress2
                m_memberad3 = m_objInvoice.memberaddress3
                m_memberad4 = m_objInvoice.memberaddress4
                m_vat = m_objInvoice.memberVAT
                FormatGrid()
                CheckButtons()
                CheckTab()
                txtOtherInfoOptional.MaxLength = 2500
                btnPrint.Enabled = True

            End If

            ' Both branches give all four grids the same selection colours, so a selected cell
            ' shows black on WhiteSmoke.
            dgvCorresFees.DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            dgvCorresFees.DefaultCellStyle.SelectionForeColor = Color.Black
            dgvCorresDisburse.DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            dgvCorresDisburse.DefaultCellStyle.SelectionForeColor = Color.Black
            dgvThirdPartyPayments.DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            dgvThirdPartyPayments.DefaultCellStyle.SelectionForeColor = Color.Black
            dgvThirdPartyDisburse.DefaultCellStyle.SelectionBackColor = Color.WhiteSmoke
            dgvThirdPartyDisburse.DefaultCellStyle.SelectionForeColor = Color.Black


        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source + "->" & TypeName(Me) + "::initform", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Acts only for new invoices. Each Text = 0 assignment becomes the string "0". The
    ''' m_setzerotofields flag is True only while the fields are written, and it is back to False
    ''' before TotalSummary recomputes the summary.
    ''' </summary>
    Private Sub SetZeroTofields()
        If m_InvoiceNumber = "New" Then
            m_setzerotofields = True
            txtAmountPayable.Text = 0
            txtCorresTotalPay.Text = 0
            txtCorresTotalDisuburse.Text = 0
            txtCorresTotalTaxes.Text = 0
            txtThirdPartyTotalPay.Text = 0
            txtThirdPartyLocalTaxes.Text = 0
            txtThirdPartyTotalDisburse.Text = 0
            txtThirdPartyTotalTaxes.Text = 0
            txtSummaryTotalFees.Text = 0
            txtSummaryTotalDisburse.Text = 0
            txtSummaryTotalTaxes.Text = 0
            txtSummaryTotalThirdPartyFees.Text = 0
            txtSummaryTotalThirdPartyDisburse.Text = 0
            txtSummaryTotalThirdPartyTaxes.Text = 0
            m_setzerotofields = False
            TotalSummary()
        End If
    End Sub
    ''' <summary>
    ''' Clears three copies of the member details: the form's m_member fields and m_vat, the
    ''' MemberAddress sub-form controls, and the invoice object's invoiceto, address and VAT
    ''' properties.
    ''' </summary>
    Private Sub ClearMemberAddressForm()
        m_membername = String.Empty
        m_memberad1 = String.Empty
        m_memberad2 = String.Empty
        m_memberad3 = String.Empty
        m_memberad4 = String.Empty
        m_vat = String.Empty
        m_objInvoice.invoiceto = String.Empty
        m_objForm.MemberAddress.cmbTo.Text = String.Empty
        m_objForm.MemberAddress.txtAddress.Text = String.Empty
        m_objForm.MemberAddress.txtAddressLineOne.Text = String.Empty
        m_objForm.MemberAddress.txtAddressLineTwo.Text = String.Empty
        m_objForm.MemberAddress.txtAddressLineThree.Text = String.Empty
        m_objForm.MemberAddress.txtVatNumber.Text = String.Empty
        m_objInvoice.memberaddress1 = String.Empty
        m_objInvoice.memberaddress2 = String.Empty
        m_objInvoice.memberaddress3 = String.Empty
        m_objInvoice.memberaddress4 = String.Empty
        m_objInvoice.memberVAT = String.Empty
    End Sub
End Class
