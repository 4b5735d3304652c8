' Loads an invoice XML document into a flat set of fields, lets callers edit them through
' properties, and writes them back into the same XmlDocument before saving it to disk. LoadInvoice
' (through LoadInfo) or LoadNewInvoice must run first, because every save method edits existing
' nodes of m_invoiceXML in place and needs their elements and attributes to be present already.
' Save, SaveNew, SaveNewInvoiceNumber and SaveArchive all begin with SaveInfo; the first three
' then rebind two clsPayments helpers to the payments and thirdPartyPayments nodes before writing
' the file. TransformOldTONew rewrites an older file through an XSL stylesheet, and
' LoadInvoiceForTransform reads the root's version attribute into m_version. Private helpers
' re-raise errors through Err.Raise with their name appended to the source, while the public load
' and transform methods show a message box instead.
Imports Common
Imports System.Xml
Imports System.Xml.Xsl
Imports System.IO

Public Class clsInvoice

    ''' <summary>
    ''' Filled only by LoadInvoiceForTransform, as a DataSet view of the file used to read the
    ''' version; every other method works on m_invoiceXML.
    ''' </summary>
    Dim m_Mydata As DataSet
    ''' <summary>
    ''' Single working copy of the invoice: LoadInfo reads from it, SaveInfo and SaveNewInfo write
    ''' into it, and the save methods serialize it. XmlDocument.Load replaces its whole content, so
    ''' loading again discards unsaved edits.
    ''' </summary>
    Dim m_invoiceXML As New Xml.XmlDocument()
    ''' <summary>
    ''' Created anew at the start of each SaveInfo call and used there to format dates and numbers
    ''' for the XML.
    ''' </summary>
    Dim m_objLocalSetting As clsLocalSetting
    ''' <summary>
    ''' Two separate helpers, one for /invoice/payments and one for /invoice/thirdPartyPayments;
    ''' each save rebinds them with LoadXML before calling their Save.
    ''' </summary>
    Dim m_objPayment As New clsPayments
    Dim m_objThirdPartyPayment As New clsPayments
    Dim m_objGeneral As New clsGeneral
    ''' <summary>
    ''' Shared cursor reused by LoadInfo for every node it reads, so it holds whichever node was
    ''' selected last.
    ''' </summary>
    Dim objNode As Xml.XmlNode
    ''' <summary>
    ''' Path of the loaded file. LoadInvoice and LoadInvoiceForTransform set it; Save and
    ''' SaveArchive overwrite it, and SaveNewInvoiceNumber moves it to the archive.
    ''' </summary>
    Dim m_strPath As String
    Dim m_date As Date
    Dim m_coveredfrom As Date
    Dim m_coveredto As Date
    Dim m_invoicenumber As String
    ''' <summary>
    ''' Target number for SaveNewInvoiceNumber, which writes it into the invoiceNumber attribute and
    ''' uses it as the new file name; m_invoicenumber keeps the number read from the file.
    ''' </summary>
    Dim m_NEWinvoiceNumber As String
    Dim m_finalinvoice As Boolean
    ''' <summary>
    ''' SaveInfo writes this to the root archiveDate attribute, but LoadInfo never reads that
    ''' attribute, so the field keeps the Date default unless ArchiveDate is set.
    ''' </summary>
    Dim m_archiveDate As Date
    ''' <summary>
    ''' Trimmed version text from LoadInvoiceForTransform, or "1" when the attribute cannot be read.
    ''' </summary>
    Dim m_version As String
    Dim m_invoicetoID As String
    Dim m_invoicetoname As String
    Dim m_invoicetoclub As String
    Dim m_invoiceto As String
    Dim m_invoicetocontactname As String
    Dim m_invoicetoemail As String
    Dim m_invoicetoclubreference As String
    Dim m_invoicetoclubalias As String
    Dim m_invoicetoVAT As String
    Dim m_invoicetoaddress1 As String
    Dim m_invoicetoaddress2 As String
    Dim m_invoicetoaddress3 As String
    Dim m_invoicetoaddress4 As String
    Dim m_membername As String
    Dim m_memberVAT As String
    Dim m_memberaddress1 As String
    Dim m_memberaddress2 As String
    Dim m_memberaddress3 As String
    Dim m_memberaddress4 As String
    Dim m_invoicefrom As String
    Dim m_invoicefromaddress1 As String
    Dim m_invoicefromaddress2 As String
    Dim m_invoicefromaddress3 As String
    Dim m_invoicefromaddress4 As String
    Dim m_invoicefromcontactname As String
    Dim m_invoicefromemail As String
    Dim m_invoicefromtelephone As String
    Dim m_invoicefromfax As String
    Dim m_invoicefromclubref As String
    Dim m_vesselname As String
    Dim m_voyagenumber As String
    Dim m_incidentdate As Date
    Dim m_port As String
    Dim m_description As String
    Dim m_payeename As String
    Dim m_payeeaddress1 As String
    Dim m_payeeaddress2 As String
    Dim m_payeeaddress3 As String
    Dim m_payeeaddress4 As String
    Dim m_payeeregistration As String
    Dim m_payeeVAT As String
    Dim m_currency As String
    Dim m_accname As String
    Dim m_accnumber As String
    Dim m_accsort As String
    Dim m_accswift As String
    Dim m_bankname As String
    Dim m_bankaddress1 As String
    Dim m_bankaddress2 As String
    Dim m_bankaddress3 As String
    Dim m_bankaddress4 As String
    ''' <summary>
    ''' Totals from the invoiceSummary element: parsed with Val and converted to Decimal on load,
    ''' and formatted with ConvertNumericToISO on save.
    ''' </summary>
    Dim m_SummtotFee As Decimal
    Dim m_SummtotDisbursements As Decimal
    Dim m_SummtotTax As Decimal
    Dim m_SummTPtotFee As Decimal
    Dim m_SummTPtotDisbursements As Decimal
    Dim m_SummTPtotTax As Decimal
    Dim m_SummamountPayable As Decimal
    Dim m_totloctax As Decimal
    Dim m_totVAT As Decimal
    Dim m_totTax As Decimal
    Dim m_TPtotloctax As Decimal
    Dim m_TPtotVAT As Decimal
    Dim m_TPtotTax As Decimal
    Dim m_other As String

    Dim m_strFileName As String
    Dim m_strFileExtension As String
    Dim m_strFileData As String
    Dim m_bolIsNew As Boolean
    Dim m_IsInvoice As Boolean
    Dim m_bolInvoiceNumChange As Boolean

    ''' <summary>
    ''' Tax totals from the taxes child of /invoice/payments. They are Double because Val returns
    ''' Double, and the save methods pass them to the payment helper's Save.
    ''' </summary>
    Dim m_TotalLocalTax As Double
    Dim m_TotalVAT As Double
    Dim m_TotalTax As Double

    ''' <summary>
    ''' Third-party counterparts read from /invoice/thirdPartyPayments/taxes and passed to the
    ''' third-party helper on save.
    ''' </summary>
    Dim m_TPTotalLocalTax As Double
    Dim m_TPTotalVAT As Double
    Dim m_TPTotalTax As Double


    ''' <summary>
    ''' Filled by LoadInfo from the totalLocal attribute; a blank attribute loads as 0.
    ''' </summary>
    Public Property TotalLocalTax() As Double
        Get
            Return m_TotalLocalTax
        End Get
        Set(ByVal value As Double)
            m_TotalLocalTax = value
        End Set
    End Property

    Public Property TotalVAT() As Double

        Get
            Return m_TotalVAT
        End Get
        Set(ByVal value As Double)
            m_TotalVAT = value
        End Set
    End Property
    Public Property TotalTax() As Double

        Get
            Return m_TotalTax
        End Get
        Set(ByVal value As Double)
            m_TotalTax = value
        End Set
    End Property

    Public Property TPTotalLocalTax() As Double
        Get
            Return m_TPTotalLocalTax
        End Get
        Set(ByVal value As Double)
            m_TPTotalLocalTax = value
        End Set
    End Property

    Public Property TPTotalVAT() As Double

        Get
            Return m_TPTotalVAT
        End Get
        Set(ByVal value As Double)
            m_TPTotalVAT = value
        End Set
    End Property
    Public Property TPTotalTax() As Double

        Get
            Return m_TPTotalTax
        End Get
        Set(ByVal value As Double)
            m_TPTotalTax = value
        End Set
    End Property



    ''' <summary>
    ''' Must be set before SaveNewInvoiceNumber runs. For example, "INV-2" makes the file
    ''' Data\Invoices\INV-2.xml under the given project directory.
    ''' </summary>
    Public Property NEWinvoiceNumber() As String
        Get
            Return m_NEWinvoiceNumber
        End Get
        Set(ByVal value As String)
            m_NEWinvoiceNumber = value
        End Set
    End Property
    Public Property InvoiceNumChange() As Boolean
        Get
            Return m_bolInvoiceNumChange
        End Get
        Set(ByVal value As Boolean)
            m_bolInvoiceNumChange = value
        End Set
    End Property

    Public Property version() As Integer
        Get
            Return m_version
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property

    Public Property ArchiveDate() As Date
        Get
            Return m_archiveDate
        End Get
        Set(ByVal value As Date)
            m_archiveDate = value
        End Set
    End Property


    Public Property IsNew() As Boolean
        Get
            Return m_bolIsNew
        End Get
        Set(ByVal value As Boolean)
            m_bolIsNew = value
        End Set
    End Property

    Public Property SummtotFee() As Decimal
        Get
            Return m_SummtotFee
        End Get
        Set(ByVal value As Decimal)
            m_SummtotFee = value
        End Set
    End Property
    Public Property SummtotDisbursements() As Decimal
        Get
            Return m_SummtotDisbursements
        End Get
        Set(ByVal value As Decimal)
            m_SummtotDisbursements = value
        End Set
    End Property


    Public Property SummtotTax() As Decimal
        Get
            Return m_SummtotTax
        End Get
        Set(ByVal value As Decimal)
            m_SummtotTax = value
        End Set
    End Property
    Public Property SummTPtotFee() As Decimal

        Get
            Return m_SummTPtotFee
        End Get
        Set(ByVal value As Decimal)
            m_SummTPtotFee = value
        End Set
    End Property
    Public Property SummTPtotDisbursements() As Double

        Get
            Return m_SummTPtotDisbursements
        End Get
        Set(ByVal value As Double)
            m_SummTPtotDisbursements = value
        End Set
    End Property
    Public Property SummTPtotTax() As Double

        Get
            Return m_SummTPtotTax
        End Get
        Set(ByVal value As Double)
            m_SummTPtotTax = value
        End Set
    End Property
    Public Property SummamountPayable() As Double

        Get
            Return m_SummamountPayable
        End Get
        Set(ByVal value As Double)
            m_SummamountPayable = value
        End Set
    End Property

    Public Property membername() As String
        Get
            Return m_membername
        End Get
        Set(ByVal value As String)
            m_membername = value
        End Set
    End Property
    Public Property memberVAT() As String


        Get
            Return m_memberVAT
        End Get
        Set(ByVal value As String)
            m_memberVAT = value
        End Set
    End Property
    Public Property memberaddress1() As String


        Get
            Return m_memberaddress1
        End Get
        Set(ByVal value As String)
            m_memberaddress1 = value
        End Set
    End Property
    Public Property memberaddress2() As String


        Get
            Return m_memberaddress2
        End Get
        Set(ByVal value As String)
            m_memberaddress2 = value
        End Set
    End Property
    Public Property memberaddress3() As String

        Get
            Return m_memberaddress3
        End Get
        Set(ByVal value As String)
            m_memberaddress3 = value
        End Set
    End Property
    Public Property memberaddress4() As String


        Get
            Return m_memberaddress4
        End Get
        Set(ByVal value As String)
            m_memberaddress4 = value
        End Set
    End Property


    ''' <summary>
    ''' Loaded through Visual Basic's implicit string-to-Date conversion and saved through
    ''' ConvertDateToISO.
    ''' </summary>
    Public Property InvoiceDate() As Date


        Get
            Return m_date
        End Get
        Set(ByVal value As Date)
            m_date = value
        End Set
    End Property
    Public Property invoicenumber() As String


        Get
            Return m_invoicenumber
        End Get
        Set(ByVal value As String)
            m_invoicenumber = value
        End Set
    End Property


    Public Property coveredfrom() As Date


        Get
            Return m_coveredfrom
        End Get
        Set(ByVal value As Date)
            m_coveredfrom = value
        End Set
    End Property
    Public Property coveredto() As Date

        Get
            Return m_coveredto
        End Get
        Set(ByVal value As Date)
            m_coveredto = value
        End Set
    End Property
    ''' <summary>
    ''' Saved as lowercase "true" or "false"; on load the text is converted to Boolean implicitly,
    ''' and that conversion accepts both words.
    ''' </summary>
    Public Property finalinvoice() As Boolean

        Get
            Return m_finalinvoice
        End Get
        Set(ByVal value As Boolean)
            m_finalinvoice = value
        End Set
    End Property
    ''' <summary>
    ''' When True, Save overwrites the loaded file and SaveNewInvoiceNumber first moves it into
    ''' Data\Archive. When False, Save writes to the loaded path with "Imports" replaced by
    ''' "Invoices".
    ''' </summary>
    Public Property IsInvoice() As Boolean

        Get
            Return m_IsInvoice
        End Get
        Set(ByVal value As Boolean)
            m_IsInvoice = value
        End Set
    End Property
    Public Property invoicetoname() As String

        Get
            Return m_invoicetoname
        End Get
        Set(ByVal value As String)
            m_invoicetoname = value
        End Set
    End Property
    Public Property invoicetoemail() As String

        Get
            Return m_invoicetoemail
        End Get
        Set(ByVal value As String)
            m_invoicetoemail = value
        End Set
    End Property
    Public Property invoicetoclubreference() As String

        Get
            Return m_invoicetoclubreference
        End Get
        Set(ByVal value As String)
            m_invoicetoclubreference = value
        End Set
    End Property
    Public Property invoicetoclubalias() As String

        Get
            Return m_invoicetoclubalias
        End Get
        Set(ByVal value As String)
            m_invoicetoclubalias = value
        End Set
    End Property
    Public Property invoicetoVAT() As String

        Get
            Return m_invoicetoVAT
        End Get
        Set(ByVal value As String)
            m_invoicetoVAT = value
        End Set
    End Property
    Public Property invoicetocontactname() As String

        Get
            Return m_invoicetocontactname
        End Get
        Set(ByVal value As String)
            m_invoicetocontactname = value
        End Set
    End Property
    Public Property invoicetoclub() As String

        Get
            Return m_invoicetoclub
        End Get
        Set(ByVal value As String)
            m_invoicetoclub = value
        End Set
    End Property
    Public Property invoicetoID() As String

        Get
            Return m_invoicetoID
        End Get
        Set(ByVal value As String)
            m_invoicetoID = value
        End Set
    End Property

    Public Property invoiceto() As String
        Get
            Return m_invoiceto
        End Get
        Set(ByVal value As String)
            m_invoiceto = value
        End Set
    End Property
    Public Property invoicetoaddress1() As String

        Get
            Return m_invoicetoaddress1
        End Get
        Set(ByVal value As String)
            m_invoicetoaddress1 = value
        End Set
    End Property

    Public Property invoicetoaddress2() As String

        Get
            Return m_invoicetoaddress2
        End Get
        Set(ByVal value As String)
            m_invoicetoaddress2 = value
        End Set
    End Property
    Public Property invoicetoaddress3() As String
        Get
            Return m_invoicetoaddress3
        End Get
        Set(ByVal value As String)
            m_invoicetoaddress3 = value
        End Set
    End Property
    Public Property invoicetoaddress4() As String

        Get
            Return m_invoicetoaddress4
        End Get
        Set(ByVal value As String)
            m_invoicetoaddress4 = value
        End Set
    End Property
    Public Property invoicefrom() As String

        Get
            Return m_invoicefrom
        End Get
        Set(ByVal value As String)
            m_invoicefrom = value
        End Set
    End Property
    Public Property invoicefromaddress1() As String
        Get
            Return m_invoicefromaddress1
        End Get
        Set(ByVal value As String)
            m_invoicefromaddress1 = value
        End Set
    End Property
    Public Property invoicefromaddress2() As String
        Get
            Return m_invoicefromaddress2
        End Get
        Set(ByVal value As String)
            m_invoicefromaddress2 = value
        End Set
    End Property

    Public Property invoicefromaddress3() As String
        Get
            Return m_invoicefromaddress3
        End Get
        Set(ByVal value As String)
            m_invoicefromaddress3 = value
        End Set
    End Property
    Public Property invoicefromaddress4() As String


        Get
            Return m_invoicefromaddress4
        End Get
        Set(ByVal value As String)
            m_invoicefromaddress4 = value
        End Set
    End Property
    Public Property invoicefromcontactname() As String


        Get
            Return m_invoicefromcontactname
        End Get
        Set(ByVal value As String)
            m_invoicefromcontactname = value
        End Set
    End Property
    Public Property invoicefromemail() As String


        Get
            Return m_invoicefromemail
        End Get
        Set(ByVal value As String)
            m_invoicefromemail = value
        End Set
    End Property
    Public Property invoicefromtelephone() As String

        Get
            Return m_invoicefromtelephone
        End Get
        Set(ByVal value As String)
            m_invoicefromtelephone = value
        End Set
    End Property
    Public Property invoicefromfax() As String

        Get
            Return m_invoicefromfax
        End Get
        Set(ByVal value As String)
            m_invoicefromfax = value
        End Set
    End Property
    Public Property invoicefromclubref() As String

        Get
            Return m_invoicefromclubref
        End Get
        Set(ByVal value As String)
            m_invoicefromclubref = value
        End Set
    End Property
    Public Property vesselname() As String

        Get
            Return m_vesselname
        End Get
        Set(ByVal value As String)
            m_vesselname = value
        End Set
    End Property
    Public Property voyagenumber() As String


        Get
            Return m_voyagenumber
        End Get
        Set(ByVal value As String)
            m_voyagenumber = value
        End Set
    End Property
    Public Property incidentdate() As Date


        Get
            Return m_incidentdate
        End Get
        Set(ByVal value As Date)
            m_incidentdate = value
        End Set
    End Property

    Public Property port() As String

        Get
            Return m_port
        End Get
        Set(ByVal value As String)
            m_port = value
        End Set
    End Property
    Public Property Description() As String
        Get
            Return m_description
        End Get
        Set(ByVal value As String)
            m_description = value
        End Set
    End Property
    Public Property payeename() As String

        Get
            Return m_payeename
        End Get
        Set(ByVal value As String)
            m_payeename = value
        End Set
    End Property
    Public Property payeeaddress1() As String

        Get
            Return m_payeeaddress1
        End Get
        Set(ByVal value As String)
            m_payeeaddress1 = value
        End Set
    End Property
    Public Property payeeaddress2() As String

        Get
            Return m_payeeaddress2
        End Get
        Set(ByVal value As String)
            m_payeeaddress2 = value
        End Set
    End Property
    Public Property payeeaddress3() As String


        Get
            Return m_payeeaddress3
        End Get
        Set(ByVal value As String)
            m_payeeaddress3 = value
        End Set
    End Property
    Public Property payeeaddress4() As String

        Get
            Return m_payeeaddress4
        End Get
        Set(ByVal value As String)
            m_payeeaddress4 = value
        End Set
    End Property


    Public Property payeeregistration() As String

        Get
            Return m_payeeregistration
        End Get
        Set(ByVal value As String)
            m_payeeregistration = value
        End Set
    End Property
    Public Property payeeVAT() As String

        Get
            Return m_payeeVAT
        End Get
        Set(ByVal value As String)
            m_payeeVAT = value
        End Set
    End Property
    Public Property currency() As String

        Get
            Return m_currency
        End Get
        Set(ByVal value As String)
            m_currency = value
        End Set
    End Property
    Public Property accname() As String

        Get
            Return m_accname
        End Get
        Set(ByVal value As String)
            m_accname = value
        End Set
    End Property
    Public Property accnumber() As String

        Get
            Return m_accnumber
        End Get
        Set(ByVal value As String)
            m_accnumber = value
        End Set
    End Property
    Public Property accsort() As String

        Get
            Return m_accsort
        End Get
        Set(ByVal value As String)
            m_accsort = value
        End Set
    End Property
    Public Property accswift() As String

        Get
            Return m_accswift
        End Get
        Set(ByVal value As String)
            m_accswift = value
        End Set
    End Property
    Public Property bankname() As String

        Get
            Return m_bankname
        End Get
        Set(ByVal value As String)
            m_bankname = value
        End Set
    End Property
    Public Property bankaddress1() As String

        Get
            Return m_bankaddress1
        End Get
        Set(ByVal value As String)
            m_bankaddress1 = value
        End Set
    End Property
    Public Property bankaddress2() As String
        Get
            Return m_bankaddress2
        End Get
        Set(ByVal value As String)
            m_bankaddress2 = value
        End Set
    End Property
    Public Property bankaddress3() As String

        Get
            Return m_bankaddress3
        End Get
        Set(ByVal value As String)
            m_bankaddress3 = value
        End Set
    End Property
    Public Property bankaddress4() As String

        Get
            Return m_bankaddress4
        End Get
        Set(ByVal value As String)
            m_bankaddress4 = value
        End Set
    End Property
    Public Property totloctax() As Double
        Get
            Return m_totloctax
        End Get
        Set(ByVal value As Double)
            m_totloctax = value
        End Set
    End Property
    Public Property totVAT() As Double

        Get
            Return m_totVAT
        End Get
        Set(ByVal value As Double)
            m_totVAT = value
        End Set
    End Property
    Public Property tottax() As Double

        Get
            Return m_totTax
        End Get
        Set(ByVal value As Double)
            m_totTax = value
        End Set
    End Property


    Public Property TPtotloctax() As Double
        Get
            Return m_TPtotloctax
        End Get
        Set(ByVal value As Double)
            m_TPtotloctax = value
        End Set
    End Property
    Public Property TPtotVAT() As Double

        Get
            Return m_TPtotVAT
        End Get
        Set(ByVal value As Double)
            m_TPtotVAT = value
        End Set
    End Property
    Public Property TPtottax() As Double

        Get
            Return m_TPtotTax
        End Get
        Set(ByVal value As Double)
            m_TPtotTax = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the otherInformation text with real line feeds. LoadInfo turns the "&lt;br/&gt;"
    ''' markers in the file into line feeds, and SaveInfo turns them back.
    ''' </summary>
    Public Property other() As String
        Get
            Return m_other
        End Get
        Set(ByVal Value As String)
            m_other = Value
        End Set
    End Property
    ''' <summary>
    ''' These three only store values; AttachedXML reads columns with the same names from a
    ''' DataTable instead.
    ''' </summary>
    Public Property FileName() As String
        Get
            Return m_strFileName
        End Get
        Set(ByVal Value As String)
            m_strFileName = Value
        End Set
    End Property
    Public Property FileExtension() As String
        Get
            Return m_strFileExtension
        End Get
        Set(ByVal Value As String)
            m_strFileExtension = Value
        End Set
    End Property

    Public Property FileData() As String
        Get
            Return m_strFileData
        End Get
        Set(ByVal Value As String)
            m_strFileData = Value
        End Set
    End Property

    ''' <summary>
    ''' Copies every header, payee, bank, tax and summary value from the document into the fields,
    ''' one XPath node at a time. Each node and each named attribute must exist. A missing node
    ''' leaves objNode as Nothing, and a missing attribute makes GetNamedItem return Nothing; either
    ''' way the next .Value raises, and the Catch re-raises it. Fields assigned before the failure
    ''' keep their new values.
    ''' </summary>
    Private Sub LoadInfo(ByVal strpath As String)
        Try
            ' With no resolver, Load does not fetch any external DTD or entity that the file
            ' refers to.
            m_invoiceXML.XmlResolver = Nothing
            m_invoiceXML.Load(strpath)

            objNode = m_invoiceXML.SelectSingleNode("/invoice")
            With objNode.Attributes
                ' The string-to-Date here and the string-to-Boolean below convert implicitly on
                ' assignment; text that will not convert raises at that line.
                m_date = .GetNamedItem("date").Value

                m_invoicenumber = .GetNamedItem("invoiceNumber").Value

                m_coveredfrom = .GetNamedItem("coveredFrom").Value
                m_coveredto = .GetNamedItem("coveredTo").Value

                m_finalinvoice = .GetNamedItem("finalInvoice").Value

            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo")
            With objNode.Attributes
                m_invoicetoID = .GetNamedItem("ID").Value
                m_invoiceto = .GetNamedItem("to").Value
                m_invoicetoname = .GetNamedItem("name").Value
                m_invoicetocontactname = .GetNamedItem("contactName").Value
                m_invoicetoclubreference = .GetNamedItem("clubReference").Value
                m_invoicetoclubalias = .GetNamedItem("alias").Value
                m_invoicetoemail = .GetNamedItem("email").Value
                m_invoicetoVAT = .GetNamedItem("VATNumber").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo/address")
            With objNode.Attributes

                m_invoicetoaddress1 = .GetNamedItem("line1").Value
                m_invoicetoaddress2 = .GetNamedItem("line2").Value
                m_invoicetoaddress3 = .GetNamedItem("line3").Value
                m_invoicetoaddress4 = .GetNamedItem("line4").Value

            End With


            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo/member")
            With objNode.Attributes
                m_membername = .GetNamedItem("name").Value
                m_memberVAT = .GetNamedItem("VATNumber").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo/member/address")
            With objNode.Attributes
                m_memberaddress1 = .GetNamedItem("line1").Value
                m_memberaddress2 = .GetNamedItem("line2").Value
                m_memberaddress3 = .GetNamedItem("line3").Value
                m_memberaddress4 = .GetNamedItem("line4").Value
            End With


            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceFrom")
            With objNode.Attributes
                m_invoicefrom = .GetNamedItem("name").Value
                m_invoicefromcontactname = .GetNamedItem("contactName").Value
                m_invoicefromemail = .GetNamedItem("email").Value
                m_invoicefromtelephone = .GetNamedItem("telephone").Value
                m_invoicefromfax = .GetNamedItem("faxNo").Value
                m_invoicefromclubref = .GetNamedItem("clubReference").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceFrom/address")
            With objNode.Attributes
                m_invoicefromaddress1 = .GetNamedItem("line1").Value
                m_invoicefromaddress2 = .GetNamedItem("line2").Value
                m_invoicefromaddress3 = .GetNamedItem("line3").Value
                m_invoicefromaddress4 = .GetNamedItem("line4").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceInformation")
            With objNode.Attributes
                m_vesselname = .GetNamedItem("name").Value
                m_voyagenumber = .GetNamedItem("voyageNumber").Value
                m_incidentdate = .GetNamedItem("incidentDate").Value
                m_port = .GetNamedItem("dischargePort").Value
                m_description = .GetNamedItem("description").Value
                m_currency = .GetNamedItem("currency").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/payee")
            With objNode.Attributes
                m_payeename = .GetNamedItem("name").Value
                m_payeeregistration = .GetNamedItem("registration").Value
                m_payeeVAT = .GetNamedItem("VATNumber").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/payee/address")
            With objNode.Attributes
                m_payeeaddress1 = .GetNamedItem("line1").Value
                m_payeeaddress2 = .GetNamedItem("line2").Value
                m_payeeaddress3 = .GetNamedItem("line3").Value
                m_payeeaddress4 = .GetNamedItem("line4").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/remittanceInstructions/bank")
            With objNode.Attributes

                m_bankname = .GetNamedItem("name").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/remittanceInstructions/bank/address")
            With objNode.Attributes
                m_bankaddress1 = .GetNamedItem("line1").Value
                m_bankaddress2 = .GetNamedItem("line2").Value
                m_bankaddress3 = .GetNamedItem("line3").Value
                m_bankaddress4 = .GetNamedItem("line4").Value
            End With


            objNode = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/remittanceInstructions/account")
            With objNode.Attributes
                m_accname = .GetNamedItem("name").Value
                m_accnumber = .GetNamedItem("number").Value
                m_accsort = .GetNamedItem("sortCode").Value
                m_accswift = .GetNamedItem("swiftCode").Value
            End With

            objNode = m_invoiceXML.SelectSingleNode("/invoice/payments")
            ' Val reads the leading number with '.' as the decimal separator whatever the culture,
            ' and it stops at the first other character. For example, "12.50" gives 12.5 and ""
            ' gives 0, so a blank tax is not an error. A missing attribute still raises, because
            ' .Value is read from Nothing.
            m_TotalLocalTax = Val(objNode.SelectSingleNode("./taxes/@totalLocal").Value)
            m_TotalVAT = Val(objNode.SelectSingleNode("./taxes/@totalVAT").Value)
            m_TotalTax = Val(objNode.SelectSingleNode("./taxes/@total").Value)

            objNode = m_invoiceXML.SelectSingleNode("/invoice/thirdPartyPayments")
            m_TPTotalLocalTax = Val(objNode.SelectSingleNode("./taxes/@totalLocal").Value)
            m_TPTotalVAT = Val(objNode.SelectSingleNode("./taxes/@totalVAT").Value)
            m_TPTotalTax = Val(objNode.SelectSingleNode("./taxes/@total").Value)
            objNode = m_invoiceXML.SelectSingleNode("/invoice/invoiceSummary")
            With objNode.Attributes

                ' CDec turns the Double from Val into a Decimal; for example, "1234.5" becomes
                ' 1234.5D.
                m_SummtotFee = CDec(Val(.GetNamedItem("totalFee").Value))
                m_SummtotDisbursements = CDec(Val(.GetNamedItem("totalDisbursements").Value))
                m_SummtotTax = CDec(Val(.GetNamedItem("totalTaxes").Value))
                m_SummTPtotFee = CDec(Val(.GetNamedItem("totalThirdPartyFee").Value))
                m_SummTPtotDisbursements = CDec(Val(.GetNamedItem("totalThirdPartyDisbursements").Value))
                m_SummTPtotTax = CDec(Val(.GetNamedItem("totalThirdPartyTaxes").Value))

                m_SummamountPayable = CDec(Val(.GetNamedItem("amountPayable").Value))
            End With
            objNode = m_invoiceXML.SelectSingleNode("/invoice/otherInformation")
            ' InnerText joins all the text under the element and decodes escaped markup, so a
            ' stored &lt;br/&gt; comes back as the literal "<br/>".
            m_other = objNode.InnerText

            ' For example, "Line A<br/>Line B" becomes "Line A", a line feed, then "Line B";
            ' SaveInfo reverses this before writing.
            m_other = m_objGeneral.ReplaceText(m_other, "<br/>", vbLf)


        Catch objException As Exception
            ' Err has been filled from the caught exception, so this rethrows the same number and
            ' text with "->" plus the class name and "::LoadInfo" added to the source chain.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & "::LoadInfo", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Stores the path before loading, so a later Save or SaveArchive targets this file even if
    ''' loading failed partway. Errors are not passed on: the user sees a message box, and the
    ''' fields keep whatever LoadInfo had already set.
    ''' </summary>
    Public Sub LoadInvoice(ByVal strPath As String)
        Try
            m_strPath = strPath
            LoadInfo(strPath)
        Catch objException As Exception
            MsgBox("Unable to load invoice document (LoadInvoice) " & vbCrLf & strPath, MsgBoxStyle.OkOnly, "Validation")
        End Try
    End Sub

    ''' <summary>
    ''' Reads the file into a DataSet only to get the root's version attribute. ReadXml's schema
    ''' inference turns the invoice element into a table named "invoice" and makes its attributes
    ''' columns. If the file cannot be read or has no such table, Select on Nothing raises, and the
    ''' method shows a message box and returns False.
    ''' </summary>
    Public Function LoadInvoiceForTransform(ByVal strPath As String) As Boolean
        Try
            ' The result is set to True first and only the outer Catch changes it, so a missing
            ' version still counts as success.
            LoadInvoiceForTransform = True
            m_Mydata = New DataSet
            m_strPath = strPath
            m_Mydata.ReadXml(strPath)
            Dim rowInvoice() As DataRow = m_Mydata.Tables("invoice").Select()


            Try
                ' rowInvoice(0) is the root element's row. A missing version column, an empty row
                ' array or a null value all raise here and fall through to the default.
                Dim strVersion As String = rowInvoice(0)("version")

                m_version = strVersion.Trim()
            Catch objE As Exception
                m_version = "1"
            End Try

        Catch objException As Exception
            LoadInvoiceForTransform = False
            MsgBox("Unable to load invoice document (LoadInvoice) " & vbCrLf & strPath, MsgBoxStyle.OkOnly, "Validation")
        End Try
    End Function

    ''' <summary>
    ''' Only parses the file into m_invoiceXML. No field is filled and m_strPath is unchanged, so
    ''' everything SaveInfo later writes comes from properties the caller has set. SaveNew builds
    ''' its own target path and does not read m_strPath.
    ''' </summary>
    Public Sub LoadNewInvoice(ByVal strPath As String)

        Try
            m_invoiceXML.XmlResolver = Nothing
            m_invoiceXML.Load(strPath)

        Catch objException As Exception

            MsgBox("Unable to load invoice document (LoadNewInvoice) ", MsgBoxStyle.OkOnly, "Validation")
        End Try

    End Sub

    ''' <summary>
    ''' Reverse of LoadInfo: writes each field into the same attribute it was read from, using
    ''' clsLocalSetting to format dates and numbers. Only existing attributes are updated, so the
    ''' document must already carry every attribute named here; a missing one raises and is
    ''' re-raised with this method's name. When IsUpload is False, the AttachedFileDetails block is
    ''' also rebuilt from Attachedtable.
    ''' </summary>
    Private Sub SaveInfo(ByVal Attachedtable As DataTable, ByVal IsUpload As Boolean)
        Dim objRoot As Xml.XmlNode
        m_objLocalSetting = New clsLocalSetting
        Try
            objRoot = m_invoiceXML.SelectSingleNode("/invoice")
            With objRoot.Attributes

                .GetNamedItem("date").Value = m_objLocalSetting.ConvertDateToISO(m_date)
                .GetNamedItem("invoiceNumber").Value = m_invoicenumber

                .GetNamedItem("coveredFrom").Value = m_objLocalSetting.ConvertDateToISO(m_coveredfrom)
                .GetNamedItem("coveredTo").Value = m_objLocalSetting.ConvertDateToISO(m_coveredto)

                ' The lowercase words are the XML boolean form, which LoadInfo's implicit
                ' conversion reads back.
                .GetNamedItem("finalInvoice").Value = IIf(m_finalinvoice, "true", "false")
                ' Written on every save, even though LoadInfo never reads this attribute back.
                .GetNamedItem("archiveDate").Value = m_objLocalSetting.ConvertDateToISO(m_archiveDate)
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo")
            With objRoot.Attributes
                .GetNamedItem("ID").Value = m_invoicetoID
                .GetNamedItem("to").Value = m_invoiceto
                .GetNamedItem("name").Value = m_invoicetoname
                .GetNamedItem("contactName").Value = m_invoicetocontactname
                .GetNamedItem("clubReference").Value = m_invoicetoclubreference
                .GetNamedItem("alias").Value = m_invoicetoclubalias
                .GetNamedItem("email").Value = m_invoicetoemail
                .GetNamedItem("VATNumber").Value = m_invoicetoVAT
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo/address")
            With objRoot.Attributes
                .GetNamedItem("line1").Value = m_invoicetoaddress1
                .GetNamedItem("line2").Value = m_invoicetoaddress2
                .GetNamedItem("line3").Value = m_invoicetoaddress3
                .GetNamedItem("line4").Value = m_invoicetoaddress4

            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo/member")
            With objRoot.Attributes
                .GetNamedItem("name").Value = m_membername
                .GetNamedItem("VATNumber").Value = m_memberVAT

            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceTo/member/address")
            With objRoot.Attributes
                .GetNamedItem("line1").Value = m_memberaddress1
                .GetNamedItem("line2").Value = m_memberaddress2
                .GetNamedItem("line3").Value = m_memberaddress3
                .GetNamedItem("line4").Value = m_memberaddress4
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceFrom")
            With objRoot.Attributes
                .GetNamedItem("name").Value = m_invoicefrom
                .GetNamedItem("contactName").Value = m_invoicefromcontactname
                .GetNamedItem("email").Value = m_invoicefromemail
                .GetNamedItem("telephone").Value = m_invoicefromtelephone
                .GetNamedItem("faxNo").Value = m_invoicefromfax
                .GetNamedItem("clubReference").Value = m_invoicefromclubref
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceFrom/address")
            With objRoot.Attributes
                .GetNamedItem("line1").Value = m_invoicefromaddress1
                .GetNamedItem("line2").Value = m_invoicefromaddress2
                .GetNamedItem("line3").Value = m_invoicefromaddress3
                .GetNamedItem("line4").Value = m_invoicefromaddress4
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/header/invoiceInformation")
            With objRoot.Attributes
                .GetNamedItem("name").Value = m_vesselname
                .GetNamedItem("voyageNumber").Value = m_voyagenumber
                .GetNamedItem("incidentDate").Value = m_objLocalSetting.ConvertDateToISO(m_incidentdate)
                .GetNamedItem("dischargePort").Value = m_port
                .GetNamedItem("description").Value = m_description
                .GetNamedItem("currency").Value = m_currency
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/payee")
            With objRoot.Attributes
                .GetNamedItem("name").Value = m_payeename
                .GetNamedItem("registration").Value = m_payeeregistration
                .GetNamedItem("VATNumber").Value = m_payeeVAT
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/payee/address")
            With objRoot.Attributes
                .GetNamedItem("line1").Value = m_payeeaddress1
                .GetNamedItem("line2").Value = m_payeeaddress2
                .GetNamedItem("line3").Value = m_payeeaddress3
                .GetNamedItem("line4").Value = m_payeeaddress4
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/remittanceInstructions/bank")
            With objRoot.Attributes
                .GetNamedItem("name").Value = m_bankname


            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/remittanceInstructions/bank/address")
            With objRoot.Attributes
                .GetNamedItem("line1").Value = m_bankaddress1
                .GetNamedItem("line2").Value = m_bankaddress2
                .GetNamedItem("line3").Value = m_bankaddress3
                .GetNamedItem("line4").Value = m_bankaddress4
            End With

            objRoot = m_invoiceXML.SelectSingleNode("/invoice/payeeDetails/remittanceInstructions/account")
            With objRoot.Attributes
                .GetNamedItem("name").Value = m_accname
                .GetNamedItem("number").Value = m_accnumber
                .GetNamedItem("sortCode").Value = m_accsort
                .GetNamedItem("swiftCode").Value = m_accswift
            End With


            ' LoadInfo reads these values back with Val, which only understands '.' as the decimal
            ' separator. ConvertNumericToISO must therefore produce '.' for the totals to
            ' round-trip.
            objRoot = m_invoiceXML.SelectSingleNode("/invoice/invoiceSummary")
            With objRoot.Attributes

                .GetNamedItem("totalFee").Value = m_objLocalSetting.ConvertNumericToISO(m_SummtotFee)
                .GetNamedItem("totalDisbursements").Value = m_objLocalSetting.ConvertNumericToISO(m_SummtotDisbursements)
                .GetNamedItem("totalTaxes").Value = m_objLocalSetting.ConvertNumericToISO(m_SummtotTax)
                .GetNamedItem("totalThirdPartyFee").Value = m_objLocalSetting.ConvertNumericToISO(m_SummTPtotFee)
                .GetNamedItem("totalThirdPartyDisbursements").Value = m_objLocalSetting.ConvertNumericToISO(m_SummTPtotDisbursements)
                .GetNamedItem("totalThirdPartyTaxes").Value = m_objLocalSetting.ConvertNumericToISO(m_SummTPtotTax)
                .GetNamedItem("amountPayable").Value = m_objLocalSetting.ConvertNumericToISO(m_SummamountPayable)
            End With
            objRoot = m_invoiceXML.SelectSingleNode("/invoice/otherInformation")
            ' Line feeds are stored as the marker "<br/>", and LoadInfo calls ReplaceText with the
            ' arguments swapped. Assigning InnerText escapes markup, so the marker is kept as text
            ' (&lt;br/&gt; in the file), not as an element.
            objRoot.InnerText = m_objGeneral.ReplaceText(m_other, vbLf, "<br/>")


            ' Normal saves rebuild the attachment list every time. SaveArchive passes True, which
            ' leaves the stored block as it is.
            If IsUpload = False Then
                Dim AttachedXMLDoc As New XmlDocument
                AttachedXMLDoc.LoadXml(AttachedXML(Attachedtable))
                Dim XMLAttached As System.Xml.XmlNode = AttachedXMLDoc.SelectSingleNode("AttachedFileDetails")
                objRoot = m_invoiceXML.SelectSingleNode("/invoice")

                ' Only the root's last child is checked. A previous save always leaves the block
                ' last, so the old one is replaced; an AttachedFileDetails element anywhere else
                ' would stay, and a second one would be added.
                Dim nodecount As Integer = objRoot.ChildNodes.Count - 1
                If objRoot.ChildNodes(nodecount).Name = "AttachedFileDetails" Then
                    objRoot.RemoveChild(objRoot.ChildNodes(nodecount))
                End If
                ' The block was built in a different XmlDocument, and nodes cannot be inserted
                ' across documents directly. Its XML is therefore re-parsed into a fragment owned
                ' by m_invoiceXML.
                Dim attNode As System.Xml.XmlDocumentFragment = m_invoiceXML.CreateDocumentFragment()
                attNode.InnerXml = XMLAttached.OuterXml
                objRoot = m_invoiceXML.DocumentElement
                ' Inserting a fragment inserts its children, so the AttachedFileDetails element
                ' becomes the root's new last child.
                objRoot.InsertAfter(attNode, objRoot.LastChild)
            End If


        Catch objException As Exception
            Err.Raise(Err.Number, Err.Source & "->::SaveInfo", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Serializes the table to an AttachedFileDetails element with one File element per row. Each
    ''' File carries Name, Extension and Data attributes taken from the FileName, FileExtension and
    ''' FileData columns, which must exist or Item raises. An empty table gives an empty
    ''' AttachedFileDetails element, which SaveInfo still inserts, so it clears the previous list.
    ''' </summary>
    Public Function AttachedXML(ByVal table As DataTable) As String
        Try

            Dim ix As Integer
            Dim newelement As System.Xml.XmlElement
            Dim newDoc As XmlDocument

            newDoc = New XmlDocument()
            newDoc.LoadXml("<AttachedFileDetails/>")
            For ix = 0 To table.Rows.Count - 1
                newelement = newDoc.CreateElement("File")
                newelement.SetAttribute("Name", table.Rows(ix).Item("FileName").ToString())
                newelement.SetAttribute("Extension", table.Rows(ix).Item("FileExtension").ToString())
                ' SetAttribute escapes quotes, ampersands and angle brackets, so any column text
                ' is stored intact; DBNull cells become empty strings through ToString.
                newelement.SetAttribute("Data", table.Rows(ix).Item("FileData").ToString())
                newDoc.DocumentElement.AppendChild(newelement)
            Next ix
            AttachedXML = newDoc.OuterXml
        Catch objE As Exception
            ' Err.Raise throws straight after this line, so the empty string never reaches a
            ' caller.
            AttachedXML = ""
            Err.Raise(Err.Number, Err.Source & "->::AttachedXML", Err.Description)
        End Try

    End Function

    ''' <summary>
    ''' Renumbers the invoice: it updates the document as Save does, archives the old file when
    ''' IsInvoice is True, stamps m_NEWinvoiceNumber into the root, and saves to Data\Invoices under
    ''' the new number. SaveInfo first writes m_invoicenumber, and SaveNewInfo then overwrites the
    ''' same attribute, so the new number is the one saved.
    ''' </summary>
    Public Sub SaveNewInvoiceNumber(ByVal Attachedtable As DataTable, ByVal strCurrentProjectDirectory As String, ByVal FeesTable As DataTable, ByVal DisbursementsTable As DataTable, ByVal ThirdPartyFees As DataTable, ByVal ThirdPartyDisburse As DataTable)

        Try
            SaveInfo(Attachedtable, False)
            m_objPayment.LoadXML(m_invoiceXML.SelectSingleNode("/invoice/payments"))
            ' The helper receives the tax totals in the order local, total, VAT, which differs
            ' from the order of the field declarations; the same order is used in every save
            ' method.
            m_objPayment.Save(FeesTable, DisbursementsTable, m_TotalLocalTax, m_TotalTax, m_TotalVAT)
            m_objThirdPartyPayment.LoadXML(m_invoiceXML.SelectSingleNode("/invoice/thirdPartyPayments"))
            m_objThirdPartyPayment.Save(ThirdPartyFees, ThirdPartyDisburse, m_TPTotalLocalTax, m_TPTotalTax, m_TPTotalVAT)

            ' The old file is moved before the renumbered copy is written. If the later save
            ' fails, the old file is already in Data\Archive and nothing exists under the new
            ' number.
            If m_IsInvoice = True Then
                RecycleFile(m_strPath, strCurrentProjectDirectory)
            End If
            SaveNewInfo()
            m_invoiceXML.Save(strCurrentProjectDirectory & "\Data\Invoices\" & m_NEWinvoiceNumber & ".xml")
        Catch objException As Exception
            Err.Raise(Err.Number, Err.Source & "->::SaveNewInvoiceNumber", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Moves sFile into Data\Archive under the project directory, keeping its file name. File.Move
    ''' does not overwrite, so an archive copy with the same name is deleted first. Any IO failure
    ''' is re-raised to the caller.
    ''' </summary>
    Public Sub RecycleFile(ByVal sFile As String, ByVal strCurrentProjectDirectory As String)
        Try
            Dim CurrentFileName As String
            CurrentFileName = Path.GetFileName(sFile)
            Dim fileArchive As FileInfo
            fileArchive = New FileInfo(strCurrentProjectDirectory & "\Data\Archive\" & CurrentFileName)
            If fileArchive.Exists = False Then
                File.Move(sFile, strCurrentProjectDirectory & "\Data\Archive\" & CurrentFileName)
            Else
                File.Delete(strCurrentProjectDirectory & "\Data\Archive\" & CurrentFileName)
                File.Move(sFile, strCurrentProjectDirectory & "\Data\Archive\" & CurrentFileName)
                File.Delete(sFile)
            End If
        Catch objException As Exception
            Err.Raise(Err.Number, Err.Source & "->::SaveNewInvoiceNumber", Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Writes only invoiceNumber and relies on SaveInfo having already written every other
    ''' attribute.
    ''' </summary>
    Private Sub SaveNewInfo()
        Dim objRoot As Xml.XmlNode

        Try
            objRoot = m_invoiceXML.SelectSingleNode("/invoice")
            With objRoot.Attributes

                .GetNamedItem("invoiceNumber").Value = m_NEWinvoiceNumber
            End With
        Catch objException As Exception
            Err.Raise(Err.Number, Err.Source & "->::SaveNewInfo", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Updates the loaded document from the fields and payment tables and writes it back. Both
    ''' payment helpers run before the write, so any changes they make to their nodes are in the
    ''' saved file.
    ''' </summary>
    Public Sub Save(ByVal Attachedtable As DataTable, ByVal FeesTable As DataTable, ByVal DisbursementsTable As DataTable, ByVal ThirdPartyFees As DataTable, ByVal ThirdPartyDisburse As DataTable)


        Try
            SaveInfo(Attachedtable, False)
            m_objPayment.LoadXML(m_invoiceXML.SelectSingleNode("/invoice/payments"))
            m_objPayment.Save(FeesTable, DisbursementsTable, m_TotalLocalTax, m_TotalTax, m_TotalVAT)
            m_objThirdPartyPayment.LoadXML(m_invoiceXML.SelectSingleNode("/invoice/thirdPartyPayments"))
            m_objThirdPartyPayment.Save(ThirdPartyFees, ThirdPartyDisburse, m_TPTotalLocalTax, m_TPTotalTax, m_TPTotalVAT)

            If IsInvoice = True Then
                m_invoiceXML.Save(m_strPath)
            Else
                ' String.Replace changes every case-sensitive occurrence. For example,
                ' C:\Proj\Data\Imports\A1.xml becomes C:\Proj\Data\Invoices\A1.xml, while a path
                ' without "Imports" stays the same and the source file is overwritten.
                Dim strPathInvoice As String = m_strPath.Replace("Imports", "Invoices")
                m_invoiceXML.Save(strPathInvoice)
            End If



        Catch objException As Exception
            Err.Raise(Err.Number, Err.Source & "->::Save", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Works like Save, but the target is always Data\Invoices\&lt;invoice number&gt;.xml under
    ''' projectDirectory, and m_strPath is not used. An invoice number with characters not allowed
    ''' in file names makes the final write raise.
    ''' </summary>
    Public Sub SaveNew(ByVal table As DataTable, ByVal projectDirectory As String, ByVal FeesTable As DataTable, ByVal DisbursementsTable As DataTable, ByVal ThirdPartyFees As DataTable, ByVal ThirdPartyDisburse As DataTable)


        Try
            SaveInfo(table, False)
            m_objPayment.LoadXML(m_invoiceXML.SelectSingleNode("/invoice/payments"))
            m_objPayment.Save(FeesTable, DisbursementsTable, m_TotalLocalTax, m_TotalTax, m_TotalVAT)
            m_objThirdPartyPayment.LoadXML(m_invoiceXML.SelectSingleNode("/invoice/thirdPartyPayments"))
            m_objThirdPartyPayment.Save(ThirdPartyFees, ThirdPartyDisburse, m_TPTotalLocalTax, m_TPTotalTax, m_TPTotalVAT)
            m_invoiceXML.Save(projectDirectory & "\Data\Invoices\" & m_invoicenumber & ".xml")

        Catch objException As Exception
            Err.Raise(Err.Number, Err.Source & "->::SaveNew", Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Rewrites the file in place using the stylesheet Data\Lookup\V0-V2.xsl under the project
    ''' folder. The output goes to a temporary file and is copied over the original only after the
    ''' transform succeeds. A failure therefore leaves the original as it was, shows a message box
    ''' and returns False.
    ''' </summary>
    Public Function TransformOldTONew(ByVal strInvPath As String, ByVal Currentprojectfolder As String) As Boolean

        Try
            Dim strXSLPath As String

            strXSLPath = Currentprojectfolder & "\Data\Lookup\V0-V2.xsl"


            Dim tempXMLFilePath As String

            ' GetTempFileName returns a full path and creates an empty file there. Path.Combine
            ' returns its second argument when that argument is rooted, so the output is that name
            ' plus ".xml", a separate file beside the empty one.
            tempXMLFilePath = Path.Combine(Path.GetTempPath(), Path.GetTempFileName() & ".xml")
            Dim xslTranInvoice As XslCompiledTransform

            xslTranInvoice = New XslCompiledTransform()

            xslTranInvoice.Load(strXSLPath)
            xslTranInvoice.Transform(strInvPath, tempXMLFilePath)
            ' Overwrite is True because the target is the original invoice, which is being
            ' replaced.
            File.Copy(tempXMLFilePath, strInvPath, True)
            Return True
        Catch objException As Exception
            MsgBox("Unable to transform invoice document to latest format(TransformOldTONew)" & strInvPath, MsgBoxStyle.OkOnly, "Validation")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the field values back to the loaded file without touching payments or attachments;
    ''' the empty table is never read because IsUpload is True. There is no handler here, so errors
    ''' from SaveInfo or the write go straight to the caller.
    ''' </summary>
    Public Sub SaveArchive()
        Dim dataTable As DataTable = New DataTable

        SaveInfo(dataTable, True)

        m_invoiceXML.Save(m_strPath)

    End Sub

End Class
