' Imports invoices into the project's Data\Imports folder from either an XML invoice file or a
' pipe-delimited text file chosen on this form. XML input goes straight to TransformXML.
' TransformXML checks each invoice's dates, writes the chosen currency into the stylesheet under
' Data\Lookup, transforms the file and saves one XML file per invoice. Text input first passes
' through ConvertCSVtoXML, ConvertFileToRawXml and ConvertCsvFile, which group rows by
' INVOICE_NUMBER and hand each invoice to ConvertToLedesXML; that method fills LedesTemplate.xml
' by fixed child positions through UpdateNewLedesXML or UpdateLedesBXML, and the merged result is
' saved to a temp file that TransformXML then handles like XML input. initForm must run before any
' import, because every lookup, template and output path is built from the project folder it
' stores.
Imports System.IO
Imports System.Xml.Xsl
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Xml.XPath
Imports Microsoft.VisualBasic.FileIO

Public Class frmImport
    ''' <summary>
    ''' Folder shown in the file box, and the file box's fallback when the dialog returns no file;
    ''' initForm sets it to the project folder.
    ''' </summary>
    Dim m_strLedesFilePath As String
    ''' <summary>
    ''' File name under Data\Lookup whose currency table FillCurrency reads into the currency combo.
    ''' </summary>
    Dim m_strSystemRefData As String = "SystemRefData.xml"
    ''' <summary>
    ''' Stylesheet name under Data\Lookup. TransformXML rewrites this file on disk with the chosen
    ''' currency before loading it, so the last currency used stays in the file between runs.
    ''' </summary>
    Dim m_LedesXSL As String = "LedesTransformation.xsl"
    Private m_refDoc As XmlDocument
    ''' <summary>
    ''' Copied from the file box at the start of each import and shown only in the detailed
    ''' parse-error messages.
    ''' </summary>
    Dim m_strLedesFile As String
    ''' <summary>
    ''' Root of every Data\Lookup and Data\Imports path built below; it stays Nothing until initForm
    ''' runs.
    ''' </summary>
    Dim m_strCurrentProjectDirectory As String
    ''' <summary>
    ''' Fee and expense slot counts set by ConvertToLedesXML and passed on to the Update methods;
    ''' they are held as strings and converted back to Integer at those calls.
    ''' </summary>
    Dim m_FeenodeCount As String
    Dim m_ExpenseNodeCount As String
    Public Property RefDataXMLDoc() As XmlDocument
        Get
            Return m_refDoc
        End Get
        Set(ByVal Value As XmlDocument)
            m_refDoc = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the file dialog with a filter that matches the chosen radio button, then puts the
    ''' picked path, or the default folder on cancel, into the file box.
    ''' </summary>
    Private Sub btnLedesFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLedesFile.Click

        ofdgfile.InitialDirectory = m_strLedesFilePath
        ofdgfile.FileName = String.Empty

        ofdgfile.Reset()
        If rbtCsv.Checked = True Then
            ofdgfile.DefaultExt = "Text|*.CSV;*.txt"
            ofdgfile.Filter = "Text|*.CSV;*.txt|All Files|*.*"
        Else
            ofdgfile.DefaultExt = "XML|*.XML"
            ofdgfile.Filter = "XML|*.XML"
        End If
        ' The dialog result is not read. A cancel leaves FileName empty, and the next test turns
        ' that into the default folder.
        ofdgfile.ShowDialog()

        If ofdgfile.FileName = String.Empty Then
            txtLedesFile.Text = m_strLedesFilePath
        Else
            txtLedesFile.Text = ofdgfile.FileName
        End If
        ' Only the endings .xml, .XML and .csv enable Import, compared case-sensitively, so a
        ' picked .txt or .CSV file leaves the button as it was; nothing here disables it again.
        If txtLedesFile.Text.EndsWith(".xml") = True Or txtLedesFile.Text.EndsWith(".XML") = True Or txtLedesFile.Text.EndsWith(".csv") = True Then
            btnImport.Enabled = True
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes the form through m_objForm.Import rather than through Me.
        m_objForm.Import.Close()
    End Sub

    ''' <summary>
    ''' Prepares the form for one project: stores the project folder used by every later path, then
    ''' fills and preselects the currency list. It has to run before btnImport_Click.
    ''' </summary>
    Public Sub initForm(ByVal CurrentProjectDirectory As String)
        Dim currencyValue As String

        m_strCurrentProjectDirectory = CurrentProjectDirectory
        m_strLedesFilePath = m_strCurrentProjectDirectory
        txtLedesFile.Text = m_strLedesFilePath
        FillCurrency(cmbInvoiceCurrency, m_strCurrentProjectDirectory)
        ' Reads the last used currency from the reference data. GetCurrencyValue throws if that
        ' node is missing, and initForm does not catch the error.
        currencyValue = GetCurrencyValue(m_strCurrentProjectDirectory)
        If currencyValue <> String.Empty Then
            cmbInvoiceCurrency.Text = currencyValue
        Else
            ' Index 0 is the blank entry FillCurrency inserts, so index 1 is the first currency
            ' from the reference file. When there are no currency rows this index is out of range
            ' and throws.
            cmbInvoiceCurrency.SelectedIndex = 1
        End If

    End Sub
    ''' <summary>
    ''' Fills the combo from the currency table of SystemRefData.xml, with a blank first entry. Each
    ''' item reads "text (pkid)", and btnImport_Click parses the part in parentheses back out, so
    ''' the item format and that parsing must change together.
    ''' </summary>
    Private Sub FillCurrency(ByVal ctl As ComboBox, ByVal CurrentProjectDirectory As String)
        Dim ds As New DataSet
        Dim rStates As DataRow()
        Dim k As Integer
        ctl.Items.Clear()
        ds.ReadXml(CurrentProjectDirectory & "\Data\Lookup\" & m_strSystemRefData)
        ' Select() with no filter returns every row. A file with no currency table makes
        ' Tables("currency") Nothing, and this line throws.
        rStates = ds.Tables("currency").Select()

        ' The blank entry lets the user pick no currency, which btnImport_Click turns into "???".
        ctl.Items.Insert(0, "")
        For k = 0 To rStates.GetUpperBound(0)
            ctl.Items.Add(rStates(k)("currency_Text") & " (" & rStates(k)("pkid") & ")")
        Next k

    End Sub
    ''' <summary>
    ''' Runs one import. It reads the currency code from the combo, checks that the file exists,
    ''' then sends XML files to TransformXML and sends text files through ConvertCSVtoXML first. On
    ''' success the main form's grids are reloaded and this form closes; on a failed transform the
    ''' form closes without a reload.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Dim bTransformXML As Boolean = False
        ' Any exception ends the click with a message from the Catch below, and the form stays
        ' open.
        Try
            m_strLedesFile = txtLedesFile.Text
            Dim CurrencyValue As String
            Dim currencystartpos As Integer
            CurrencyValue = cmbInvoiceCurrency.Text
            If CurrencyValue = String.Empty Then
                ' With no currency picked, the stylesheet gets this placeholder as its currency
                ' attribute.
                CurrencyValue = "???"
            Else
                ' Keeps the text from the first "(" and strips every parenthesis: "Abc (7)" gives
                ' "7", and "A (B) x" gives "B x". Text without "(" makes Substring(-1) throw,
                ' which ends the click with the message below.
                currencystartpos = CurrencyValue.IndexOf("(")
                CurrencyValue = CurrencyValue.Substring(currencystartpos)
                CurrencyValue = CurrencyValue.Replace("(", "")
                CurrencyValue = CurrencyValue.Replace(")", "")
                CurrencyValue = CurrencyValue.Trim()
            End If
            ' The file checks come after the currency parse, so a currency text without "(" fails
            ' with the general message even when the file name is also wrong.
            If txtLedesFile.Text.Trim = "" Then
                MessageBox.Show("Enter the filename!", "File Name Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            ElseIf Not (System.IO.File.Exists(txtLedesFile.Text)) Then
                MessageBox.Show("Enter the correct file name!", "File Name Error", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The radio buttons pick the route, and frmImport_Load checks the text-file one first.
            If Me.rbtXml.Checked Then
                bTransformXML = TransformXML(txtLedesFile.Text, CurrencyValue)
                ' TransformXML shows its own message before it returns False, so this branch only
                ' closes the form. Invoices saved before a later failure stay on disk.
                If bTransformXML = False Then
                    m_objForm.Import.Close()
                    Exit Sub
                End If
                ' Both grids are reloaded only after a successful transform, just before the form
                ' closes.
                My.Forms.frmMain.LoadImportGrid()
                My.Forms.frmMain.LoadInvoiceGrid()
                m_objForm.Import.Close()
            ElseIf Me.rbtCsv.Checked Then
                Dim ConvertedCSVtoXMLPath As String = ConvertCSVtoXML(txtLedesFile.Text)
                ' ConvertCSVtoXML returns a temp path, Nothing after a failed amount check, or
                ' "Error" after an exception. In VB, Nothing compares equal to String.Empty, so
                ' both failure results become "Error", the transform is skipped and bTransformXML
                ' stays False.
                If ConvertedCSVtoXMLPath = String.Empty Then
                    ConvertedCSVtoXMLPath = "Error"
                End If
                If ConvertedCSVtoXMLPath <> "Error" Then
                    bTransformXML = TransformXML(ConvertedCSVtoXMLPath, CurrencyValue)
                End If
                If bTransformXML = False Then
                    m_objForm.Import.Close()
                    Exit Sub
                End If
                My.Forms.frmMain.LoadImportGrid()
                My.Forms.frmMain.LoadInvoiceGrid()
                m_objForm.Import.Close()
            End If


        Catch ex As Exception
            ' TransformXML and ConvertCSVtoXML catch and report their own errors, so this Catch
            ' handles failures such as the currency parse or the grid reloads.
            m_objCommon.General.ReportError("An error occured while importing the Ledes file.")
        End Try

    End Sub

    ''' <summary>
    ''' Validates, transforms and saves the invoices in sourceXML, and returns True when the whole
    ''' run gets through. Every invoice's dates are checked first, so a bad date stops the run
    ''' before any file is written. Then the currency is written into the stylesheet, the file is
    ''' transformed into a temp file, and each resulting invoice is retotalled and saved through
    ''' WriteXML.
    ''' </summary>
    Public Function TransformXML(ByVal sourceXML As String, ByVal currencyValue As String) As Boolean

        ' GetTempFileName already returns a full path and creates an empty file there.
        ' Path.Combine returns its second argument when that argument is rooted, so the output
        ' goes to that name plus ".xml", beside the empty file.
        Dim CreateSecPath As String = IO.Path.Combine(IO.Path.GetTempPath, _
                     IO.Path.GetTempFileName + ".xml")
        Dim Strsuccess As String = String.Empty
        Dim sLedesFile As String
        Dim templatePath As String
        Dim xpathnav As XPathDocument
        Dim AdjustxmlDoc As XmlDocument
        Dim xslTransform As Xsl.XslCompiledTransform
        Dim writer As XmlTextWriter
        Dim xslPath As String
        Dim dateValidation As Boolean
        Dim invoiceDateNode As XmlNode
        Dim invoiceIdNode As XmlNode
        Dim invoiceStartDateNode As XmlNode
        Dim invoiceEndDateNode As XmlNode
        Dim incidentDateNode As XmlNode
        Dim checkdate As String
        Dim promptinvoice As XmlNode
        Dim expr As XPathExpression
        Dim mailStream As StreamReader
        Dim transformedXML As String

        Try
            sLedesFile = sourceXML

            xslPath = m_strCurrentProjectDirectory & "\Data\Lookup\" & m_LedesXSL

            Dim readerSettings As New XmlReaderSettings()
            ' DTDs are skipped and no resolver is set, so the reader fetches no external DTD or
            ' entity while it builds the document.
            readerSettings.DtdProcessing = DtdProcessing.Ignore
            readerSettings.XmlResolver = Nothing
            Using ledesReader As XmlReader = XmlReader.Create(sLedesFile, readerSettings)
                ' The XPathDocument keeps the whole file in memory. The reader can therefore be
                ' disposed here, while the document serves both the date checks and the transform.
                xpathnav = New XPathDocument(ledesReader)
            End Using

            AdjustxmlDoc = New XmlDocument()
            ' Loaded as an editable document so that the currency attribute can be set before the
            ' stylesheet is compiled.
            AdjustxmlDoc.Load(xslPath)
            Dim XPathDoc As XPathNavigator = xpathnav.CreateNavigator()
            expr = XPathDoc.Compile("//ledesxml")
            ' A file without a ledesxml element gives Nothing here, and the next line throws into
            ' the Catch below.
            Dim nodeset As XPathNavigator = XPathDoc.SelectSingleNode(expr)
            Dim childnodes As XPathNodeIterator
            ' The path is absolute, so it selects from the document root whatever node it runs on.
            ' Only invoices under /ledesxml/client are date-checked.
            childnodes = nodeset.Select("/ledesxml/client/invoice")


            Dim importdoc As XmlDocument = New XmlDocument

            Do While childnodes.MoveNext()

                ' Each invoice is loaded alone into importdoc, so the absolute /invoice paths
                ' below address that invoice only.
                importdoc.LoadXml(childnodes.Current.OuterXml)
                invoiceDateNode = importdoc.SelectSingleNode("/invoice/inv_date")
                invoiceIdNode = importdoc.SelectSingleNode("/invoice/inv_id")
                invoiceStartDateNode = importdoc.SelectSingleNode("/invoice/inv_start_date")
                invoiceEndDateNode = importdoc.SelectSingleNode("/invoice/inv_end_date")
                incidentDateNode = importdoc.SelectSingleNode("/invoice/matter/cl_date_incid")

                Dim e1 As XmlElement = Nothing

                e1 = importdoc.SelectSingleNode("/invoice")

                If invoiceDateNode IsNot Nothing Then
                    ' An eight-character date in the form YYYYMMDD gets slashes after its fourth
                    ' and sixth characters: the first Insert gives YYYY/MMDD, and the second, at
                    ' index 7, gives YYYY/MM/DD. Dates of other lengths go to IsDate as written.
                    ' Len returns an Integer, which VB compares with "8" through implicit
                    ' conversion.
                    If Len(invoiceDateNode.InnerText) = "8" Then
                        checkdate = invoiceDateNode.InnerText
                        checkdate = checkdate.Insert("4", "/")
                        checkdate = checkdate.Insert("7", "/")
                    Else
                        checkdate = invoiceDateNode.InnerText
                    End If
                Else
                    ' A missing invoice date becomes "0", which IsDate rejects, so the invoice
                    ' date is required. The start and end dates below are handled the same way.
                    checkdate = "0"
                End If
                ' IsDate follows the current culture, so the same text can pass on one machine and
                ' fail on another.
                dateValidation = IsDate(checkdate)
                If dateValidation = False Then
                    ' The message names the invoice by inv_id. An invoice with a bad date and no
                    ' inv_id makes this line throw into the Catch instead.
                    MsgBox("Please correct invoice date format in invoice number : " & invoiceIdNode.InnerText, MsgBoxStyle.OkOnly, "validation")
                    TransformXML = False
                    ' Returning here stops at the first bad invoice, before any output or
                    ' stylesheet change, so no invoice from the file is written.
                    Exit Function
                End If
                If invoiceStartDateNode IsNot Nothing Then
                    If Len(invoiceStartDateNode.InnerText) = "8" Then
                        checkdate = invoiceStartDateNode.InnerText
                        checkdate = checkdate.Insert("4", "/")
                        checkdate = checkdate.Insert("7", "/")
                    Else
                        checkdate = invoiceStartDateNode.InnerText
                    End If
                Else
                    checkdate = "0"
                End If
                dateValidation = IsDate(checkdate)
                If dateValidation = False Then
                    MsgBox("Please correct invoice start date format in invoice number : " & invoiceIdNode.InnerText, MsgBoxStyle.OkOnly, "validation")
                    TransformXML = False
                    Exit Function
                End If
                If invoiceEndDateNode IsNot Nothing Then
                    If Len(invoiceEndDateNode.InnerText) = "8" Then
                        checkdate = invoiceEndDateNode.InnerText
                        checkdate = checkdate.Insert("4", "/")
                        checkdate = checkdate.Insert("7", "/")
                    Else
                        checkdate = invoiceEndDateNode.InnerText
                    End If
                Else
                    checkdate = "0"
                End If
                dateValidation = IsDate(checkdate)
                If dateValidation = False Then
                    MsgBox("Please correct invoice End date format in invoice number : " & invoiceIdNode.InnerText, MsgBoxStyle.OkOnly, "validation")
                    TransformXML = False
                    Exit Function
                End If
                If incidentDateNode IsNot Nothing Then
                    If Len(incidentDateNode.InnerText) = "8" Then
                        checkdate = incidentDateNode.InnerText
                        checkdate = checkdate.Insert("4", "/")
                        checkdate = checkdate.Insert("7", "/")
                    Else
                        checkdate = incidentDateNode.InnerText
                    End If
                Else
                    ' Unlike the other three dates, a missing incident date is replaced with
                    ' today's date, so it never stops the import.
                    checkdate = System.DateTime.Now().ToString("yyyy/MM/dd")
                End If
                dateValidation = IsDate(checkdate)
                If dateValidation = False Then
                    MsgBox("Please correct incident date format in invoice number : " & invoiceIdNode.InnerText, MsgBoxStyle.OkOnly, "validation")
                    TransformXML = False
                    Exit Function

                End If


            Loop
            ' Walks four levels below the stylesheet's root and sets the currency attribute of
            ' each element named invoiceInformation at that depth. Exit For leaves only the
            ' innermost loop, so at most one element per parent is changed. An invoiceInformation
            ' element without a currency attribute makes this throw.
            For Each x As XmlNode In AdjustxmlDoc.DocumentElement.ChildNodes
                For Each x1 As XmlNode In x.ChildNodes
                    For Each x2 As XmlNode In x1.ChildNodes
                        For Each x3 As XmlNode In x2.ChildNodes
                            If x3.Name = "invoiceInformation" Then
                                x3.Attributes("currency").Value = currencyValue
                                Exit For
                            End If
                        Next
                    Next
                Next
            Next


            ' Saving back to the same file makes the currency part of the stylesheet on disk. The
            ' compiled transform below is loaded from this saved path, not from the in-memory
            ' document.
            AdjustxmlDoc.Save(xslPath)

            xslTransform = New Xsl.XslCompiledTransform
            writer = New XmlTextWriter(CreateSecPath, Nothing)
            xslTransform.Load(xslPath)
            ' Every invoice in the source is transformed in one call into the temp file that the
            ' writer opened.
            xslTransform.Transform(xpathnav, Nothing, writer)

            ' The writer has to be closed before the file is read back, so that all of its output
            ' is on disk.
            writer.Close()
            mailStream = New StreamReader(CreateSecPath)
            ' ReadToEnd returns a string, which is empty at worst, so the IsNot Nothing test below
            ' passes whenever the read succeeded.
            transformedXML = mailStream.ReadToEnd()
            mailStream.Close()

            If transformedXML IsNot Nothing Then
                Dim n As XmlDocument
                Dim invoicename As String
                n = New XmlDocument
                n.Load(CreateSecPath)
                ' Each child of the output's root is handled as one invoice. The child indexes
                ' used inside (0, 2, 3 and 4) follow the layout the stylesheet produces, and any
                ' change to that layout must be mirrored here.
                For i As Integer = 0 To n.DocumentElement.ChildNodes.Count - 1
                    invoicename = n.DocumentElement.ChildNodes(i).Attributes("invoiceNumber").Value
                    ' Slashes and backslashes are removed so that the invoice number can serve as
                    ' a file name: "A/1\2" becomes "A12". Two numbers that differ only in these
                    ' characters map to the same file, and WriteXML then refuses the second.
                    invoicename = invoicename.Replace("/", "")
                    invoicename = invoicename.Replace("\", "")
                    n.DocumentElement.ChildNodes(i).Attributes("invoiceNumber").Value = invoicename
                    ' Every imported invoice starts as not final.
                    n.DocumentElement.ChildNodes(i).Attributes("finalInvoice").Value = "False"
                    templatePath = invoicename & ".xml"
                    templatePath = m_strCurrentProjectDirectory & "\Data\Imports\" & templatePath

                    promptinvoice = n.DocumentElement.ChildNodes(i)
                    ' Takes the third child of the invoice's first child. Assigning it to an
                    ' XmlElement throws if that position holds a non-element node, and the Catch
                    ' then ends the run.
                    Dim invoiceInformation As XmlElement = promptinvoice.ChildNodes(0).ChildNodes(2)
                    If Not invoiceInformation Is Nothing Then
                        ' An incident date of "--" is replaced with today's date in yyyy-MM-dd
                        ' form.
                        If invoiceInformation.Attributes("incidentDate").Value = "--" Then
                            invoiceInformation.Attributes("incidentDate").Value = System.DateTime.Now().ToString("yyyy-MM-dd")
                        End If

                    End If
                    Dim fees As XmlElement = promptinvoice.ChildNodes(3).ChildNodes(0)

                    ' A child with a "--" date is removed, and only that child. The loop runs over
                    ' a copy of the list, so a removal does not end it early.
                    For Each x As XmlNode In fees.ChildNodes.Cast(Of XmlNode)().ToList()
                        If x.Attributes("date").Value = "--" Then
                            fees.RemoveChild(x)
                        End If
                    Next
                    Dim _totalCorrespondentDue As Double = 0.0
                    Dim expencevalue As Double = 0.0
                    Dim feevalue As Double = 0.0

                    Dim payments As XmlElement = promptinvoice.ChildNodes(3)

                    ' payments.ChildNodes(0) is the same element as fees above, so fee lines
                    ' removed for a "--" date are not counted. Empty and "NaN" amounts are
                    ' skipped, and any other non-numeric text makes CDbl throw.
                    For Each z As XmlNode In payments.ChildNodes(0)
                        If z.Attributes("amount").Value <> String.Empty And z.Attributes("amount").Value <> "NaN" Then

                            feevalue = feevalue + CDbl(z.Attributes("amount").Value)

                        End If
                    Next

                    ' The second child of the same element holds the expense lines, which are
                    ' summed with the same rules.
                    For Each q As XmlNode In payments.ChildNodes(1)
                        If q.Attributes("amount").Value <> String.Empty And q.Attributes("amount").Value <> "NaN" Then
                            expencevalue = expencevalue + CDbl(q.Attributes("amount").Value)

                        End If
                    Next

                    _totalCorrespondentDue = feevalue + expencevalue
                    ' The summary element supplies the taxes: totalTaxes counts toward the
                    ' correspondent total, and totalThirdPartyTaxes counts toward the third-party
                    ' total.
                    Dim summary As XmlElement = promptinvoice.ChildNodes(2)
                    Dim _totalTaxValue As Double = 0.0
                    If ((summary.Attributes("totalTaxes").Value <> String.Empty) And (summary.Attributes("totalTaxes").Value <> "NaN")) = True Then
                        _totalTaxValue = CDbl(summary.Attributes("totalTaxes").Value)
                    End If
                    Dim _totalThirdPartyDue As Double = 0.0
                    Dim _totalThirdFeeValue As Double = 0.0
                    Dim _totalThirdDisbursementValue As Double = 0.0
                    Dim thirdPartyPayments As XmlElement = promptinvoice.ChildNodes(4)
                    ' The fifth child holds the third-party lines, with fees in its first child
                    ' and disbursements in its second, summed like the correspondent lines.
                    For Each x As XmlNode In thirdPartyPayments.ChildNodes(0)
                        If x.Attributes("amount").Value <> String.Empty And x.Attributes("amount").Value <> "NaN" Then
                            _totalThirdFeeValue = _totalThirdFeeValue + CDbl(x.Attributes("amount").Value)

                        End If
                    Next

                    For Each y As XmlNode In thirdPartyPayments.ChildNodes(1)

                        If y.Attributes("amount").Value <> String.Empty And y.Attributes("amount").Value <> "NaN" Then
                            _totalThirdDisbursementValue = _totalThirdDisbursementValue + CDbl(y.Attributes("amount").Value)

                        End If
                    Next
                    _totalThirdPartyDue = _totalThirdFeeValue + _totalThirdDisbursementValue

                    Dim _totalThirdtaxval As Double = 0.0
                    If summary.Attributes("totalThirdPartyTaxes").Value <> String.Empty And summary.Attributes("totalThirdPartyTaxes").Value <> "NaN" Then
                        _totalThirdtaxval = CDbl(summary.Attributes("totalThirdPartyTaxes").Value)

                    End If

                    _totalThirdPartyDue = _totalThirdPartyDue + _totalThirdtaxval
                    _totalCorrespondentDue = _totalCorrespondentDue + _totalTaxValue
                    Dim _TotaldueValue As Double
                    ' amountPayable is the sum of all six parts. With fees of 100 and 50, one
                    ' expense of 20 and taxes of 17, the correspondent part is 187. With a
                    ' third-party fee of 10, a disbursement of 5 and third-party tax of 1.5, that
                    ' part is 16.5, which gives 203.5.
                    _TotaldueValue = _totalCorrespondentDue + _totalThirdPartyDue
                    ' The Double is turned into text with the current culture, so the decimal
                    ' separator in the file follows the machine's settings.
                    summary.Attributes("amountPayable").Value = _TotaldueValue
                    Dim partialinv As String = promptinvoice.OuterXml
                    Dim IsSaved As Boolean
                    ' WriteXML sets IsSaved through ByRef. A file that already exists is left
                    ' untouched and only reported.
                    WriteXML(templatePath, partialinv, invoicename, IsSaved)
                    If IsSaved = True Then
                        Strsuccess = Strsuccess & invoicename & vbCrLf
                    End If

                Next
                ' Lists only the invoices written in this run, one per line. Invoices skipped as
                ' existing were already reported by WriteXML.
                If Strsuccess <> String.Empty Then
                    MsgBox("The invoice below has been successfully created and saved in the selected folder." & vbCrLf & Strsuccess, MsgBoxStyle.OkOnly, "Invoice Creation")
                Else
                    MsgBox("No invoices have been created.", MsgBoxStyle.OkOnly, "Invoice Creation")
                End If

            End If

            ' True means the run finished, even when every invoice was skipped as existing.
            Return True
        Catch ex As Exception
            Dim errMsg As String
            TransformXML = False
            ' For error numbers 5 and 53 the message adds the file path, number, description, Erl
            ' and the last DLL error; other errors show only the description. In both cases the
            ' function returns False, and invoices saved before the failure stay on disk.
            If Err.Number = 5 Or Err.Number = 53 Then
                errMsg = "Parse error in original Ledes file.       " & vbNewLine & vbNewLine & _
                        "File Path : " & m_strLedesFile & vbNewLine & _
                         "Error Code : " & Err.Number & vbNewLine & _
                        "Error Reason : " & Err.Description & vbNewLine & _
                        "Line Position : " & Err.Erl.ToString & vbNewLine & _
                        "Line : " & Err.LastDllError.ToString & vbNewLine & _
                        "Source Text : " & Err.GetException.Message.ToString
                MsgBox(errMsg, MsgBoxStyle.OkOnly, "Ledes File Parse Error")
            Else

                MsgBox("Parse error in original Ledes file.       " & vbNewLine & vbNewLine _
                & "Error Reason : " & Err.Description, MsgBoxStyle.OkOnly, "Ledes File Parse Error")
            End If
        End Try


    End Function
    ''' <summary>
    ''' Saves one invoice to newInvoicePath unless a file is already there, and reports the result
    ''' through IsSaved. The XML is parsed first, so malformed markup throws to the caller before
    ''' the existence check.
    ''' </summary>
    Public Sub WriteXML(ByVal newInvoicePath As String, ByVal newInvoiceXML As String, ByVal newInvoiceFilename As String, ByRef IsSaved As Boolean)
        Dim newInvoice As XmlDocument
        newInvoice = New XmlDocument()
        newInvoice.LoadXml(newInvoiceXML)
        ' An existing file is never overwritten. Importing the same invoice twice, or two invoices
        ' whose cleaned numbers match, keeps the first file and shows this message.
        If (System.IO.File.Exists(newInvoicePath)) Then
            IsSaved = False
            MessageBox.Show("Invoice already exists in : " + newInvoicePath, "Invoice Creation")
            Return
        Else
            newInvoice.Save(newInvoicePath)
            IsSaved = True
        End If
    End Sub
    ''' <summary>
    ''' Turns a text invoice file into one XML file in the temp folder and returns its path, which
    ''' btnImport_Click passes to TransformXML. It returns Nothing after an amount mismatch and
    ''' "Error" after an exception, and each case shows its own message. The wait cursor is restored
    ''' in Finally on every path.
    ''' </summary>
    Public Function ConvertCSVtoXML(ByVal csvPath As String) As String

        Dim sOutputFilePath As String = Nothing
        Dim csvdoc As XmlDocument

        Try
            Me.Cursor = Cursors.WaitCursor


            'Convert the csv file to raw xml
            csvdoc = ConvertFileToRawXml(csvPath)

            ' ConvertFileToRawXml raises its failures to the Catch below. Nothing here means a line
            ' item whose amount does not match its total; the method then says so and returns
            ' Nothing, which btnImport_Click treats like "Error".
            If Not csvdoc Is Nothing Then
                ' The name is built the same way as TransformXML's output name: the full path from
                ' GetTempFileName with ".xml" appended, beside the empty file that GetTempFileName
                ' creates.
                sOutputFilePath = IO.Path.Combine(IO.Path.GetTempPath, _
                 IO.Path.GetTempFileName + ".xml")

                'Save The raw xml to the temp directory
                csvdoc.Save(sOutputFilePath)
            Else
                MsgBox("A line item amount does not match its units, rate and adjustment. " & vbCrLf & _
                       "Please retry import after fixing this data error.", MsgBoxStyle.OkOnly, "Ledes File Parse Error")
            End If

            Return sOutputFilePath

        Catch ex As Exception
            ConvertCSVtoXML = "Error"
            ' This exact text is the message a DataRow gives when ItemArray holds more values than
            ' the table has columns, which happens for a line with more fields than the header.
            ' Such a line gets a plainer message.
            If Err.Number = 5 And Err.Description = "Input array is longer than the number of columns in this table." Then
                MsgBox("Import file data does not match the number of standard column.  " & vbCrLf & _
                       "Please retry import after fixing this data error.", MsgBoxStyle.OkOnly, "Ledes File Parse Error")
            Else
                Dim errMsg As String
                ' Any other failure, such as an unknown extension or a file with no header line,
                ' shows the detailed message with the file path from the file box.
                errMsg = "Parse error in original Ledes file.       " & vbNewLine & vbNewLine & _
                        "File Path : " & m_strLedesFile & vbNewLine & _
                         "Error Code : " & Err.Number & vbNewLine & _
                        "Error Reason : " & Err.Description & vbNewLine & _
                        "Line Position : " & Err.Erl.ToString & vbNewLine & _
                        "Line : " & Err.LastDllError.ToString & vbNewLine & _
                        "Source Text : " & Err.GetException.Message.ToString
                MsgBox(errMsg, MsgBoxStyle.OkOnly, "Ledes File Parse Error")


            End If


        Finally
            Me.Cursor = Cursors.Default
        End Try


    End Function
    ''' <summary>
    ''' Copies the chosen file to a GUID-named temp file with the same extension, then parses the
    ''' file according to its extension. The copy is deleted in Finally, whether parsing worked or
    ''' threw.
    ''' </summary>
    Public Function ConvertFileToRawXml(ByVal sFilePath As String) As XmlDocument

        Dim oFile As New System.IO.FileInfo(sFilePath)
        ' The extension is trimmed and lower-cased, so .CSV and .csv choose the same case, and a
        ' file with no extension is treated as .txt.
        Dim sExt As String = oFile.Extension.Trim.ToLower
        If sExt = String.Empty Then
            sExt = ".txt"
        End If
        Dim sTempCsvPath As String = GetUniqueTempFileName(sExt)

        Try

            If IO.File.Exists(sTempCsvPath) Then
                System.IO.File.Delete(sTempCsvPath)
            End If
            ' Copy throws if the source can't be read, and the error goes on to ConvertCSVtoXML's
            ' Catch. The delete above only matters if the GUID name already exists.
            System.IO.File.Copy(sFilePath, sTempCsvPath)

            ' Only these extensions are parsed; anything else throws on to ConvertCSVtoXML, which
            ' reports the parse error.
            Select Case LCase(sExt)
                Case ".csv", ".txt", ".doc", ".xls"
                    'convert any text-like file or spreadsheet derived from csv format
                    Return ConvertCsvFile(sFilePath)
                Case Else
                    Throw New Exception("Unknown file extension encountered: " & sFilePath)
            End Select

        Finally
            ' Delete failures are swallowed, so they can't replace the result or the exception of
            ' the outer Try.
            Try
                If System.IO.File.Exists(sTempCsvPath) Then
                    System.IO.File.Delete(sTempCsvPath)
                End If

            Catch
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Parses the pipe-delimited file into a DataTable whose columns come from its header line,
    ''' then builds one flat XML element per invoice number and fills the template for each through
    ''' ConvertToLedesXML. The invoice documents are merged into one document with a ledesxml root,
    ''' which is returned. The method returns Nothing when any invoice fails the amount check and
    ''' rethrows other errors to the caller.
    ''' </summary>
    Private Function ConvertCsvFile(ByVal sFilePath As String) As XmlDocument
        Dim xmlDoc As String
        Dim templateDoc As New XmlDocument

        Try
            Dim filedata As String
            Dim csvline() As String
            Dim lineNumber As Integer
            Dim data As XmlDocument
            Dim strLine() As String
            Dim datainvoice As DataRow
            Dim datarowinvoice As DataSet
            Dim tableinvoice As DataTable
            Dim dstemp As DataSet


            filedata = sFilePath
            csvline = New String() {"|"}


            datarowinvoice = New DataSet("invoices")
            tableinvoice = New DataTable("invoice")
            dstemp = New DataSet("invoices")
            lineNumber = 0
            ' Only ReadLine and EndOfData are used, so the delimiter and quote settings here don't
            ' shape the fields; each line is split by hand below.
            Using parser As FileIO.TextFieldParser = New FileIO.TextFieldParser(filedata)
                parser.TextFieldType = FileIO.FieldType.Delimited
                parser.Delimiters = csvline
                parser.CommentTokens = New String() {""}
                Dim quotedFields As Boolean = parser.HasFieldsEnclosedInQuotes
                parser.HasFieldsEnclosedInQuotes = quotedFields
                While Not parser.EndOfData

                    Dim chararr As Char() = "|".ToCharArray
                    Dim linestr As String
                    linestr = parser.ReadLine()
                    ' Double quotes become "~~", and then each pair of single quotes becomes
                    ' "~~~". Replacequotes turns them back only for descriptions and names, so
                    ' other fields keep the markers. A field He said "hi" is stored as He said
                    ' ~~hi~~.
                    linestr = linestr.Replace("""", "~~")
                    linestr = linestr.Replace("''", "~~~")
                    ' The split is plain, so a "|" inside a field always starts a new field.
                    strLine = linestr.Split(chararr)
                    lineNumber = lineNumber + 1
                    ' Lines with more than 24 fields use one layout and lines with exactly 24 use
                    ' another. The first such line has to be the header, because it is the line
                    ' that creates the columns.
                    If strLine.Length > 24 Then

                        datainvoice = tableinvoice.NewRow()
                        ' Once the table has more than 24 columns, every line is data. A data line
                        ' with more fields than columns makes ItemArray throw, and ConvertCSVtoXML
                        ' reports that as a column-count error.
                        If tableinvoice.Columns.Count > 24 Then

                            ' The last field's final two characters are cut off, as the header's
                            ' are at the matching step below. A last field shorter than two
                            ' characters makes Remove throw.
                            strLine(strLine.Length - 1) = strLine(strLine.Length - 1).Remove(strLine(strLine.Length - 1).Length - 2, 2)
                            datainvoice.ItemArray = strLine
                        Else
                            For i As Integer = 0 To strLine.Length - 1
                                If strLine(i).Contains("/") Then
                                    ' Slashes in a header name become underscores before the name
                                    ' is used as a column name.
                                    strLine(i) = strLine(i).Replace("/", "_")
                                End If
                                If i <> strLine.Length - 1 Then
                                    Dim datacolunmns As DataColumn = New DataColumn(strLine(i))
                                    tableinvoice.Columns.Add(datacolunmns)
                                Else
                                    ' The last header field loses its final two characters, so a
                                    ' header ending in "NAME[]" gives a column named "NAME".
                                    strLine(i) = strLine(i).Remove(strLine(i).Length - 2, 2)
                                    Dim datacolunmns As DataColumn = New DataColumn(strLine(i))
                                    tableinvoice.Columns.Add(datacolunmns)
                                End If
                            Next
                            ' The header itself is also added as the table's first row, and it is
                            ' removed after the loop.
                            datainvoice.ItemArray = strLine

                        End If
                        tableinvoice.Rows.Add(datainvoice)
                    ElseIf strLine.Length = 24 Then
                        datainvoice = tableinvoice.NewRow()
                        If tableinvoice.Columns.Count = 24 Then
                            datainvoice.ItemArray = strLine
                        Else
                            For i As Integer = 0 To strLine.Length - 1
                                If strLine(i).Contains("/") Then
                                    strLine(i) = strLine(i).Replace("/", "_")
                                End If
                                ' i is always below Length here, so every header field becomes a
                                ' column.
                                If i < strLine.Length Then
                                    Dim datacolunmns As DataColumn = New DataColumn(strLine(i))
                                    tableinvoice.Columns.Add(datacolunmns)
                                End If
                            Next
                            datainvoice.ItemArray = strLine

                        End If
                        tableinvoice.Rows.Add(datainvoice)
                    ElseIf strLine.Length < 24 And strLine.Length <> 1 Then
                        MsgBox("Field Misssing in Line Number:  " & lineNumber - 2, MsgBoxStyle.OkOnly, "Invoice Creation")
                    End If

                End While
                datarowinvoice.Tables.Add(tableinvoice)
            End Using
            ' Drops the header row added during parsing. With no header line the table is empty,
            ' and RemoveAt throws.
            datarowinvoice.Tables(0).Rows.RemoveAt(0)

            Dim invnumber As String = String.Empty
            Dim rowinvnumber As String
            data = New XmlDocument()
            Dim tempXmlPath As String = GetUniqueTempFileName(".XML")
            Dim k As Integer = 0
            ' "0" marks that no invoice has been seen yet, so the first row always starts a batch,
            ' and each later change of INVOICE_NUMBER starts another. Rows of one invoice are
            ' therefore expected to sit next to each other.
            Dim lastInvNumber As String = "0"
            Dim batchno As Integer = 0
            Dim j As Integer = 0
            Dim invoiceFilter As String
            Dim datarows() As DataRow
            For k = 0 To datarowinvoice.Tables(0).Rows.Count - 1
                rowinvnumber = (datarowinvoice.Tables(0).Rows(k)("INVOICE_NUMBER")).ToString
                If lastInvNumber <> rowinvnumber Or lastInvNumber = "0" Then
                    batchno = batchno + 1
                    lastInvNumber = rowinvnumber
                    ' Quotes in the number are doubled for the Select filter, so A'B gives
                    ' INVOICE_NUMBER='A''B'. Select returns every row with that number.
                    invoiceFilter = "INVOICE_NUMBER='" & rowinvnumber.Replace("'", "''") & "'"
                    datarows = datarowinvoice.Tables(0).Select(invoiceFilter)

                    ' The batch table reuses the name "invoice" and every column of the parsed
                    ' table. WriteXml below then writes <invoices> with one <invoice> per row,
                    ' each child in column order and present even when its value is an empty
                    ' string, and the positional reads in the Update methods rely on that.
                    Dim dtInvoice As DataTable = New DataTable("invoice")

                    dstemp.Tables.Clear()
                    dstemp.Tables.Add(dtInvoice)

                    For j = 0 To datarowinvoice.Tables(0).Columns.Count - 1

                        Dim col As DataColumn = New DataColumn(datarowinvoice.Tables(0).Columns.Item(j).ColumnName)
                        dstemp.Tables("invoice").Columns.Add(col)
                    Next
                    For Each dr As DataRow In datarows
                        dstemp.Tables("invoice").ImportRow(dr)
                    Next

                    ' The same temp file is overwritten for each batch and read back into data,
                    ' which replaces the previous batch's document.
                    dstemp.WriteXml(tempXmlPath)
                    data.Load(tempXmlPath)


                    Dim Feenodeinv As XmlNode
                    Dim Feenode As XmlNode
                    Dim strLinepart As String
                    Feenodeinv = data.SelectSingleNode("/invoices")


                    ' The first row of the batch is kept whole as Feenode. From each later row,
                    ' only the line-item fields listed below are copied, in that row's column
                    ' order, and appended after Feenode's last child. The result is one flat
                    ' invoice element whose repeated LINE_ITEM_NUMBER children mark where each
                    ' line begins.
                    For Each fragnode As XmlElement In Feenodeinv.ChildNodes
                        strLinepart = String.Empty
                        ' invnumber carries over between batches, but each batch has a new number,
                        ' so its first row always takes this branch.
                        If invnumber <> fragnode.SelectSingleNode("INVOICE_NUMBER").InnerText Then
                            invnumber = fragnode.SelectSingleNode("INVOICE_NUMBER").InnerText
                            Feenode = fragnode
                        Else
                            For Each node As XmlElement In fragnode.ChildNodes
                                If node.Name = "LINE_ITEM_NUMBER" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "EXP_FEE_INV_ADJ_TYPE" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_NUMBER_OF_UNITS" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_ADJUSTMENT_AMOUNT" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_TOTAL" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_DATE" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_TASK_CODE" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_EXPENSE_CODE" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_ACTIVITY_CODE" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "TIMEKEEPER_ID" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_DESCRIPTION" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LAW_FIRM_ID" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "LINE_ITEM_UNIT_COST" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "TIMEKEEPER_NAME" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "TIMEKEEPER_CLASSIFICATION" Then
                                    strLinepart += node.OuterXml
                                End If
                                If node.Name = "CLIENT_MATTER_ID_x005B__x005D_" Then
                                    strLinepart += node.OuterXml
                                End If
                            Next

                            ' Setting InnerXml on a fragment created from data parses the copied
                            ' markup, so it can be inserted into the same document.
                            Dim docFrag As XmlDocumentFragment = data.CreateDocumentFragment()
                            docFrag.InnerXml = strLinepart
                            Feenode.InsertAfter(docFrag, Feenode.LastChild)
                        End If
                    Next
                    ' The parsed table's column count is passed so that ConvertToLedesXML can
                    ' choose between its more-than-24-column filler and its 24-column filler.
                    xmlDoc = ConvertToLedesXML(Feenode.OuterXml, datarowinvoice.Tables(0).Columns.Count)
                    ' "False" means an amount check failed. The partly built document is cleared
                    ' and the function ends without a return value, so it returns Nothing and no
                    ' invoice from the file is imported.
                    If xmlDoc = "False" Then
                        templateDoc.RemoveAll()
                        Exit Function
                    Else
                        ' The first invoice's document becomes the result as it is.
                        If Not templateDoc.HasChildNodes Then
                            templateDoc.LoadXml(xmlDoc)
                        Else
                            Dim allNodeddoc As XmlDocument
                            allNodeddoc = New XmlDocument
                            allNodeddoc.LoadXml(xmlDoc)

                            Dim copynodes As XmlNode = allNodeddoc.SelectSingleNode("/ledesxml/client")
                            Dim frag As XmlDocumentFragment
                            frag = templateDoc.CreateDocumentFragment
                            frag.InnerXml = copynodes.OuterXml
                            Dim pastedobject As XmlNode
                            pastedobject = templateDoc.SelectSingleNode("/ledesxml")
                            Dim clonenode As XmlNode
                            clonenode = frag.Clone()
                            ' Each later invoice's client element is copied into the result and
                            ' inserted just before the current last child of ledesxml. All
                            ' invoices therefore sit under /ledesxml/client, where TransformXML
                            ' looks for them.
                            pastedobject.InsertBefore(clonenode, pastedobject.LastChild)
                        End If

                    End If

                End If

            Next

        Catch ex As Exception

            ' Errors go on to ConvertCSVtoXML's Catch, which reports them.
            Throw ex

        Finally

        End Try

        Return templateDoc

    End Function

    ''' <summary>
    ''' Builds a path in the user's temp folder from a new GUID and the given extension, so ".csv"
    ''' gives &lt;temp&gt;\&lt;guid&gt;.csv; nothing is created on disk.
    ''' </summary>
    Public Function GetUniqueTempFileName(ByVal sExtension As String) As String

        Dim sFileName As String = System.Guid.NewGuid.ToString() & sExtension

        Return System.IO.Path.Combine(System.IO.Path.GetTempPath, sFileName)

    End Function
    ''' <summary>
    ''' Returns the currency attribute of /invoicedefaults/CurrencyLastUsed from
    ''' m_objCommon.General.refdata, after OpenRefData is called with the given folder. A missing
    ''' node or attribute throws, because nothing here catches the error.
    ''' </summary>
    Public Function GetCurrencyValue(ByVal currentDirectory As String) As String
        Dim success As Boolean
        success = m_objCommon.General.OpenRefData(currentDirectory)
        If success = True Then
            m_objCommon.General.refdata = m_objCommon.General.refdata
        End If
        Dim invoiceDefault As XmlElement
        Dim currencyValue As String
        invoiceDefault = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/CurrencyLastUsed")
        currencyValue = invoiceDefault.Attributes("currency").Value
        Return currencyValue
    End Function
    ''' <summary>
    ''' Fills a fresh copy of Data\Lookup\LedesTemplate.xml for one flattened invoice and returns
    ''' the result as XML text. It counts the fee and expense lines, adds that many empty slots to
    ''' the template's matter element, and hands the template to one of the two Update methods. It
    ''' returns "False" when a line amount fails the check and Nothing when anything throws.
    ''' </summary>
    Public Function ConvertToLedesXML(ByVal csvData As String, ByVal csvColumnCount As String) As String
        Dim Feenodeinv As XmlNode
        Dim TemplatePath As String = m_strCurrentProjectDirectory & "\Data\Lookup\LedesTemplate.xml"
        Dim invoicecount As Integer
        Dim feecount As Integer
        Dim expencecount As Integer
        invoicecount = 0
        feecount = 0
        expencecount = 0
        Dim IsAmountCorrect As Boolean

        Try
            Dim filedoc As XmlDocument = New XmlDocument()
            Dim templatedoc As XmlDocument = New XmlDocument()
            filedoc.LoadXml(csvData)
            ' A fresh template is loaded for every invoice, so slots added for one invoice never
            ' carry into the next.
            templatedoc.Load(TemplatePath)

            Feenodeinv = filedoc.SelectSingleNode("/invoice")
            ' A line counts as a fee when EXP_FEE_INV_ADJ_TYPE is F or IF in any case; every other
            ' type counts as an expense.
            For Each fragnode As XmlElement In Feenodeinv.ChildNodes
                If fragnode.Name = "INVOICE_NUMBER" Then
                    invoicecount = invoicecount + 1
                End If
                If fragnode.Name = "EXP_FEE_INV_ADJ_TYPE" Then
                    If UCase(fragnode.InnerText) = "F" Or UCase(fragnode.InnerText) = "IF" Then
                        feecount = feecount + 1
                    Else
                        expencecount = expencecount + 1
                    End If
                End If

            Next

            Dim j As Integer = 1
            Dim l As Integer = 1
            m_FeenodeCount = 0
            ' Each fee line uses two slots, one for the line and one for its adjustment, so three
            ' fee lines need six slots.
            feecount = feecount * 2
            Dim strnode As String = "<fee><charge_date></charge_date>" & _
                "<tk_id></tk_id>" & _
                "<charge_desc></charge_desc>" & _
                "<acca_task />" & _
                "<acca_activity />" & _
                "<charge_type></charge_type>" & _
                "<units></units>" & _
                "<rate></rate>" & _
                "<base_amount></base_amount>" & _
                "<total_amount></total_amount>" & _
                "</fee>"

            ' "1 And j" is a bitwise And of 1 with j, which is 1 at this point, so the loop adds
            ' feecount - 1 fee slots to the one the Update methods expect at matter child 23.
            ' Three fee lines give feecount 6 and five added slots.
            For j = 1 And j To feecount - 1
                addItemNode(strnode, CStr(j), "/ledesxml/client", templatedoc)
            Next

            m_ExpenseNodeCount = 0
            Dim strnodeEx As String = "<expense><charge_date></charge_date>" & _
                "<tk_id></tk_id>" & _
                "<charge_desc></charge_desc>" & _
                "<acca_task />" & _
                "<acca_expense></acca_expense>" & _
                "<charge_type></charge_type>" & _
                "<units></units>" & _
                "<rate></rate>" & _
                "<base_amount></base_amount>" & _
                "<total_amount></total_amount>" & _
                "</expense>"
            ' Adds expencecount - 1 expense slots in the same way. addItemNode places them after
            ' the last child of matter, behind the fee slots.
            For l = 1 And l To expencecount - 1
                addItemNode(strnodeEx, "expense", "/ledesxml/client", templatedoc)
            Next
            If feecount > 0 Then
                ' The counts passed on are one less than the number of slots: six fee slots give
                ' 5, which the Update loops use as the distance from the first slot, so k runs
                ' from 23 to 28. With no lines the counts stay at 0.
                m_FeenodeCount = feecount - 1
            End If
            If expencecount > 0 Then
                m_ExpenseNodeCount = expencecount - 1
            End If
            Dim strFee As String
            ' csvColumnCount is a string compared with a number, so VB compares them numerically:
            ' "25" picks UpdateNewLedesXML and "24" picks UpdateLedesBXML.
            If csvColumnCount > 24 Then
                strFee = UpdateNewLedesXML(templatedoc, filedoc, m_FeenodeCount, m_ExpenseNodeCount, IsAmountCorrect)
            Else
                strFee = UpdateLedesBXML(templatedoc, filedoc, m_FeenodeCount, m_ExpenseNodeCount, IsAmountCorrect)
            End If

            ' Both Update methods set this ByRef flag, and a single line whose amount is off makes
            ' the whole invoice come back as "False".
            If Not IsAmountCorrect Then
                strFee = "False"
            End If
            Return strFee
        Catch ex As Exception

            Return Nothing

        End Try

    End Function
    ''' <summary>
    ''' Fills the template for a file with more than 24 columns. Everything is positional: the
    ''' invoice is client child 3, its matter is child 6 and fee slots start at matter child 23. The
    ''' invoice data comes from fixed child indexes of the flattened invoice, so a change to the
    ''' template or to the file's column order shifts every value. Lines whose amounts fail the
    ''' check clear ISAmountcorrect.
    ''' </summary>
    Public Function UpdateNewLedesXML(ByVal templateXML As XmlDocument, ByVal csvToXML As XmlDocument, ByVal feecount As Integer, ByVal Expencecount As Integer, ByRef ISAmountcorrect As Boolean) As String

        Try
            Dim ExpenceAmount As Double
            Dim TemplateFristNodePos As Integer = 3
            ISAmountcorrect = True

            Dim templateInvoiceRootNode As XmlNode = templateXML.SelectSingleNode("/ledesxml/client")
            Dim csvtoxmlrootnode As XmlNode = csvToXML.SelectSingleNode("/invoice")

            If csvtoxmlrootnode.Name = "invoice" Then

                Dim templateInvoiceInfoNode As XmlNode
                Dim csvtoxmInvoiceInfoNode As XmlNode

                csvtoxmInvoiceInfoNode = csvtoxmlrootnode

                ' TemplateFristNodePos 3 is the invoice element under client, and addItemNode
                ' inserted the slots into its matter child.
                templateInvoiceInfoNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos)

                For Each fragnodeinv As XmlElement In templateInvoiceInfoNode.ChildNodes
                    If fragnodeinv.Name = "inv_id" Then
                        ' The child indexes here are column positions in the invoice's first row:
                        ' 0 feeds inv_date, 1 feeds inv_id, 5 and 6 feed the start and end dates,
                        ' and 7 feeds the description.
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(1).InnerText
                    End If
                    If fragnodeinv.Name = "inv_date" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(0).InnerText
                    End If
                    If fragnodeinv.Name = "inv_start_date" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(5).InnerText
                    End If
                    If fragnodeinv.Name = "inv_end_date" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(6).InnerText
                    End If
                    If fragnodeinv.Name = "inv_desc" Then
                        fragnodeinv.InnerText = Replacequotes(csvtoxmInvoiceInfoNode.ChildNodes(7).InnerText)
                    End If
                    If fragnodeinv.Name = "inv_total_net_due" Then
                        fragnodeinv.InnerText = String.Empty
                    End If
                Next

                Dim featureMatterInfoNode As XmlNode
                ' The matter element is the invoice's seventh child. The values below come from
                ' columns 3, 26, 44, 0 and 27 of the first row, and the remaining fields are
                ' blanked or zeroed.
                featureMatterInfoNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6)
                For Each fragmatter As XmlElement In featureMatterInfoNode.ChildNodes
                    If fragmatter.Name = "cl_club_ref" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_matter_id" Then
                        fragmatter.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(3).InnerText
                    End If
                    If fragmatter.Name = "matter_name" Then
                        fragmatter.InnerText = Replacequotes(csvtoxmInvoiceInfoNode.ChildNodes(26).InnerText)
                    End If
                    If fragmatter.Name = "lf_managing_contact_lname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_managing_contact_fname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_contact_id" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_contact_lname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_contact_email" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_contact_fname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_place_incid" Then
                        fragmatter.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(44).InnerText
                    End If
                    If fragmatter.Name = "cl_date_incid" Then
                        fragmatter.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(0).InnerText
                    End If
                    If fragmatter.Name = "matter_final_bill" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_total_detail_fees" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_total_detail_exp" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_tax_on_fees" Then
                        fragmatter.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(27).InnerText
                    End If
                    If fragmatter.Name = "matter_tax_on_exp" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_adj_on_fees" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_adj_on_exp" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_net_fees" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_net_exp" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_total_due" Then
                        fragmatter.InnerText = "0"
                    End If

                Next
                Dim cocounselNode As XmlNode
                ' Matter child 21 must carry a vendor attribute, which is emptied here; the
                ' extend_data entries are emptied below.
                cocounselNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(21)
                cocounselNode.Attributes("vendor").Value = String.Empty
                For Each fragmatter As XmlElement In featureMatterInfoNode.ChildNodes
                    If fragmatter.Name = "extend_data" Then
                        For Each fragcocounsel As XmlElement In fragmatter.ChildNodes
                            If fragcocounsel.Name = "ext_name" Then
                                fragcocounsel.InnerText = String.Empty
                            End If
                            If fragcocounsel.Name = "ext_value" Then
                                fragcocounsel.InnerText = String.Empty
                            End If
                        Next
                    End If
                Next
                ' Rebuilds the line items as <Fees><Fee1>...</Fee1><Fee2>...</Fee2></Fees>: each
                ' LINE_ITEM_NUMBER closes the previous FeeN and opens the next, and the listed
                ' fields follow in document order. The reads below take child 1 as the type, 2 as
                ' units, 3 as adjustment, 4 as total, 5 as date, 7 as expense code, 9 as
                ' timekeeper id, 10 as description, 12 as unit cost and 13 as timekeeper name.
                ' That holds only when the file's columns come in the order this list gives.
                Dim Fees As String
                Fees = "<Fees>"
                Dim counfee As Integer = 0
                Dim IFeeNumber As Integer = 0
                For Each node As XmlElement In csvtoxmInvoiceInfoNode.ChildNodes
                    If node.Name = "LINE_ITEM_NUMBER" Then
                        counfee = counfee + 1
                        If (IFeeNumber <> counfee And IFeeNumber <> 0) Then
                            Fees = Fees & "</Fee" & CStr(IFeeNumber) & ">"
                        End If
                        Fees = Fees & "<Fee" & CStr(counfee) & ">"
                        Fees = Fees + node.OuterXml
                        IFeeNumber = counfee
                    End If
                    If node.Name = "EXP_FEE_INV_ADJ_TYPE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_NUMBER_OF_UNITS" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_ADJUSTMENT_AMOUNT" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_TOTAL" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_DATE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_TASK_CODE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_EXPENSE_CODE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_ACTIVITY_CODE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "TIMEKEEPER_ID" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_DESCRIPTION" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LAW_FIRM_ID" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_UNIT_COST" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "TIMEKEEPER_NAME" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "TIMEKEEPER_CLASSIFICATION" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "CLIENT_MATTER_ID" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "INVOICE_TAX_TOTAL" Then
                        Fees = Fees + node.OuterXml
                    End If
                Next

                ' Closes the last line. With no LINE_ITEM_NUMBER at all, this writes "</Fee0>"
                ' with no opening tag, LoadXml throws, and the Catch returns Nothing.
                Fees = Fees & "</Fee" & CStr(IFeeNumber) & ">"

                Fees = Fees & "</Fees>"
                Dim xmlDoc As XmlDocument
                xmlDoc = New XmlDocument
                Dim templateDoc As XmlDocument
                templateDoc = New XmlDocument
                xmlDoc.LoadXml(Fees)
                Dim strfees As String
                Dim strExpense As String
                strfees = "<Fees>"
                strExpense = "<Expence>"
                For i As Integer = 0 To xmlDoc.ChildNodes(0).ChildNodes.Count - 1
                    Dim lineNode As XmlElement
                    lineNode = CType(xmlDoc.ChildNodes(0).ChildNodes(i), XmlElement)
                    ' Here the type must be exactly "F" or "IF"; anything else, including lower
                    ' case, goes to the expense list.
                    If lineNode.ChildNodes(1).InnerText = "F" Or lineNode.ChildNodes(1).InnerText = "IF" Then
                        strfees = strfees + lineNode.OuterXml
                    Else
                        strExpense = strExpense + lineNode.OuterXml
                    End If

                Next
                strfees = strfees + "</Fees>"
                strExpense = strExpense + "</Expence>"
                ' templateDoc is reused: it holds the fee list now, the expense list after the
                ' LoadXml further down, and the fee list again for the timekeeper pass.
                templateDoc.LoadXml(strfees)
                Dim feeLine As Integer
                Dim k As Integer
                Dim tempdecFeeAmount As Double
                Dim FeeAmount As Double
                Dim rateAmount As Double
                Dim UnitAmount As Double
                Dim TotalAmount As Double
                feeLine = 0
                k = 23
                tempdecFeeAmount = 0.0
                FeeAmount = 0.0
                rateAmount = 0.0
                UnitAmount = 0.0
                TotalAmount = 0.0
                Dim counter As Integer
                counter = 0
                If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                    For k = 23 And k To k + feecount
                        Dim FeeAmountpos As XmlNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(k)

                        Dim lineNode As XmlElement
                        lineNode = CType(templateDoc.ChildNodes(0).ChildNodes(feeLine), XmlElement)
                        Dim modFee As Integer = k Mod 2

                        If modFee <> 0 Then


                            ' tempdecFeeAmount sums the line totals. FeeAmount, UnitAmount and
                            ' rateAmount are overwritten only by numeric text.
                            If lineNode.ChildNodes(4).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(4).InnerText) Then
                                tempdecFeeAmount = tempdecFeeAmount + CDbl(lineNode.ChildNodes(4).InnerText)

                            End If
                            If lineNode.ChildNodes(3).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(3).InnerText) Then
                                FeeAmount = CDbl(lineNode.ChildNodes(3).InnerText)

                            End If
                            If lineNode.ChildNodes(2).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(2).InnerText) Then
                                UnitAmount = CDbl(lineNode.ChildNodes(2).InnerText)

                            End If
                            If lineNode.ChildNodes(12).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(12).InnerText) Then
                                rateAmount = CDbl(lineNode.ChildNodes(12).InnerText)

                            End If
                            If lineNode.ChildNodes(4).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(4).InnerText) Then
                                TotalAmount = CDbl(lineNode.ChildNodes(4).InnerText)

                            End If
                            Dim c As Double
                            ' The check compares units times rate plus adjustment with the line
                            ' total. For example, 1.5 units at 200 with an adjustment of -10 give
                            ' 290, so the total must be 290 to the cent.
                            c = UnitAmount * rateAmount + FeeAmount
                            ' Compared to the cent, so a rate times hours that a Double can't hold
                            ' exactly still matches its line total.
                            If Math.Round(c, 2) <> TotalAmount Then
                                ISAmountcorrect = False
                            End If
                            ' A line with a unit cost fills this slot. Without one, the slot is
                            ' emptied and counted, and its empty <fee></fee> is stripped from the
                            ' output at the end.
                            If lineNode.ChildNodes(12).InnerText <> String.Empty Then


                                For Each slotChild As XmlElement In FeeAmountpos.ChildNodes
                                    If slotChild.Name = "charge_date" Then
                                        slotChild.InnerText = lineNode.ChildNodes(5).InnerText
                                    End If
                                    If slotChild.Name = "tk_id" Then
                                        slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                                    End If
                                    If slotChild.Name = "charge_desc" Then
                                        slotChild.InnerText = Replacequotes(lineNode.ChildNodes(10).InnerText)
                                    End If
                                    If slotChild.Name = "acca_task" Then
                                        slotChild.InnerText = String.Empty

                                    End If
                                    If slotChild.Name = "acca_activity" Then
                                        slotChild.InnerText = String.Empty
                                    End If
                                    If slotChild.Name = "charge_type" Then
                                        ' charge_type is F when the units text is exactly "1" and
                                        ' U otherwise, so "1.0" counts as U.
                                        If lineNode.ChildNodes(2).InnerText = "1" Then
                                            slotChild.InnerText = "F"
                                        Else
                                            slotChild.InnerText = "U"
                                        End If
                                    End If
                                    If slotChild.Name = "units" Then
                                        If lineNode.ChildNodes(2).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            Dim No_Dot_Value As String = lineNode.ChildNodes(2).InnerText
                                            slotChild.InnerText = No_Dot_Value
                                        End If

                                    End If
                                    If slotChild.Name = "rate" Then
                                        If lineNode.ChildNodes(12).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            Dim No_Dot_Value As String = lineNode.ChildNodes(12).InnerText
                                            slotChild.InnerText = No_Dot_Value
                                        End If
                                    End If
                                    If slotChild.Name = "base_amount" Then
                                        If lineNode.ChildNodes(4).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            Dim UnitvalueNew As Double
                                            Dim rateValueNew As Double
                                            If lineNode.ChildNodes(2).InnerText <> String.Empty Then
                                                UnitvalueNew = lineNode.ChildNodes(2).InnerText
                                            Else
                                                UnitvalueNew = 0.0
                                            End If

                                            If lineNode.ChildNodes(12).InnerText <> String.Empty Then
                                                rateValueNew = lineNode.ChildNodes(12).InnerText
                                            Else
                                                rateValueNew = 0.0
                                            End If
                                            ' base_amount is units times unit cost, converted
                                            ' implicitly from text to Double and back, so 1.5 and
                                            ' 200 give "300". The adjustment is not included here,
                                            ' though it is part of total_amount.
                                            slotChild.InnerText = UnitvalueNew * rateValueNew

                                        End If
                                    End If
                                    If slotChild.Name = "total_amount" Then

                                        slotChild.InnerText = lineNode.ChildNodes(4).InnerText


                                    End If
                                Next
                            Else

                                templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(k).RemoveAll()
                                counter = counter + 1

                            End If
                        Else

                            ' The adjustment slot reads the same line as the slot before it.
                            ' feeLine moves on now, so the next odd slot takes the next line.
                            feeLine = feeLine + 1

                            ' AndAlso keeps CDbl away from an empty adjustment. A zero or empty
                            ' adjustment leaves the slot emptied, and non-numeric text throws into
                            ' the Catch.
                            If lineNode.ChildNodes(3).InnerText <> String.Empty AndAlso CDbl(lineNode.ChildNodes(3).InnerText) <> 0 Then

                                For Each slotChild As XmlElement In FeeAmountpos.ChildNodes
                                    If slotChild.Name = "charge_date" Then
                                        slotChild.InnerText = lineNode.ChildNodes(5).InnerText
                                    End If
                                    If slotChild.Name = "tk_id" Then
                                        slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                                    End If
                                    If slotChild.Name = "charge_desc" Then
                                        If lineNode.ChildNodes(12).InnerText <> String.Empty Then
                                            ' "Adjustments" is used when the line has a unit cost,
                                            ' and the line description otherwise. In this slot
                                            ' units is 1, and rate and base_amount both carry the
                                            ' adjustment amount.
                                            slotChild.InnerText = "Adjustments"
                                        Else
                                            slotChild.InnerText = Replacequotes(lineNode.ChildNodes(10).InnerText)
                                        End If

                                    End If
                                    If slotChild.Name = "acca_task" Then
                                        slotChild.InnerText = String.Empty
                                    End If
                                    If slotChild.Name = "acca_activity" Then
                                        slotChild.InnerText = String.Empty
                                    End If
                                    If slotChild.Name = "charge_type" Then
                                        slotChild.InnerText = "F"
                                    End If
                                    If slotChild.Name = "units" Then
                                        If lineNode.ChildNodes(2).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            slotChild.InnerText = "1"
                                        End If

                                    End If
                                    If slotChild.Name = "rate" Then
                                        If lineNode.ChildNodes(3).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            Dim No_Dot_Value As String = lineNode.ChildNodes(3).InnerText
                                            slotChild.InnerText = No_Dot_Value
                                        End If
                                    End If
                                    If slotChild.Name = "base_amount" Then
                                        If lineNode.ChildNodes(3).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            slotChild.InnerText = lineNode.ChildNodes(3).InnerText
                                        End If
                                    End If
                                    If slotChild.Name = "total_amount" Then


                                        slotChild.InnerText = lineNode.ChildNodes(4).InnerText

                                    End If
                                Next
                            Else

                                templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(k).RemoveAll()
                                counter = counter + 1
                            End If
                        End If

                    Next
                End If
                templateDoc.LoadXml(strExpense)
                Dim expenseLine As Integer
                Dim expenseSlot As Integer
                Dim tempdecExpanseAmount As Double

                ' Expense slots begin right after the last fee slot: with feecount 5 the fee slots
                ' are 23 to 28, so expenses start at 29.
                expenseSlot = 23 + feecount + 1
                tempdecExpanseAmount = 0.0
                If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                    ' expenseSlot already holds the start value, so the And leaves it unchanged.
                    ' The loop covers Expencecount + 1 slots, one per expense line, read in order
                    ' through expenseLine, which starts at 0.
                    For expenseSlot = 23 + feecount + 1 And expenseSlot To expenseSlot + Expencecount
                        Dim Feedocchildnode As XmlNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(expenseSlot)
                        Dim lineNode As XmlElement = CType(templateDoc.ChildNodes(0).ChildNodes(expenseLine), XmlElement)
                        expenseLine = expenseLine + 1
                        ' Expenses are not checked against units and rate. Their totals are summed
                        ' and copied into both base_amount and total_amount.
                        If lineNode.ChildNodes(4).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(4).InnerText) Then
                            tempdecExpanseAmount = tempdecExpanseAmount + CDbl(lineNode.ChildNodes(4).InnerText)

                        End If
                        For Each slotChild As XmlElement In Feedocchildnode.ChildNodes
                            If slotChild.Name = "charge_date" Then
                                slotChild.InnerText = lineNode.ChildNodes(5).InnerText
                            End If
                            If slotChild.Name = "tk_id" Then
                                slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                            End If
                            If slotChild.Name = "charge_desc" Then
                                slotChild.InnerText = Replacequotes(lineNode.ChildNodes(10).InnerText)
                            End If
                            If slotChild.Name = "acca_task" Then
                                slotChild.InnerText = String.Empty
                            End If
                            If slotChild.Name = "acca_expense" Then
                                slotChild.InnerText = lineNode.ChildNodes(7).InnerText
                            End If
                            If slotChild.Name = "charge_type" Then
                                ' charge_type is U when units is exactly "1" and empty otherwise.
                                If lineNode.ChildNodes(2).InnerText <> "1" Then
                                    slotChild.InnerText = ""
                                Else
                                    slotChild.InnerText = "U"
                                End If
                            End If
                            If slotChild.Name = "units" Then
                                If lineNode.ChildNodes(2).InnerText = String.Empty Then
                                    slotChild.InnerText = "0"
                                Else
                                    Dim No_Dot_Value As String = lineNode.ChildNodes(2).InnerText
                                    slotChild.InnerText = No_Dot_Value
                                End If
                            End If
                            If slotChild.Name = "rate" Then
                                If lineNode.ChildNodes(12).InnerText = String.Empty Then
                                    slotChild.InnerText = "0"
                                Else
                                    Dim No_Dot_Value As String = lineNode.ChildNodes(12).InnerText
                                    slotChild.InnerText = No_Dot_Value
                                End If
                            End If
                            If slotChild.Name = "base_amount" Then
                                If lineNode.ChildNodes(4).InnerText = String.Empty Then
                                    slotChild.InnerText = "0"
                                Else
                                    slotChild.InnerText = lineNode.ChildNodes(4).InnerText
                                End If
                            End If
                            If slotChild.Name = "total_amount" Then
                                If lineNode.ChildNodes(4).InnerText = String.Empty Then
                                    slotChild.InnerText = "0"
                                Else
                                    slotChild.InnerText = lineNode.ChildNodes(4).InnerText
                                End If
                            End If
                        Next
                    Next
                Else
                    ' With no expense lines, the template's single expense slot is emptied, and
                    ' its empty tag pair is stripped from the output.
                    Dim Feedocchildnode1 As XmlNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(expenseSlot)
                    Feedocchildnode1.RemoveAll()
                End If
                Dim emptyTimeKeepernodecount As Integer
                emptyTimeKeepernodecount = feecount - counter
                ' Inserts feecount timekeeper summaries before matter child 23, each one before
                ' the previous, so they occupy child 23 onward and push every fee and expense slot
                ' down. Together with the entry at child 22 this gives feecount + 1 summaries, one
                ' per fee slot, and the loop below walks them from 22.
                For sumtknewvl As Integer = 1 To feecount
                    Dim Feedocchildnode As XmlNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6)

                    Dim fragsum As XmlDocumentFragment = templateXML.CreateDocumentFragment
                    fragsum.InnerXml = ("<tksum><tk_id></tk_id><tk_lname></tk_lname><tk_fname />" & _
                        "<tk_level></tk_level><tk_rate></tk_rate><tk_hours></tk_hours><tk_cost></tk_cost></tksum>")
                    Dim clousenode As XmlNode
                    clousenode = fragsum.Clone()
                    ' fragsum.Clone gives a copy of the fragment, and inserting that copy inserts
                    ' its tksum element.
                    Feedocchildnode.InsertBefore(clousenode, Feedocchildnode.ChildNodes(23))
                Next
                Dim tk As Integer
                tk = 22
                Dim tkFeeLine As Integer
                Dim tkvalue As String
                tkFeeLine = 0

                tkvalue = String.Empty
                ' The fee list is loaded again because templateDoc held the expense list.
                templateDoc.LoadXml(strfees)
                If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                    ' Two tksum entries per fee line, like the fee slots: tkFeeLine advances on odd
                    ' tk only. An entry is filled only when the timekeeper id differs from the
                    ' last one written. Ids A, A, B fill the entries at 22 and 26 and leave the
                    ' others empty.
                    For tk = 22 To tk + feecount
                        Dim Feedocchildnode As XmlNode = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6).ChildNodes(tk)
                        Dim lineNode As XmlElement = CType(templateDoc.ChildNodes(0).ChildNodes(tkFeeLine), XmlElement)
                        Dim modTk As Integer = tk Mod 2
                        If modTk = 1 Then
                            tkFeeLine = tkFeeLine + 1
                        End If

                        If tkvalue <> lineNode.ChildNodes(9).InnerText Then
                            For Each slotChild As XmlElement In Feedocchildnode.ChildNodes
                                If slotChild.Name = "tk_id" Then
                                    slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                                    tkvalue = lineNode.ChildNodes(9).InnerText
                                End If
                                If slotChild.Name = "tk_lname" Then
                                    slotChild.InnerText = Replacequotes(lineNode.ChildNodes(13).InnerText)
                                End If
                                If slotChild.Name = "tk_fname" Then
                                    ' The first name comes from column 31 of the invoice's first
                                    ' row for every timekeeper, not from the line.
                                    slotChild.InnerText = Replacequotes(csvtoxmInvoiceInfoNode.ChildNodes(31).InnerText)
                                End If
                                If slotChild.Name = "tk_level" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_rate" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_hours" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_cost" Then
                                    slotChild.InnerText = String.Empty
                                End If
                            Next
                        End If


                    Next
                End If

                Dim matterDue As XmlNode
                matterDue = templateInvoiceRootNode.ChildNodes(TemplateFristNodePos).ChildNodes(6)

                For Each mattertotaldue As XmlElement In matterDue.ChildNodes

                    If mattertotaldue.Name = "matter_total_due" Then
                        Dim GrandtotalTax As Double
                        Dim ExpTotal As Double
                        GrandtotalTax = CDbl(csvtoxmInvoiceInfoNode.ChildNodes(27).InnerText)
                        ' matter_total_due is column 4 plus column 27 of the first row, parsed as
                        ' Doubles, so "250" and "12.5" give 262.5. Empty or non-numeric text
                        ' throws, and the method returns Nothing.
                        ExpTotal = CDbl(csvtoxmInvoiceInfoNode.ChildNodes(4).InnerText)
                        ExpenceAmount = ExpTotal + GrandtotalTax
                        mattertotaldue.InnerText = ExpenceAmount
                    End If
                Next


            End If
            Dim sFinalFullXml As String


            sFinalFullXml = templateXML.OuterXml

            ' Slots emptied above serialize as empty start and end tags, so removing those strings
            ' drops unused fee and expense slots from the invoice.
            sFinalFullXml = sFinalFullXml.Replace("<fee></fee>", "")
            sFinalFullXml = sFinalFullXml.Replace("<expense></expense>", "")

            Return sFinalFullXml
        Catch ex As Exception
            ' Any exception, including index errors from a template or file with a different
            ' layout, returns Nothing.
            Return Nothing

        End Try


    End Function

    ''' <summary>
    ''' Turns the "~~~" and "~~" markers set in ConvertCsvFile back into two single quotes and a
    ''' double quote, the longer marker first.
    ''' </summary>
    Private Function Replacequotes(ByVal xmlstring As String) As String
        xmlstring = xmlstring.Replace("~~~", "''")
        xmlstring = xmlstring.Replace("~~", """")
        Replacequotes = xmlstring

    End Function
    ''' <summary>
    ''' Fills the template for a 24-column file in the same positional way as UpdateNewLedesXML,
    ''' with these differences. Matter name, place, taxes and the timekeeper first name are left
    ''' empty. Every adjustment slot is filled even when the adjustment is zero, and expense fields
    ''' fall back to 0 when the line number is empty. matter_total_due is the sum of the fee and
    ''' expense line totals instead of two header columns.
    ''' </summary>
    Public Function UpdateLedesBXML(ByVal templateXML As XmlDocument, ByVal csvToXML As XmlDocument, ByVal feecount As Integer, ByVal Expencecount As Integer, ByRef ISAmountcorrect As Boolean) As String


        Try

            ISAmountcorrect = True


            Dim templateInvoiceRootNode As XmlNode = templateXML.SelectSingleNode("/ledesxml/client")
            Dim csvtoxmlrootnode As XmlNode = csvToXML.SelectSingleNode("/invoice")

            If csvtoxmlrootnode.Name = "invoice" Then

                Dim templateInvoiceInfoNode As XmlNode
                Dim csvtoxmInvoiceInfoNode As XmlNode

                csvtoxmInvoiceInfoNode = csvtoxmlrootnode

                templateInvoiceInfoNode = templateInvoiceRootNode.ChildNodes(3)

                For Each fragnodeinv As XmlElement In templateInvoiceInfoNode.ChildNodes
                    If fragnodeinv.Name = "inv_id" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(1).InnerText
                    End If
                    If fragnodeinv.Name = "inv_date" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(0).InnerText
                    End If
                    If fragnodeinv.Name = "inv_start_date" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(5).InnerText
                    End If
                    If fragnodeinv.Name = "inv_end_date" Then
                        fragnodeinv.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(6).InnerText
                    End If
                    If fragnodeinv.Name = "inv_desc" Then
                        fragnodeinv.InnerText = Replacequotes(csvtoxmInvoiceInfoNode.ChildNodes(7).InnerText)
                    End If
                    If fragnodeinv.Name = "inv_total_net_due" Then
                        fragnodeinv.InnerText = String.Empty
                    End If
                Next

                Dim featureMatterInfoNode As XmlNode
                featureMatterInfoNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6)
                For Each fragmatter As XmlElement In featureMatterInfoNode.ChildNodes
                    If fragmatter.Name = "cl_club_ref" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_matter_id" Then
                        fragmatter.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(3).InnerText
                    End If
                    If fragmatter.Name = "matter_name" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_managing_contact_lname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_managing_contact_fname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "lf_contact_id" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_contact_lname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_contact_email" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_contact_fname" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_place_incid" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "cl_date_incid" Then
                        fragmatter.InnerText = csvtoxmInvoiceInfoNode.ChildNodes(0).InnerText
                    End If
                    If fragmatter.Name = "matter_final_bill" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_total_detail_fees" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_total_detail_exp" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_tax_on_fees" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_tax_on_exp" Then
                        fragmatter.InnerText = "0"
                    End If
                    If fragmatter.Name = "matter_adj_on_fees" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_adj_on_exp" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_net_fees" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_net_exp" Then
                        fragmatter.InnerText = String.Empty
                    End If
                    If fragmatter.Name = "matter_total_due" Then
                        fragmatter.InnerText = "0"
                    End If

                Next
                Dim cocounselNode As XmlNode
                cocounselNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(21)
                cocounselNode.Attributes("vendor").Value = String.Empty
                For Each fragmatter As XmlElement In featureMatterInfoNode.ChildNodes

                    If fragmatter.Name = "extend_data" Then
                        For Each fragcocounsel As XmlElement In fragmatter.ChildNodes
                            If fragcocounsel.Name = "ext_name" Then
                                fragcocounsel.InnerText = String.Empty
                            End If
                            If fragcocounsel.Name = "ext_value" Then
                                fragcocounsel.InnerText = String.Empty
                            End If
                        Next
                    End If
                Next
                Dim Fees As String
                Fees = "<Fees>"
                Dim counfee As Integer = 0
                Dim IFeeNumber As Integer = 0
                For Each node As XmlElement In csvtoxmInvoiceInfoNode.ChildNodes
                    If node.Name = "LINE_ITEM_NUMBER" Then
                        counfee = counfee + 1
                        If (IFeeNumber <> counfee And IFeeNumber <> 0) Then
                            Fees = Fees & "</Fee" & CStr(IFeeNumber) & ">"
                        End If
                        Fees = Fees & "<Fee" & CStr(counfee) & ">"
                        Fees = Fees + node.OuterXml
                        IFeeNumber = counfee
                    End If
                    If node.Name = "EXP_FEE_INV_ADJ_TYPE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_NUMBER_OF_UNITS" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_ADJUSTMENT_AMOUNT" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_TOTAL" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_DATE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_TASK_CODE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_EXPENSE_CODE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_ACTIVITY_CODE" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "TIMEKEEPER_ID" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_DESCRIPTION" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LAW_FIRM_ID" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "LINE_ITEM_UNIT_COST" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "TIMEKEEPER_NAME" Then
                        Fees = Fees + node.OuterXml
                    End If
                    If node.Name = "TIMEKEEPER_CLASSIFICATION" Then
                        Fees = Fees + node.OuterXml
                    End If
                    ' The 24-column header keeps its trailing brackets, so this column is matched
                    ' by its encoded name.
                    If node.Name = "CLIENT_MATTER_ID_x005B__x005D_" Then
                        Fees = Fees + node.OuterXml
                    End If
                Next
                Fees = Fees & "</Fee" & CStr(IFeeNumber) & ">"
                Fees = Fees & "</Fees>"

                Dim feeDoc As XmlDocument
                feeDoc = New XmlDocument
                Dim templateDoc As XmlDocument
                templateDoc = New XmlDocument
                feeDoc.LoadXml(Fees)
                Dim strfees, strExpense As String
                strfees = "<Fees>"
                strExpense = "<Expence>"
                For i As Integer = 0 To feeDoc.ChildNodes(0).ChildNodes.Count - 1
                    Dim lineNode As XmlElement
                    lineNode = CType(feeDoc.ChildNodes(0).ChildNodes(i), XmlElement)
                    If lineNode.ChildNodes(1).InnerText = "F" Or lineNode.ChildNodes(1).InnerText = "IF" Then
                        strfees = strfees + lineNode.OuterXml
                    Else
                        strExpense = strExpense + lineNode.OuterXml
                    End If

                Next
                strfees = strfees + "</Fees>"
                strExpense = strExpense + "</Expence>"
                templateDoc.LoadXml(strfees)

                Dim feeLine As Integer
                Dim k As Integer
                Dim tempdecFeeAmount As Double
                Dim FeeAmount As Double
                Dim rateAmount As Double
                Dim UnitAmount As Double
                Dim TotalAmount As Double
                feeLine = 0
                k = 23
                tempdecFeeAmount = 0.0
                FeeAmount = 0.0
                rateAmount = 0.0
                UnitAmount = 0.0
                TotalAmount = 0.0
                If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                    ' Same slot walk as in UpdateNewLedesXML: k runs from 23 to 23 + feecount,
                    ' with odd slots for the line and even slots for its adjustment.
                    For k = 23 And k To k + feecount
                        Dim FeeAmountpos As XmlNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(k)

                        Dim lineNode As XmlElement
                        lineNode = CType(templateDoc.ChildNodes(0).ChildNodes(feeLine), XmlElement)
                        Dim modFee As Integer = k Mod 2

                        If modFee <> 0 Then


                            If lineNode.ChildNodes(4).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(4).InnerText) Then
                                tempdecFeeAmount = tempdecFeeAmount + CDbl(lineNode.ChildNodes(4).InnerText)

                            End If
                            If lineNode.ChildNodes(3).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(3).InnerText) Then
                                FeeAmount = CDbl(lineNode.ChildNodes(3).InnerText)

                            End If
                            If lineNode.ChildNodes(2).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(2).InnerText) Then
                                UnitAmount = CDbl(lineNode.ChildNodes(2).InnerText)

                            End If
                            If lineNode.ChildNodes(12).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(12).InnerText) Then
                                rateAmount = CDbl(lineNode.ChildNodes(12).InnerText)

                            End If
                            If lineNode.ChildNodes(4).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(4).InnerText) Then
                                TotalAmount = CDbl(lineNode.ChildNodes(4).InnerText)

                            End If
                            Dim c As Double
                            c = UnitAmount * rateAmount + FeeAmount
                            ' Compared to the cent, so a rate times hours that a Double can't hold
                            ' exactly still matches its line total.
                            If Math.Round(c, 2) <> TotalAmount Then
                                ISAmountcorrect = False
                            End If
                            ' Without a unit cost the slot is emptied; this version keeps no count
                            ' of emptied slots.
                            If lineNode.ChildNodes(12).InnerText <> String.Empty Then

                                For Each slotChild As XmlElement In FeeAmountpos
                                    If slotChild.Name = "charge_date" Then
                                        slotChild.InnerText = lineNode.ChildNodes(5).InnerText
                                    End If
                                    If slotChild.Name = "tk_id" Then
                                        slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                                    End If
                                    If slotChild.Name = "charge_desc" Then
                                        ' This branch runs only when the fee list has lines, so
                                        ' the description is always copied from the line.
                                        If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                                            slotChild.InnerText = Replacequotes(lineNode.ChildNodes(10).InnerText)
                                        Else
                                            slotChild.InnerText = String.Empty
                                        End If
                                    End If
                                    If slotChild.Name = "acca_task" Then
                                        slotChild.InnerText = String.Empty
                                    End If
                                    If slotChild.Name = "acca_activity" Then
                                        slotChild.InnerText = String.Empty
                                    End If
                                    If slotChild.Name = "charge_type" Then
                                        If lineNode.ChildNodes(2).InnerText = "1" Then
                                            slotChild.InnerText = "F"
                                        Else
                                            slotChild.InnerText = "U"
                                        End If
                                    End If
                                    If slotChild.Name = "units" Then
                                        If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                                            If lineNode.ChildNodes(2).InnerText = String.Empty Then
                                                slotChild.InnerText = "0"
                                            Else
                                                Dim No_Dot_Value As String = lineNode.ChildNodes(2).InnerText
                                                slotChild.InnerText = No_Dot_Value
                                            End If
                                        Else
                                            slotChild.InnerText = "0"
                                        End If
                                    End If
                                    If slotChild.Name = "rate" Then
                                        If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                                            If lineNode.ChildNodes(12).InnerText = String.Empty Then
                                                slotChild.InnerText = "0"
                                            Else
                                                Dim No_Dot_Value As String = lineNode.ChildNodes(12).InnerText
                                                slotChild.InnerText = No_Dot_Value
                                            End If
                                        Else
                                            slotChild.InnerText = "0"
                                        End If
                                    End If
                                    If slotChild.Name = "base_amount" Then
                                        If lineNode.ChildNodes(4).InnerText = String.Empty Then
                                            slotChild.InnerText = "0"
                                        Else
                                            Dim UnitvalueNew As Double
                                            Dim rateValueNew As Double
                                            If lineNode.ChildNodes(2).InnerText <> String.Empty Then
                                                UnitvalueNew = lineNode.ChildNodes(2).InnerText
                                            Else
                                                UnitvalueNew = 0.0
                                            End If

                                            If lineNode.ChildNodes(12).InnerText <> String.Empty Then
                                                rateValueNew = lineNode.ChildNodes(12).InnerText
                                            Else
                                                rateValueNew = 0.0
                                            End If
                                            slotChild.InnerText = UnitvalueNew * rateValueNew

                                        End If
                                    End If
                                    If slotChild.Name = "total_amount" Then
                                        If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                                            slotChild.InnerText = lineNode.ChildNodes(4).InnerText
                                        Else
                                            slotChild.InnerText = CStr(0)
                                        End If
                                    End If
                                Next
                            Else
                                templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(k).RemoveAll()
                            End If
                        Else

                            ' Moves to the next fee line after its adjustment slot. Unlike in
                            ' UpdateNewLedesXML, the slot is filled whether or not the adjustment
                            ' is zero, and empty text becomes 0 for rate and base_amount.
                            feeLine = feeLine + 1

                            For Each slotChild As XmlElement In FeeAmountpos.ChildNodes
                                If slotChild.Name = "charge_date" Then
                                    slotChild.InnerText = lineNode.ChildNodes(5).InnerText
                                End If
                                If slotChild.Name = "tk_id" Then
                                    slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                                End If
                                If slotChild.Name = "charge_desc" Then
                                    If lineNode.ChildNodes(12).InnerText <> String.Empty Then
                                        slotChild.InnerText = "Adjustments"
                                    Else
                                        slotChild.InnerText = Replacequotes(lineNode.ChildNodes(10).InnerText)
                                    End If
                                End If
                                If slotChild.Name = "acca_task" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "acca_activity" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "charge_type" Then
                                    slotChild.InnerText = "F"
                                End If
                                If slotChild.Name = "units" Then
                                    If lineNode.ChildNodes(2).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = "1"
                                    End If
                                End If
                                If slotChild.Name = "rate" Then
                                    If lineNode.ChildNodes(3).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = lineNode.ChildNodes(3).InnerText
                                    End If
                                End If
                                If slotChild.Name = "base_amount" Then
                                    If lineNode.ChildNodes(3).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = lineNode.ChildNodes(3).InnerText
                                    End If
                                End If
                                If slotChild.Name = "total_amount" Then

                                    slotChild.InnerText = lineNode.ChildNodes(4).InnerText
                                End If
                            Next
                        End If

                    Next
                Else
                    ' With no fee lines k still holds 23, so the template's single fee slot is
                    ' emptied and later stripped.
                    Dim FeeAmountpos1 As XmlNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(k)
                    FeeAmountpos1.RemoveAll()
                End If
                Dim expenseLine As Integer
                Dim expenseSlot As Integer
                Dim tempdecExpanseAmount As Double


                templateDoc.LoadXml(strExpense)
                ' 24 + feecount is the slot after the last fee slot, and the For below starts at
                ' the same value.
                expenseSlot = 24 + feecount

                If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                    ' Walks the expense slots as in UpdateNewLedesXML, one expense line per slot.
                    For expenseSlot = 23 + feecount + 1 And expenseSlot To expenseSlot + Expencecount
                        Dim Feedocchildnode As XmlNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(expenseSlot)
                        Dim lineNode As XmlElement = CType(templateDoc.ChildNodes(0).ChildNodes(expenseLine), XmlElement)
                        expenseLine = expenseLine + 1
                        If lineNode.ChildNodes(4).InnerText <> String.Empty And IsNumeric(lineNode.ChildNodes(4).InnerText) Then
                            tempdecExpanseAmount = tempdecExpanseAmount + CDbl(lineNode.ChildNodes(4).InnerText)

                        End If
                        For Each slotChild As XmlElement In Feedocchildnode.ChildNodes
                            If slotChild.Name = "charge_date" Then
                                slotChild.InnerText = lineNode.ChildNodes(5).InnerText
                            End If
                            If slotChild.Name = "tk_id" Then
                                slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                            End If
                            If slotChild.Name = "charge_desc" Then
                                ' ChildNodes(0) is the LINE_ITEM_NUMBER element, and its child
                                ' count is zero only when that number is empty. Such a line gets
                                ' an empty description and 0 for expense code, units, rate and
                                ' base_amount.
                                If lineNode.ChildNodes(0).ChildNodes.Count > 0 Then
                                    slotChild.InnerText = Replacequotes(lineNode.ChildNodes(10).InnerText)
                                Else
                                    slotChild.InnerText = String.Empty
                                End If
                            End If
                            If slotChild.Name = "acca_task" Then
                                slotChild.InnerText = String.Empty
                            End If
                            If slotChild.Name = "acca_expense" Then
                                If lineNode.ChildNodes(0).ChildNodes.Count > 0 Then
                                    If lineNode.ChildNodes(7).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = lineNode.ChildNodes(7).InnerText
                                    End If
                                Else
                                    slotChild.InnerText = "0"
                                End If
                            End If
                            If slotChild.Name = "charge_type" Then
                                ' Expense charge_type is always left empty in this layout.
                                slotChild.InnerText = String.Empty
                            End If
                            If slotChild.Name = "units" Then
                                If lineNode.ChildNodes(0).ChildNodes.Count > 0 Then
                                    If lineNode.ChildNodes(2).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = lineNode.ChildNodes(2).InnerText
                                    End If
                                Else
                                    slotChild.InnerText = "0"
                                End If
                            End If
                            If slotChild.Name = "rate" Then
                                If lineNode.ChildNodes(0).ChildNodes.Count > 0 Then
                                    If lineNode.ChildNodes(12).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = lineNode.ChildNodes(12).InnerText
                                    End If
                                Else
                                    slotChild.InnerText = "0"
                                End If
                            End If
                            If slotChild.Name = "base_amount" Then
                                If lineNode.ChildNodes(0).ChildNodes.Count > 0 Then
                                    If lineNode.ChildNodes(4).InnerText = String.Empty Then
                                        slotChild.InnerText = "0"
                                    Else
                                        slotChild.InnerText = lineNode.ChildNodes(4).InnerText
                                    End If
                                Else
                                    slotChild.InnerText = "0"
                                End If
                            End If
                            If slotChild.Name = "total_amount" Then
                                If lineNode.ChildNodes(4).InnerText = String.Empty Then
                                    slotChild.InnerText = "0"
                                Else
                                    slotChild.InnerText = lineNode.ChildNodes(4).InnerText
                                End If
                            End If
                        Next
                    Next
                Else
                    ' With no expense lines, the single expense slot is emptied. Only
                    ' "<fee></fee>" is stripped at the end, so this empty expense stays in the
                    ' output.
                    Dim Feedocchildnode1 As XmlNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(expenseSlot)
                    Feedocchildnode1.RemoveAll()
                End If

                For sumtknewvl As Integer = 1 To feecount
                    Dim Feedocchildnode As XmlNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6)

                    Dim fragsum As XmlDocumentFragment = templateXML.CreateDocumentFragment
                    fragsum.InnerXml = ("<tksum><tk_id></tk_id><tk_lname></tk_lname><tk_fname />" & _
                        "<tk_level></tk_level><tk_rate></tk_rate><tk_hours></tk_hours><tk_cost></tk_cost></tksum>")
                    Dim clousenode As XmlNode
                    clousenode = fragsum.Clone()
                    Feedocchildnode.InsertBefore(clousenode, Feedocchildnode.ChildNodes(23))
                Next

                Dim tk As Integer
                tk = 22
                Dim tkFeeLine As Integer
                Dim tkvalue As String
                tkFeeLine = 0

                tkvalue = String.Empty
                templateDoc.LoadXml(strfees)
                If templateDoc.ChildNodes(0).ChildNodes.Count > 0 Then
                    ' Walks the timekeeper summaries from child 22 as in UpdateNewLedesXML,
                    ' filling an entry only when the timekeeper id changes; the first name is left
                    ' empty here.
                    For tk = 22 To tk + feecount
                        Dim Feedocchildnode As XmlNode = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6).ChildNodes(tk)
                        Dim lineNode As XmlElement = CType(templateDoc.ChildNodes(0).ChildNodes(tkFeeLine), XmlElement)
                        Dim modTk As Integer = tk Mod 2
                        If modTk = 1 Then
                            tkFeeLine = tkFeeLine + 1
                        End If

                        If tkvalue <> lineNode.ChildNodes(9).InnerText Then
                            For Each slotChild As XmlElement In Feedocchildnode.ChildNodes
                                If slotChild.Name = "tk_id" Then
                                    slotChild.InnerText = lineNode.ChildNodes(9).InnerText
                                    tkvalue = lineNode.ChildNodes(9).InnerText
                                End If
                                If slotChild.Name = "tk_lname" Then
                                    slotChild.InnerText = Replacequotes(lineNode.ChildNodes(13).InnerText)
                                End If
                                If slotChild.Name = "tk_fname" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_level" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_rate" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_hours" Then
                                    slotChild.InnerText = String.Empty
                                End If
                                If slotChild.Name = "tk_cost" Then
                                    slotChild.InnerText = String.Empty
                                End If
                            Next
                        End If

                    Next
                End If

                Dim matterDue As XmlNode
                matterDue = templateInvoiceRootNode.ChildNodes(3).ChildNodes(6)

                For Each mattertotaldue As XmlElement In matterDue.ChildNodes

                    If mattertotaldue.Name = "matter_total_due" Then
                        Dim TimeTotal As Double
                        Dim ExpTotal As Double
                        Dim GrandTimeTotal As Double
                        ' matter_total_due adds the fee line totals, summed once per line on the
                        ' odd slots, to the expense totals, so fees of 100 and 50 and an expense
                        ' of 20 give 170.
                        ExpTotal = tempdecExpanseAmount
                        TimeTotal = tempdecFeeAmount

                        GrandTimeTotal = ExpTotal + TimeTotal
                        mattertotaldue.InnerText = GrandTimeTotal
                    End If
                Next

            End If
            Dim sFinalFullXml As String


            sFinalFullXml = templateXML.OuterXml

            sFinalFullXml = sFinalFullXml.Replace("<fee></fee>", "")

            Return sFinalFullXml
        Catch ex As Exception
            Return Nothing

        End Try
    End Function
    ''' <summary>
    ''' Appends a copy of the invoice element found at xPathQuery/invoice to the node at xPathQuery;
    ''' Clone copies the whole subtree.
    ''' </summary>
    Public Sub addNode(ByVal nodeName As String, ByVal NodeValue As String, ByVal xPathQuery As String, ByRef xmlDoc As XmlDocument)

        Dim InsertNode As XmlNode
        Dim rootnode As XmlNode

        rootnode = xmlDoc.SelectSingleNode(xPathQuery)

        InsertNode = xmlDoc.CreateNode(System.Xml.XmlNodeType.Element, nodeName, "")

        Dim clonenode As XmlNode
        clonenode = xmlDoc.SelectSingleNode(xPathQuery & "/invoice")
        InsertNode = clonenode.Clone()

        rootnode.AppendChild(InsertNode)

    End Sub
    ''' <summary>
    ''' Parses nodeName as markup, not as a name, and adds it to the matter element under
    ''' xPathQuery. Fee slots go in before matter's current last child and expense slots ("expense"
    ''' in NodeValue) go in after it. ConvertToLedesXML must therefore add every fee before any
    ''' expense; adding an expense first would leave fee slots between the expense slots.
    ''' </summary>
    Public Sub addItemNode(ByVal nodeName As String, ByVal NodeValue As String, ByVal xPathQuery As String, ByRef xmlDoc As XmlDocument)
        If NodeValue <> "expense" Then
            Dim doc As XmlDocumentFragment = xmlDoc.CreateDocumentFragment()
            doc.InnerXml = nodeName
            ' Clone copies the fragment, and inserting the fragment inserts its parsed element.
            Dim node As XmlNode = doc.Clone()
            Dim rootnode As XmlNode = xmlDoc.SelectSingleNode(xPathQuery & "/invoice/matter")
            rootnode.InsertBefore(node, rootnode.LastChild)
        Else
            Dim doc As XmlDocumentFragment = xmlDoc.CreateDocumentFragment()
            doc.InnerXml = nodeName
            Dim node As XmlNode = doc.Clone()
            Dim rootnode As XmlNode = xmlDoc.SelectSingleNode(xPathQuery & "/invoice/matter")
            rootnode.InsertAfter(node, rootnode.LastChild)
        End If
    End Sub
    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The text-file route is the default each time the form loads.
        rbtCsv.Checked = True
        rbtXml.Checked = False
    End Sub
    ''' <summary>
    ''' Lets m_objCommon.General.DontAllowToEnter decide which keys the currency combo accepts, and
    ''' a result of 0 cancels the key. If that call throws, the key goes through, because Handled
    ''' keeps its default.
    ''' </summary>
    Private Sub cmbInvoiceCurrency_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbInvoiceCurrency.KeyPress
        Try
            Dim keyPressed As Integer = Asc(e.KeyChar)

            keyPressed = m_objCommon.General.DontAllowToEnter(keyPressed)

            If keyPressed = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
