' Designer half of the fees form: it declares the form's controls as WithEvents fields and keeps
' the form's private invoice state in plain fields. Dispose releases the designer's component
' container only during explicit disposal, then passes control to the base form. Every field here
' starts at its type's default until something assigns it: Nothing for strings and documents,
' False for flags.
Imports System
Imports System.Data
Imports System.Object
Imports System.Array
Imports System.Xml
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmFees
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing is False when the finalizer calls this, and other managed objects may already
        ' be gone then, so the container is touched only on explicit disposal. The Nothing check
        ' covers a form whose designer created no container-owned components.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This runs in both cases, so the base Form still frees its window handle and child
        ' controls even when the container was skipped.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class subscribe with Handles clauses. If a field is later
    ''' reassigned, those handlers move to the new object.
    ''' </summary>
    Friend WithEvents dgvCorresFees As System.Windows.Forms.DataGridView
    Friend WithEvents txtIDHidden As System.Windows.Forms.TextBox
    Friend WithEvents FileDiagAttached As System.Windows.Forms.OpenFileDialog
    Friend WithEvents tooltip As System.Windows.Forms.ToolTip
    Friend WithEvents lblFileSize As System.Windows.Forms.Label
    Friend WithEvents lblFileLenght As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents lblIncidentDate As System.Windows.Forms.Label
    Friend WithEvents lblPlaceOfIncident As System.Windows.Forms.Label
    Friend WithEvents lblVoyageNumber As System.Windows.Forms.Label
    Friend WithEvents lblAnd As System.Windows.Forms.Label
    Friend WithEvents lblVesselName As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' These inputs are plain TextBoxes, so every value read from them is a String with no type or
    ''' format checks at this level. A date entered here is therefore free text until something
    ''' parses it.
    ''' </summary>
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents txtInvoiceNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtPeriodCovered As System.Windows.Forms.TextBox
    Friend WithEvents txtTo As System.Windows.Forms.TextBox
    Friend WithEvents txtOtherInfoOptional As System.Windows.Forms.TextBox
    Friend WithEvents txtInvToAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvToAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvToAddressLine3 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvToAddressLine4 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvToEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtInvToClubRef As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromAddressLine3 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromAddressLine4 As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromTel As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromFax As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtInvFromReference As System.Windows.Forms.TextBox
    Friend WithEvents txtVesselName As System.Windows.Forms.TextBox
    Friend WithEvents txtIncDate As System.Windows.Forms.TextBox
    Friend WithEvents txtVoyageNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtIncPlace As System.Windows.Forms.TextBox
    Friend WithEvents txtDescription As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeAddressLine3 As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeAddressLine4 As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeAddressLine5 As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeRegistration As System.Windows.Forms.TextBox
    Friend WithEvents txtPayeeVATNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitBank As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitAddressLine1 As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitAddressLine2 As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitAddressLine3 As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitAddressLine4 As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitAccNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitSortCode As System.Windows.Forms.TextBox
    Friend WithEvents txtRemitSwift As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Two separately named invoice-number strings are kept. They are independent fields, so
    ''' setting one leaves the other unchanged.
    ''' </summary>
    Private m_strInvoiceNumber As String
    Private m_InvoiceNumber As String
    Private m_InvoicePath As String
    ''' <summary>
    ''' One declaration covers five fields. In VB, every name listed before As String gets the
    ''' String type, so all five are Strings and each starts as Nothing.
    ''' </summary>
    Private m_membername, m_memberad1, m_memberad2, m_memberad3, m_memberad4 As String
    ''' <summary>
    ''' Like the other Boolean fields, this flag is False on construction until something sets it.
    ''' </summary>
    Private m_setzerotofields As Boolean
    Private m_vat As String
    Private m_IsThirdPartyPaymentCount As Boolean
    Private m_IsCorresFeesCount As Boolean
    Private m_IsThirdPartyDisburseCount As Boolean
    ''' <summary>
    ''' These are two separate XmlDocument references. Both are Nothing until assigned, so any
    ''' member access before assignment throws NullReferenceException.
    ''' </summary>
    Private mInvoiceXML As XmlDocument
    Private m_objXMLDoc As XmlDocument
    Private m_strCurrentProjectDirectory As String
    ''' <summary>
    ''' Both flags start False when the form is constructed, before Load runs.
    ''' </summary>
    Private m_IsInvoice As Boolean
    Private m_IspageLoad As Boolean
End Class
