' Lists, searches, restores, deletes and previews invoice XML files kept in the Data\Archive
' folder under a project directory that initForm records. initForm must run first: it stores that
' directory, loads the club list from the system reference data into the club combo, and fills the
' list view with one row per archived file, moving files that fail the version check to
' Data\Reject. Each row carries the file name without its .xml extension in sub-item 1, and the
' restore, delete and preview handlers rebuild the file path from that value. The Find button
' dispatches on the checked radio button to a search that clears the list and re-adds only
' matching files, while Show All, Restore and Delete call initForm again to rebuild the full list.
Imports BL
Imports Common
Imports System.IO
Imports System.Xml
Imports System.Xml.XPath
Imports System.Xml.Xsl

Public Class frmArchive
    ''' <summary>
    ''' Starts as an empty document and is replaced by initForm only when the reference data loads;
    ''' the club list in initForm and CheckClubID is read from it, so with an empty document
    ''' SelectSingleNode returns Nothing and the ChildNodes access that follows throws.
    ''' </summary>
    Private m_SysRefDataXMLDoc As New XmlDocument
    ''' <summary>
    ''' Holds the invoice being read by initForm and the searches; each one creates it, reads its
    ''' fields for a single list row, then sets it back to Nothing.
    ''' </summary>
    Private m_objInvoice As clsInvoice
    Private m_objGeneral As New clsGeneral
    ''' <summary>
    ''' Set by initForm; every path built in this form starts from it, so all the handlers depend on
    ''' initForm having run first.
    ''' </summary>
    Private m_strCurrentDirectory As String

    ''' <summary>
    ''' Exposes the reference document; initForm assigns through it and the club lookups read
    ''' through it.
    ''' </summary>
    Public Property SysRefDataXMLDoc() As XmlDocument
        Get
            SysRefDataXMLDoc = m_SysRefDataXMLDoc
        End Get
        Set(ByVal Value As XmlDocument)
            m_SysRefDataXMLDoc = Value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        m_objForm.Archive.Close()
    End Sub

    ''' <summary>
    ''' Moves each checked archived invoice back to Data\Invoices, copying before deleting so a
    ''' failed copy leaves the archived file in place; the first exception stops the loop, shows its
    ''' message and skips the refresh, leaving earlier files already moved.
    ''' </summary>
    Private Sub btnRestore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRestore.Click
        Dim i As Integer
        Dim m_strAllInvoicesFolder As String
        Dim m_strArchivedFolder As String
        Try
            m_strAllInvoicesFolder = m_strCurrentDirectory & "\Data\Invoices\"
            'get path of archived folder
            m_strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            Dim strInvNo As String
            For i = 0 To lvwArchivedInvoice.CheckedItems.Count - 1
                If Not lvwArchivedInvoice.CheckedItems(i).SubItems(1).ToString Is Nothing Then
                    strInvNo = lvwArchivedInvoice.CheckedItems(i).SubItems(1).Text
                    ' Sub-item 1 holds the invoice number without its extension, so a row showing
                    ' INV001 moves Archive\INV001.xml to Invoices\INV001.xml.
                    FileCopy(m_strArchivedFolder & strInvNo & ".xml", m_strAllInvoicesFolder & strInvNo & ".xml")
                    Kill(m_strArchivedFolder & strInvNo & ".xml")
                End If
            Next
            txtInvoiceNo.Text = ""
            ' The list is only rebuilt after the loop, so CheckedItems keeps the same rows while
            ' files are being moved; the main form's grid is then reloaded so the restored
            ' invoices appear there.
            initForm(m_strCurrentDirectory)
            My.Forms.frmMain.LoadInvoiceGrid()
        Catch ec As Exception
            MessageBox.Show(ec.Message)
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''' FUNCTION NAME:                           initForm()
    '''' DATE CREATED:                           04-Jul-05
    '''' COMMENTS:                                 FUnction to initialize the form
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '   
    Public Sub initForm(ByVal CurrentProjectDirectory As String)
        'declare necessary local variables
        Dim intCounter As Integer
        Dim ndeList As XmlNode
        Dim ndeClub As XmlNode
        Dim strReturn As String
        Dim strFilename As String
        Dim m_strArchivedFolder As String
        Dim item As ListViewItem
        ' Any failure, including a missing clublist node or an invoice that fails to load, ends
        ' the listing at that point and reports one generic error, so the list may be only partly
        ' filled.
        Try
            m_strCurrentDirectory = CurrentProjectDirectory

            'load information from SystemRef file into array
            strReturn = m_objGeneral.OpenSysRefData(m_strCurrentDirectory)

            'if xmlfile has been loaded
            If strReturn Then
                'assign new instance to xml doc 
                SysRefDataXMLDoc = m_objGeneral.SystemRefData
            End If
            'clear the combo box
            cmbClub.Items.Clear()
            ' The combo shows each club's alias attribute in document order; CheckClubID later
            ' matches the chosen text back to the same node to read its ID.
            ndeList = SysRefDataXMLDoc.SelectSingleNode("/systemdefaults/clublist")
            intCounter = 0

            For Each ndeClub In ndeList.ChildNodes
                cmbClub.Items.Add(ndeClub.Attributes.GetNamedItem("alias").Value)
                intCounter = intCounter + 1
            Next
            ' Index -1 with empty text leaves no club chosen until the user picks one.
            cmbClub.SelectedIndex = -1
            cmbClub.Text = String.Empty
            m_strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            ' Dir with a folder path starts a new enumeration; each later Dir() call without
            ' arguments returns the next name, and an empty string once the folder is exhausted,
            ' which ends the loop.
            strFilename = Dir((m_strArchivedFolder), vbNormal)
            ' Columns are rebuilt before rows are added so the item text and its three sub-items
            ' line up with the four columns.
            LoadColumnDetails()
            lvwArchivedInvoice.Items.Clear()
            lvwArchivedInvoice.MultiSelect = True

            Do While strFilename <> ""
                If strFilename <> "." And strFilename <> ".." Then
                    'Ignore system and hidden files
                    If (GetAttr(m_strArchivedFolder & strFilename) And vbNormal) = 0 Then
                        ' Files that pass the version check are listed; any other file is copied
                        ' to Data\Reject and then removed from the archive, so it no longer
                        ' appears on later loads.
                        If m_objGeneral.CheckXMLVersion(m_strArchivedFolder & strFilename, m_strCurrentDirectory) Then
                            m_objInvoice = New clsInvoice
                            m_objInvoice.LoadInvoice(m_strArchivedFolder & strFilename)
                            ' Drops the last four characters, the .xml extension: "INV001.xml" (10
                            ' characters) becomes "INV001".
                            strFilename = Mid(strFilename, 1, Len(strFilename) - 4)
                            ' The item's own text stays empty and fills the narrow first column;
                            ' the added sub-items become indexes 1, 2 and 3, which is why other
                            ' handlers read the invoice number from SubItems(1).
                            item = New ListViewItem
                            item.SubItems.Add(strFilename.Trim)
                            item.SubItems.Add(m_objInvoice.invoicetoclubreference.Trim)
                            item.SubItems.Add(m_objInvoice.Description.Trim())
                            lvwArchivedInvoice.Items.Add(item)
                            m_objInvoice = Nothing
                        Else
                            FileCopy(m_strArchivedFolder & strFilename, m_strCurrentDirectory & "\Data\Reject\" & strFilename)
                            Kill(m_strArchivedFolder & strFilename)
                        End If
                    End If
                End If
                strFilename = Dir()
            Loop
            ' Resets the search mode to invoice number; when this changes the check,
            ' rbtInvoiceNo_CheckedChanged shows the matching text box.
            rbtInvoiceNo.Checked = True
            lblSearch.Text = "Invoice Number"
        Catch ex As Exception
            m_objCommon.General.ReportError("An error occured while listing the archived invoices.")
        End Try

    End Sub
    ''' <summary>
    ''' Asks for confirmation only when at least one row is checked, then sends each checked
    ''' invoice's file that still exists to the Recycle Bin rather than removing it outright, and
    ''' rebuilds the list. Errors are swallowed, so a failure leaves the list unrefreshed.
    ''' </summary>
    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Dim i As Integer
        Dim Result As Integer
        Dim strArchivedFolder As String
        Try
            strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            If lvwArchivedInvoice.CheckedItems.Count > 0 Then
                Result = MsgBox("Are you sure you want to delete the selected invoices?", MsgBoxStyle.YesNo, "Confirm Invoice Delete")
            Else
                Exit Sub
            End If
            If Result = MsgBoxResult.Yes Then
                Dim strInvNo As String
                For i = 0 To lvwArchivedInvoice.CheckedItems.Count - 1
                    If Not lvwArchivedInvoice.CheckedItems(i).SubItems(1).Text Is Nothing Then
                        strInvNo = lvwArchivedInvoice.CheckedItems(i).SubItems(1).Text
                        If File.Exists(strArchivedFolder & strInvNo & ".xml") Then
                            ' OnlyErrorDialogs keeps the shell's progress and confirmation dialogs
                            ' hidden while still showing any error it meets.
                            My.Computer.FileSystem.DeleteFile(strArchivedFolder & strInvNo & ".xml", FileIO.UIOption.OnlyErrorDialogs, FileIO.RecycleOption.SendToRecycleBin)
                        End If
                    End If
                Next
                initForm(m_strCurrentDirectory)
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the list and fills it with archived invoices matching the active search mode; the
    ''' invoice-number, vessel and reference modes each run their own folder scan, and only the club
    ''' mode uses the scan started here.
    ''' </summary>
    Private Sub btnFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFind.Click
        Dim strArchivedFolder As String
        Dim strFilename As String
        Try
            strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            strFilename = Dir((strArchivedFolder), vbNormal)
            lvwArchivedInvoice.Items.Clear()
            If rbtInvoiceNo.Checked = True Then
                cmdSearchInvoiceNo_click()
                Exit Sub
            ElseIf rbtVessel.Checked = True Then
                cmdSearchVessel_Click()
                Exit Sub
            ElseIf rbtReference.Checked = True Then
                cmdSearchReference_Click()
                Exit Sub
            ElseIf rbtClub.Checked = True Then
                ' Each file is checked against the combo's club; if CheckClubID re-raises an
                ' error, the Catch below ends the scan and keeps the rows already added.
                Do While strFilename <> ""
                    If strFilename <> "." And strFilename <> ".." Then
                        'Ignore system and hidden files
                        If (GetAttr(strArchivedFolder & strFilename) And vbNormal) = 0 Then
                            CheckClubID(strArchivedFolder & strFilename, strFilename)
                        End If
                    End If
                    strFilename = Dir()
                Loop
            End If
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds a row for the archived file when its invoicetoID matches the ID attribute of the club
    ''' whose alias equals the combo text; no row is added when no club is chosen or no alias
    ''' matches.
    ''' </summary>
    Private Sub CheckClubID(ByVal Invoice As String, ByVal filename As String)
        ' On any error the handler at Err_TB re-raises it with this form's type name appended to
        ' the source, passing it up to btnFind_Click.
        On Error GoTo Err_TB
        Dim locfileinfo As String
        Dim fallback As String
        Dim objInvoice As clsInvoice
        Dim ndeList As XmlNode
        Dim ndeClub As XmlElement
        Dim ClubID As String

        locfileinfo = filename

        objInvoice = New BL.clsInvoice
        objInvoice.LoadInvoice(Invoice)

        ndeList = SysRefDataXMLDoc.SelectSingleNode("/systemdefaults/clublist")

        For Each ndeClub In ndeList.ChildNodes
            If cmbClub.Text = ndeClub.Attributes.GetNamedItem("alias").Value Then
                ClubID = ndeClub.GetAttribute("ID")
                ' ID is a string and Val returns a Double, so the comparison is numeric: an ID of
                ' "7" matches an invoicetoID of "007" or "7".
                If ClubID = Val(objInvoice.invoicetoID) Then
                    locfileinfo = Mid(locfileinfo, 1, Len(locfileinfo) - 4)
                    Dim item As New ListViewItem
                    item.SubItems.Add(locfileinfo.Trim)
                    item.SubItems.Add(objInvoice.invoicetoclubreference.Trim)
                    item.SubItems.Add(objInvoice.Description.Trim())
                    lvwArchivedInvoice.Items.Add(item)
                End If
            End If
        Next
        objInvoice = Nothing
        Exit Sub
Err_TB:
        Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & fallback, Err.Description)
        Exit Sub
    End Sub

    ''' <summary>
    ''' Clears any search by rebuilding the full list from the archive folder.
    ''' </summary>
    Private Sub btnShowAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShowAll.Click
        initForm(m_strCurrentDirectory)
    End Sub

    ''' <summary>
    ''' Counts checked rows and refuses when more than one is checked; with none checked nothing
    ''' happens, and with one the preview is built for that file.
    ''' </summary>
    Private Sub btnPrintPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrintPreview.Click

        'PRINT SELECTED INVOICE
        Dim i As Integer

        Try
            Dim ModelName As String
            Dim count As Integer
            count = 0
            For i = 0 To lvwArchivedInvoice.CheckedItems.Count - 1
                If Not lvwArchivedInvoice.CheckedItems(i).SubItems(1).Text Is Nothing Then
                    count = count + 1
                End If
            Next
            If count > 1 Then
                MsgBox("Please select only one invoice for viewing")
                Exit Sub
            End If

            'get path of archived folder
            Dim invoiceSelected As String
            invoiceSelected = m_strCurrentDirectory & "\Data\Archive\"
            For i = 0 To lvwArchivedInvoice.CheckedItems.Count - 1
                If Not lvwArchivedInvoice.CheckedItems(i).SubItems(1).Text Is Nothing Then
                    ModelName = lvwArchivedInvoice.CheckedItems(i).SubItems(1).Text
                    ' The loop reaches this call at most once, because the count above allowed
                    ' only one checked row.
                    GetPrintPreview(invoiceSelected & ModelName & ".xml")
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Builds an HTML preview of one invoice file by applying Data\Lookup\StyleSheet.xsl and
    ''' writing the output to Data\Lookup\result.html, then opens that file with the program the
    ''' system associates with HTML.
    ''' </summary>
    Public Sub GetPrintPreview(ByVal invoiceSelected As String)
        Dim path As String
        Dim path1 As String
        Dim strAllInvoicesFolder As String
        Dim objXmlReader As XPathDocument
        Dim xtwrIFFile As XmlTextWriter
        Dim invoicesourcepathLookup As String
        Dim xsltDataFile As XslCompiledTransform
        strAllInvoicesFolder = m_strCurrentDirectory
        'file path 
        invoicesourcepathLookup = m_strCurrentDirectory & "\Data\Lookup\StyleSheet.xsl"
        path1 = m_strCurrentDirectory
        ' The last character of the directory is removed before appending, so "C:\App\" gives
        ' "C:\App\Data\Lookup\result.html", while the stylesheet path above is appended to the
        ' directory unchanged.
        path = path1.Remove(path1.Length - 1, 1) & "\Data\Lookup\result.html"
        Dim browser_window As System.Diagnostics.Process = New System.Diagnostics.Process

        Try
            If IO.File.Exists(path) = True Then
            Else
                ' Create returns an open stream; closing it at once releases the file so the
                ' writer below can open it.
                IO.File.Create(path).Close()
            End If

            objXmlReader = New XPathDocument(invoiceSelected)

            xsltDataFile = New XslCompiledTransform
            xsltDataFile.Load(invoicesourcepathLookup)
            ' The writer creates or overwrites result.html and writes UTF-16 text, so each preview
            ' replaces the previous one.
            xtwrIFFile = New XmlTextWriter(path, System.Text.Encoding.Unicode)
            xsltDataFile.Transform(objXmlReader, Nothing, xtwrIFFile)

            'close writer
            xtwrIFFile.Close()
            ' The writer is closed before launching so its output is flushed and the file
            ' unlocked; UseShellExecute lets Start open an .html document through its file
            ' association instead of running it as a program.
            browser_window.StartInfo.UseShellExecute = True

            'set file name
            browser_window.StartInfo.FileName = path
            browser_window.Start()
        Catch ex As Exception
            ' Any failure in loading, transforming or launching shows this same message.
            MsgBox("Error while Generate the report")
        End Try
    End Sub

    ''' <summary>
    ''' Each of the four radio handlers acts only for the button that became checked, since
    ''' CheckedChanged also fires on the one being cleared; it shows the single input that btnFind's
    ''' search for that mode reads.
    ''' </summary>
    Private Sub rbtInvoiceNo_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtInvoiceNo.CheckedChanged
        If rbtInvoiceNo.Checked = True Then
            txtInvoiceNo.Visible = True
            txtReferenceNo.Visible = False
            txtVesselName.Visible = False
            lblSearch.Text = "Invoice Number:"

            cmbClub.Visible = False
        End If
    End Sub

    Private Sub rbtVessel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtVessel.CheckedChanged
        If rbtVessel.Checked = True Then
            txtInvoiceNo.Visible = False
            txtReferenceNo.Visible = False
            txtVesselName.Visible = True
            lblSearch.Text = "Vessel Name:"

            cmbClub.Visible = False
        End If
    End Sub

    Private Sub rbtReference_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtReference.CheckedChanged
        If rbtReference.Checked = True Then
            txtInvoiceNo.Visible = False
            txtReferenceNo.Visible = True
            txtVesselName.Visible = False
            lblSearch.Text = "Reference No:"

            cmbClub.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Club mode uses the combo instead of a text box; its alias text is matched in CheckClubID.
    ''' </summary>
    Private Sub rbtClub_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtClub.CheckedChanged
        If rbtClub.Checked = True Then
            txtInvoiceNo.Visible = False
            txtReferenceNo.Visible = False
            txtVesselName.Visible = False
            lblSearch.Text = "Club:"

            cmbClub.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Matches on the file name alone, before loading the invoice, as a case-insensitive prefix:
    ''' typing "inv0" matches "INV0012.xml", and an empty box matches every .xml file. Characters
    ''' such as ?, # and [ in the typed text act as Like wildcards.
    ''' </summary>
    Private Sub cmdSearchInvoiceNo_click()
        Dim strFilename As String
        Dim item As ListViewItem
        Dim m_strArchivedFolder As String
        Try
            m_strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            strFilename = Dir((m_strArchivedFolder), vbNormal)
            lvwArchivedInvoice.Items.Clear()
            Do While strFilename <> ""
                If strFilename <> "." And strFilename <> ".." Then
                    'Ignore system and hidden files
                    If (GetAttr(m_strArchivedFolder & strFilename) And vbNormal) = 0 Then
                        If UCase(strFilename) Like UCase(txtInvoiceNo.Text & "*.xml") Then
                            m_objInvoice = New BL.clsInvoice
                            m_objInvoice.LoadInvoice(m_strArchivedFolder & strFilename)
                            item = New ListViewItem
                            item.SubItems.Add(Mid(strFilename, 1, Len(strFilename) - 4).Trim)
                            item.SubItems.Add(m_objInvoice.invoicetoclubreference.Trim)
                            item.SubItems.Add(m_objInvoice.Description.Trim())
                            lvwArchivedInvoice.Items.Add(item)
                            m_objInvoice = Nothing
                        End If
                    End If
                End If
                strFilename = Dir()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Scans the archive and lets CheckVesselName decide, file by file, whether to add a row.
    ''' </summary>
    Private Sub cmdSearchVessel_Click()
        Dim strFilename As String
        Dim m_strArchivedFolder As String
        Try
            m_strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            strFilename = Dir((m_strArchivedFolder), vbNormal)
            lvwArchivedInvoice.Items.Clear()
            Do While strFilename <> ""
                If strFilename <> "." And strFilename <> ".." Then
                    'Ignore system and hidden files
                    If (GetAttr(m_strArchivedFolder & strFilename) And vbNormal) = 0 Then
                        CheckVesselName(m_strArchivedFolder & strFilename, strFilename)
                    End If
                End If
                strFilename = Dir()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Same scan as the vessel search, with CheckReferenceNo deciding for each file.
    ''' </summary>
    Private Sub cmdSearchReference_Click()
        Dim strFilename As String
        Dim m_strArchivedFolder As String
        Try
            m_strArchivedFolder = m_strCurrentDirectory & "\Data\Archive\"
            strFilename = Dir((m_strArchivedFolder), vbNormal)
            lvwArchivedInvoice.Items.Clear()
            Do While strFilename <> ""
                If strFilename <> "." And strFilename <> ".." Then
                    'Ignore system and hidden files
                    If (GetAttr(m_strArchivedFolder & strFilename) And vbNormal) = 0 Then
                        CheckReferenceNo(m_strArchivedFolder & strFilename, strFilename)
                    End If
                End If
                strFilename = Dir()
            Loop
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Adds a row when the invoice's invoicefromclubref starts with the typed text, ignoring case;
    ''' unlike the other searches, the second column then shows this reference instead of
    ''' invoicetoclubreference, and the name is not trimmed. Errors are swallowed, so a file that
    ''' fails to load is skipped and the scan goes on.
    ''' </summary>
    Private Sub CheckReferenceNo(ByVal Invoice As String, ByVal filename As String)
        Try
            Dim locfileinfo As String
            locfileinfo = filename
            m_objInvoice = New BL.clsInvoice
            m_objInvoice.LoadInvoice(Invoice)
            If UCase(m_objInvoice.invoicefromclubref) Like UCase(txtReferenceNo.Text & "*") Then
                locfileinfo = Mid(locfileinfo, 1, Len(locfileinfo) - 4)
                Dim item As New ListViewItem
                item.SubItems.Add(locfileinfo)
                item.SubItems.Add(m_objInvoice.invoicefromclubref.Trim)
                item.SubItems.Add(m_objInvoice.Description.Trim())
                lvwArchivedInvoice.Items.Add(item)
            End If
            m_objInvoice = Nothing
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Adds a row when the vessel name starts with the typed text, ignoring case, so an empty box
    ''' matches every invoice that loads; errors are swallowed per file as in CheckReferenceNo.
    ''' </summary>
    Private Sub CheckVesselName(ByVal Invoice As String, ByVal filename As String)
        Try
            Dim locfileinfo As String
            locfileinfo = filename
            m_objInvoice = New clsInvoice
            m_objInvoice.LoadInvoice(Invoice)

            If UCase(m_objInvoice.vesselname) Like UCase(txtVesselName.Text & "*") Then
                locfileinfo = Mid(locfileinfo, 1, Len(locfileinfo) - 4)
                Dim item As New ListViewItem
                item.SubItems.Add(locfileinfo)
                item.SubItems.Add(m_objInvoice.invoicetoclubreference.Trim)
                item.SubItems.Add(m_objInvoice.Description.Trim())
                lvwArchivedInvoice.Items.Add(item)
            End If
            m_objInvoice = Nothing
        Catch ex As Exception
        End Try
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''' FUNCTION NAME:                                                          LoadColumnDetails()
    '''' DATE CREATED:                                                          6-Aug-2004
    '''' COMMENTS:                                                                FUnctionto load column details
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ' 

    Public Sub LoadColumnDetails()
        ' Clearing first keeps repeated initForm calls from adding a second set of columns.
        lvwArchivedInvoice.Columns.Clear()
        ' The untitled 20-pixel column holds the item's empty text, leaving room for its check
        ' box; the header row is hidden below.
        lvwArchivedInvoice.Columns.Add("", 20, HorizontalAlignment.Center)
        lvwArchivedInvoice.Columns.Add("InvoiceNo", 200, HorizontalAlignment.Left)
        lvwArchivedInvoice.Columns.Add("ClubRefNo", 200, HorizontalAlignment.Left)
        lvwArchivedInvoice.Columns.Add("Description", 100, HorizontalAlignment.Left)
        lvwArchivedInvoice.HeaderStyle = ColumnHeaderStyle.None
    End Sub

    ''' <summary>
    ''' Keeps checking and selection in step: checking a row selects it, and ItemSelectionChanged
    ''' below checks a selected row, so a click on a row also checks it. Setting a value already in
    ''' place raises no further event, which ends the round trip.
    ''' </summary>
    Private Sub lvwArchivedInvoice_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lvwArchivedInvoice.ItemChecked, lvwArchivedInvoice.ItemChecked
        If e.Item.Checked = True Then
            e.Item.Selected = True
        Else
            e.Item.Selected = False
        End If
    End Sub

    Private Sub lvwArchivedInvoice_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lvwArchivedInvoice.ItemSelectionChanged
        e.Item.Checked = e.IsSelected
    End Sub

    ''' <summary>
    ''' The key code is passed through m_objCommon.General.DontAllowToEnter; a returned zero marks
    ''' the key handled so it never reaches the combo.
    ''' </summary>
    Private Sub cmbClub_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbClub.KeyPress
        Dim KeyAscii As Integer
        Try
            KeyAscii = Asc(e.KeyChar)
            KeyAscii = m_objCommon.General.DontAllowToEnter(KeyAscii)
            If KeyAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clears the combo text when the form first loads.
    ''' </summary>
    Private Sub frmArchive_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cmbClub.Text = String.Empty
    End Sub
End Class
