' Lists invoice XML files from two data folders, Data\Invoices and Data\Imports, in two grids, and
' opens other dialogs for the selected entry. On load the form derives the project folder from the
' executable path, clears leftover attachment folders, builds the two tables, fills both grids,
' points the report stylesheet at the local CSS file and opens reference data through the shared
' common object. Each grid loader scans its folder, loads each XML file into m_objInvoice and
' copies its fields into a row; a file that fails the version check is moved to Data\Reject. Edit,
' remove and print choose a grid by calling Focus() on it, then build the file path from the row's
' invoice number plus ".xml". Printing transforms that XML with the stylesheet into a temporary
' HTML page and opens the page through the shell.
Imports System.Xml
Imports System.Xml.Xsl

Public Class frmMain

    ''=============================================================================
    '' Private Variables
    ''=============================================================================
    Private m_objInvoice As BL.clsInvoice
    ''' <summary>
    ''' Rows shown in the invoice grid. Columns are added once in frmMain_Load; LoadInvoiceGrid
    ''' clears and refills the rows, then binds the table to dgvInvoice.
    ''' </summary>
    Private m_dtInvoice As New DataTable
    ''' <summary>
    ''' Rows shown in the import grid. It has the same layout as m_dtInvoice and is filled by
    ''' LoadImportGrid.
    ''' </summary>
    Private m_dtImport As New DataTable

    ''' <summary>
    ''' Invoice number last accepted by DoEdit, or the text "Nothing" when the selection was empty;
    ''' btnRemove builds its file paths from it.
    ''' </summary>
    Private mNumberPrinting As String

    ''' <summary>
    ''' Set by DoEdit; each caller checks it right after that call to decide whether to go on.
    ''' </summary>
    Private mIsData As Boolean
    ''' <summary>
    ''' Counts files loaded by both grid loaders; neither loader resets it, so each refresh adds to
    ''' the earlier count.
    ''' </summary>
    Private m_number As Integer

    ''' <summary>
    ''' Full path of the running executable; it is read only to derive the project folder below.
    ''' </summary>
    Private m_strCurrentDirectory As String
    ''' <summary>
    ''' Folder holding the executable, with its trailing separator; every data path in this form is
    ''' built from it.
    ''' </summary>
    Private m_strCurrentProjectDirectory As String

    ''' <summary>
    ''' Every step sits in one Try. A failure skips the remaining steps and is reported, and the form
    ''' still shows.
    ''' </summary>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both objects are created before the Try, so an exception here is not caught by the
        ' handler below; the rest of the form reaches the General helpers and the child forms
        ' through them.
        m_objForm = New clsFormObjects
        m_objCommon = New clsCommonObject
        Try
            'Set Current Director and Project
            m_strCurrentDirectory = Application.ExecutablePath
            ' Strips the 11 characters of "Daldavo.exe" from the executable path, so the folder
            ' keeps its trailing separator: "C:\Apps\Daldavo.exe" gives "C:\Apps\". Later paths
            ' append "\Data\..." to it, and RemoveAllFile appends "Data\Attached\" with no
            ' leading separator.
            m_strCurrentProjectDirectory = m_strCurrentDirectory.Remove(Len(m_strCurrentDirectory) - 11, 11)

            ' Runs before the grids are built, clearing attachment folders left from an earlier
            ' session.
            RemoveAllFile()

            ' Both tables get the same six columns, and the row builders, grid formatters and
            ' handlers look them up by these exact strings, so a rename must change every lookup.
            ' Total Amount is a Double so the grid's numeric format applies to it.
            With m_dtInvoice.Columns
                .Add(New DataColumn("Invoice #", GetType(System.String)))
                .Add(New DataColumn("Club Ref.", GetType(System.String)))
                .Add(New DataColumn("Vessel Name", GetType(System.String)))
                .Add(New DataColumn("Description", GetType(System.String)))
                .Add(New DataColumn("Total Amount", GetType(System.Double)))
                .Add(New DataColumn("Their Ref.", GetType(System.String)))
            End With

            ' Same layout as m_dtInvoice, so GetImportedInfo can mirror GetInvoiceInfo field for
            ' field.
            With m_dtImport.Columns
                .Add(New DataColumn("Invoice #", GetType(System.String)))
                .Add(New DataColumn("Club Ref.", GetType(System.String)))
                .Add(New DataColumn("Vessel Name", GetType(System.String)))
                .Add(New DataColumn("Description", GetType(System.String)))
                .Add(New DataColumn("Total Amount", GetType(System.Double)))
                .Add(New DataColumn("Their Ref.", GetType(System.String)))
            End With

            'LOAD INVOICE GRID
            LoadInvoiceGrid()

            'LOAD IMPORTED GRID
            LoadImportGrid()

            ' all stylesheet has been updated with the local path.
            '----------------------------------------------------------
            UpdateStylesheet(m_strCurrentProjectDirectory)

            'CHECK FOR UPDATE
            Dim objVersion As New BL.ClsVersion
            ' The version description read here is shown on the splash form, which Timer_Tick
            ' later closes.
            objVersion.LoadLocalVersionInfo(m_strCurrentProjectDirectory)
            frmSplash.lblVersion.Text = "Version:" & objVersion.CurrentDescription

            ''Create If No Lookup Ref Found.
            ''----------------------------------------------
            m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory)
            ' These run whether or not the grid loaders above already opened the reference sets;
            ' later handlers open a set only when it is still Nothing.
            m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory)

            'CHECK FOR UPDATE
            Dim blnUpdateExists As Boolean
            blnUpdateExists = m_objCommon.General.NewerVersionExists(m_strCurrentProjectDirectory)

            'CHECK FOR VERSION
            Dim blnExist As Boolean
            ' IsDisabled is checked again by the import, new, edit, remove, archive and sent
            ' handlers and by both double-click handlers before they act.
            blnExist = m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory)

            ' Sets the tab control's back colour; the tab headers themselves are painted by
            ' tabCtrlDaldavo_DrawItem.
            tabCtrlDaldavo.BackColor = Color.CadetBlue
        Catch ex As Exception
            ' Any exception from the steps above, including those re-raised by the grid loaders,
            ' ends here with a generic message and no detail.
            m_objCommon.General.ReportError("An error occured while starting the program.")
        End Try
    End Sub

    ''' <summary>
    ''' Rewrites StyleSheet.xsl in place so that its link element points at the absolute path of
    ''' Styles.css, which lets the HTML written to TempPage.html find the CSS. Failures to load,
    ''' edit or save the file are swallowed without a message.
    ''' </summary>
    Public Sub UpdateStylesheet(ByVal currentDirectory As String)
        Try
            ' The same file as "StyleSheet.xsl" in btnPrint_Click and the print previews.
            Dim stylesheetPath As String = currentDirectory & "\Data\Lookup\StyleSheet.xsl"
            ' An absolute path with backslashes, written into href exactly as built.
            Dim cssName As String = currentDirectory & "\Data\Lookup\Styles.css"

            Dim xmlDoc As XmlDocument = New XmlDocument
            xmlDoc.Load(stylesheetPath)

            ' Searches only the third level below the root element, so a link element at any other
            ' depth is left alone. Exit For leaves only the innermost loop: each second-level node
            ' has its first link child updated and the walk goes on.
            For Each node As XmlNode In xmlDoc.DocumentElement.ChildNodes
                For Each node2 As XmlNode In node.ChildNodes
                    For Each node3 As XmlNode In node2.ChildNodes
                        If (node3.Name = "link") Then
                            ' Throws if that link element has no href attribute; the Catch then
                            ' skips the Save and the file stays as it was.
                            node3.Attributes("href").Value = cssName
                            Exit For
                        End If
                    Next node3
                Next node2
            Next node

            ' Saves over the same file that was loaded.
            xmlDoc.Save(stylesheetPath)
        Catch ex As Exception

        End Try
    End Sub

   
    '' Manage/Open Current XMl File
    Private Sub OpenXMLFile(ByVal Invoice As String)

        ' Replaces m_objInvoice with a new object loaded from the given path. GetInvoiceInfo and
        ' GetImportedInfo read from that object, so they must follow this call.
        Const FUNCTION_NAME As String = "::OpenXMLFile"

        Try
            m_objInvoice = New BL.clsInvoice
            m_objInvoice.LoadInvoice(Invoice)
        Catch ex As Exception
            ' Re-raises with the same number and description and appends to the source, so a
            ' source of "X" becomes "X->frmMain::OpenXMLFile"; the string records the chain of
            ' methods the error passed through.
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    '' GET DATA FROM XML
    Private Sub GetInvoiceInfo()
        ' Copies the invoice just loaded by OpenXMLFile into one new row of m_dtInvoice. When the
        ' invoice number is empty, no row is added and nothing is reported.
        Const FUNCTION_NAME As String = "::GetInvoiceInfo"

        Try
            If Not m_objInvoice.invoicenumber = String.Empty Then
                Dim m_dtrInvoice As DataRow = m_dtInvoice.NewRow
              
                If Mid(m_objInvoice.invoicenumber, 1, 1) = "'" Then
                    m_dtrInvoice("Invoice #") = m_objInvoice.invoicenumber
                Else
                    m_dtrInvoice("Invoice #") = m_objInvoice.invoicenumber
                End If

                ' Only the club reference is trimmed of leading and trailing spaces; the other
                ' text fields are stored as read.
                m_dtrInvoice("Club Ref.") = Trim(m_objInvoice.invoicetoclubreference)
                m_dtrInvoice("Vessel Name") = m_objInvoice.vesselname
                m_dtrInvoice("Description") = m_objInvoice.Description
                ' The grid format "###,###,###.00" would render zero as ".00", so zero is stored
                ' as plain 0 and FormatInvoiceGrid gives those cells a "0" format.
                If m_objInvoice.SummamountPayable = 0 Then
                    m_dtrInvoice("Total Amount") = 0
                Else
                    m_dtrInvoice("Total Amount") = m_objInvoice.SummamountPayable.ToString("###,###,###.00")
                End If
                m_dtrInvoice("Their Ref.") = m_objInvoice.invoicefromclubref
                m_dtInvoice.Rows.Add(m_dtrInvoice)
            End If

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    '' GET DATA FROM XML
    Private Sub GetImportedInfo()

        ' Same mapping as GetInvoiceInfo, but the row is added to m_dtImport.
        Const FUNCTION_NAME As String = "::GetImportedInfo"

        Try
            If Not m_objInvoice.invoicenumber = String.Empty Then
                Dim m_dtrImported As DataRow = m_dtImport.NewRow
              
                If Mid(m_objInvoice.invoicenumber, 1, 1) = "'" Then
                    m_dtrImported("Invoice #") = m_objInvoice.invoicenumber
                Else
                    m_dtrImported("Invoice #") = m_objInvoice.invoicenumber
                End If

                m_dtrImported("Club Ref.") = Trim(m_objInvoice.invoicetoclubreference)
                m_dtrImported("Vessel Name") = m_objInvoice.vesselname
                m_dtrImported("Description") = m_objInvoice.Description
                If m_objInvoice.SummamountPayable = 0 Then
                    m_dtrImported("Total Amount") = 0
                Else
                    m_dtrImported("Total Amount") = m_objInvoice.SummamountPayable.ToString("###,###,###.00")
                End If
                m_dtrImported("Their Ref.") = m_objInvoice.invoicefromclubref
                m_dtImport.Rows.Add(m_dtrImported)

            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    '' LOAD GRID
    Public Sub LoadInvoiceGrid()
        ' Rebuilds the invoice grid from the XML files in Data\Invoices. It clears the table,
        ' makes sure reference data is open, loads each file that passes CheckXMLVersion, then
        ' binds and formats the grid. Any error is re-raised with this method added to the source
        ' chain.
        Const FUNCTION_NAME As String = "::LoadInvoiceGrid"
        Try
            ' Clears rows only; the columns added in frmMain_Load stay.
            m_dtInvoice.Clear()
           
            'VARIBALES
            Dim Files As String
            Dim sDir As String
            Dim dbName As String
            Dim name, ext As String

            ''CHECK FOR REF DATA
            ''----------------------------------------------
            If m_objCommon.General.refdata Is Nothing Then
                If m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) = False Then
                    Me.Close()
                End If
            End If

            If m_objCommon.General.SystemRefData Is Nothing Then
                If m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) = False Then
                    ' When the system reference data cannot be opened, the form is closed and
                    ' loading stops.
                    Me.Close()
                    Exit Sub
                End If
            End If

            'GET FILE IN OUTBOX
            sDir = m_strCurrentProjectDirectory & "\Data\Invoices\"
            ' Dir with a folder path starts a listing of that folder. Each Dir() call at the end
            ' of the loop returns the next name, and an empty string ends the loop.
            Files = Dir(sDir, FileAttribute.Normal)
            'RETRIEVE FILE NAME
            While Files <> ""
                If (Files <> ".") And (Files <> "..") Then
                    Dim file As String = sDir & Files
                    If (GetAttr(file) And FileAttribute.Normal) = 0 Then
                        dbName = Files
                        name = dbName
                        ' Keeps the last four characters in upper case, so "INV-17.xml" gives
                        ' ".XML". A name shorter than four characters makes Remove throw, which
                        ' ends the whole scan through the Catch.
                        ext = UCase(name.Remove(0, Len(name) - 4))
                        If ext = ".XML" Then
                            ' Stored in the shared General object before this file's version check
                            ' and load.
                            m_objCommon.General.CurrentInvoicePath = sDir & dbName
                            ' A file that fails the version check is copied to Data\Reject and
                            ' deleted from this folder, so it no longer appears on later
                            ' refreshes.
                            If m_objCommon.General.CheckXMLVersion(sDir & dbName, m_strCurrentProjectDirectory) Then
                                OpenXMLFile(sDir & dbName)
                                GetInvoiceInfo()
                                m_number = m_number + 1
                            Else
                                'SEND IT TO REJECT FOLDER
                                FileCopy(sDir & dbName, m_strCurrentProjectDirectory & "\Data\Reject\" & dbName)
                                Kill(sDir & dbName)
                            End If
                        End If
                    End If
                End If
                Files = Dir()
            End While

            ' The binding is set after every scan so the grid shows the refilled table;
            ' FormatInvoiceGrid depends on the columns this binding creates.
            dgvInvoice.DataSource = m_dtInvoice
            FormatInvoiceGrid()

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    ''LOAD IMPORTED GRID
    Public Sub LoadImportGrid()
        ' Same steps as LoadInvoiceGrid, applied to Data\Imports: it fills m_dtImport through
        ' GetImportedInfo and binds dgvImport.
        Const FUNCTION_NAME As String = "::LoadImportGrid"
        Try
            m_dtImport.Clear()

            'VARIBALES
            Dim Files As String
            Dim sDir As String
            Dim dbName As String
            Dim name, ext As String

            ''CHECK FOR REF DATA
            ''----------------------------------------------
            If m_objCommon.General.refdata Is Nothing Then
                If m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) = False Then
                    Me.Close()
                End If
            End If

            If m_objCommon.General.SystemRefData Is Nothing Then
                If m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) = False Then
                    Me.Close()
                    Exit Sub
                End If
            End If

            'GET FILE IN IMPORTS
            sDir = m_strCurrentProjectDirectory & "\Data\Imports\"
            Files = Dir(sDir, FileAttribute.Normal)
            'RETRIEVE FILE NAME
            While Files <> ""
                If (Files <> ".") And (Files <> "..") Then
                    Dim file As String = sDir & Files
                    If (GetAttr(file) And FileAttribute.Normal) = 0 Then
                        dbName = Files
                        name = dbName
                        ext = UCase(name.Remove(0, Len(name) - 4))
                        If ext = ".XML" Then
                            m_objCommon.General.CurrentInvoicePath = sDir & dbName
                            ' An imported file that fails the version check is also moved to
                            ' Data\Reject.
                            If m_objCommon.General.CheckXMLVersion(sDir & dbName, m_strCurrentProjectDirectory) Then
                                OpenXMLFile(sDir & dbName)
                                GetImportedInfo()
                                m_number = m_number + 1
                            Else
                                'SEND IT TO REJECT FOLDER
                                FileCopy(sDir & dbName, m_strCurrentProjectDirectory & "\Data\Reject\" & dbName)
                                Kill(sDir & dbName)
                            End If
                        End If
                    End If
                End If
                Files = Dir()
            End While
            dgvImport.DataSource = m_dtImport
            FormatImportedGrid()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Sets widths, alignment and format on the columns created by binding m_dtInvoice, turns off
    ''' sorting on every column, and shows zero amounts as "0". It looks columns up by name, so it
    ''' must run after DataSource is set.
    ''' </summary>
    Private Sub FormatInvoiceGrid()
        Const FUNCTION_NAME As String = "::FormatGrid"

        Try
            'Change Column Headings
            With dgvInvoice
                .Columns("Invoice #").Width = 120
                .Columns("Club Ref.").Width = 140
                .Columns("Vessel Name").Width = 120
                .Columns("Description").Width = 300
                .Columns("Total Amount").Width = 115
                .Columns("Their Ref.").Width = 164

                With .Columns("Invoice #")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Club Ref.")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Vessel Name")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Description")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Total Amount")
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    ' With this format, 1234.5 shows as "1,234.50" but 0 would show as ".00"; the
                    ' loop below overrides that case.
                    .DefaultCellStyle.Format = "###,###,###.00"
                End With

                With .Columns("Their Ref.")
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                End With


            End With

            Dim i As Integer
            ' Per-cell override: a cell whose amount is 0 gets the format "0" and shows "0"
            ' instead of ".00".
            For i = 0 To dgvInvoice.Rows.Count - 1
                Dim d As Double = CDbl(dgvInvoice.Rows(i).Cells("Total Amount").Value)
                If d = 0 Then dgvInvoice.Rows(i).Cells("Total Amount").Style.Format = "0"
            Next

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Applies the same layout, alignment and zero-amount override as FormatInvoiceGrid, this time
    ''' to dgvImport.
    ''' </summary>
    Private Sub FormatImportedGrid()
        Const FUNCTION_NAME As String = "::FormatGrid"

        Try
            'Change Column Headings
            With dgvImport
                .Columns("Invoice #").Width = 120
                .Columns("Club Ref.").Width = 140
                .Columns("Vessel Name").Width = 120
                .Columns("Description").Width = 300
                .Columns("Total Amount").Width = 115
                .Columns("Their Ref.").Width = 164

                With .Columns("Invoice #")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Club Ref.")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Vessel Name")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Description")
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopLeft
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopLeft
                End With

                With .Columns("Total Amount")
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .DefaultCellStyle.Format = "###,###,###.00"
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight

                End With

                With .Columns("Their Ref.")
                    .HeaderCell.Style.Alignment = DataGridViewContentAlignment.TopRight
                    .SortMode = DataGridViewColumnSortMode.NotSortable
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopRight
                End With


            End With

            Dim i As Integer
            For i = 0 To dgvImport.Rows.Count - 1
                Dim d As Double = CDbl(dgvImport.Rows(i).Cells("Total Amount").Value)
                If d = 0 Then dgvImport.Rows(i).Cells("Total Amount").Style.Format = "0"
            Next

        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Checks a selected invoice number and records the result in mNumberPrinting and mIsData,
    ''' which the caller reads right after this call. An empty value or the header text "Invoice #"
    ''' counts as no selection and shows a prompt.
    ''' </summary>
    Private Sub DoEdit(ByVal pGuid As String)
        Try
            If pGuid = "" Or pGuid = "Invoice #" Then
                mIsData = False
                MsgBox("Please select an invoice.")
                mNumberPrinting = "Nothing"
            Else
                mIsData = True
                mNumberPrinting = pGuid
            End If
        Catch ex As Exception
            m_objCommon.General.ReportError("An error occured while attempting to edit your survey.")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Fees dialog for the double-clicked invoice from Data\Invoices, passing True as the
    ''' third argument. All errors are swallowed without a message.
    ''' </summary>
    Private Sub dgvInvoice_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInvoice.CellDoubleClick

        Dim strNumber As String

        Try
            ' A RowIndex of -1 is the header row, so a double-click on a header does nothing.
            If e.RowIndex <> -1 Then

                ''CHECK FOR REF DATA
                ''----------------------------------------------
                If m_objCommon.General.refdata Is Nothing Then
                    If m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) = False Then
                        Me.Close()
                    End If
                End If

                If m_objCommon.General.SystemRefData Is Nothing Then
                    If m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) = False Then
                        Me.Close()
                        Exit Sub
                    End If
                End If

                'GET VALUES FOR CELL CHANGED/DOUBLE CLICK
                If dgvInvoice.Rows.Count > 0 Then
                    strNumber = dgvInvoice("Invoice #", e.RowIndex).Value.ToString
                Else
                    Exit Sub
                End If

                ' Nothing happens when IsDisabled reports True.
                If m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False Then
                    'DO EDIT
                    DoEdit(strNumber)

                    If mIsData = True Then
                        ''VARIABLES
                        Dim xmlPath As String = m_strCurrentProjectDirectory & "\Data\Invoices\" & strNumber & ".xml"

                        ' The file must be named after the invoice number plus ".xml"; a file
                        ' stored under any other name still shows in the grid but cannot be opened
                        ' here.
                        If System.IO.File.Exists(m_strCurrentProjectDirectory & "\Data\Invoices\" & strNumber & ".xml") Then
                            'IS NOT NEWLY CREATED FORM, SO DONT SEND INVOICE
                            modVariables.m_objForm.Fees.initForm(strNumber, m_strCurrentProjectDirectory, True)
                            modVariables.m_objForm.Fees.Text = "Standard Invoice  - " & strNumber
                            modVariables.m_objForm.Fees.ShowDialog()
                        Else
                            MsgBox("Unable to load invoice document(InvoiceCellClick)." & vbCrLf & xmlPath, MsgBoxStyle.OkOnly, "Validation")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens the Import dialog for the project folder unless IsDisabled reports True. The grids are
    ''' not reloaded here after the dialog closes.
    ''' </summary>
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Const FUNCTION_NAME As String = "::btnImport_Click"

        Try
            If m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False Then
                ' Pass just the root project folder
                modVariables.m_objForm.Import.initForm(m_strCurrentProjectDirectory)
                modVariables.m_objForm.Import.ShowDialog()
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    '' OPTION BUTTON
    Private Sub btnOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOption.Click
        ' Opens the Options dialog; unlike the other dialog buttons, it does not check IsDisabled
        ' first.
        Const FUNCTION_NAME As String = "::btnOption"

        Try
            modVariables.m_objForm.Options.initForm(m_strCurrentProjectDirectory)
            modVariables.m_objForm.Options.ShowDialog()
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    '' REFRESH INVOICE GRID
    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        Const FUNCTION_NAME As String = "::btnRefresh"

        Try

            ' Focus() moves input focus to the invoice grid and returns True when that works. The
            ' import grid is reloaded only when the invoice grid cannot take focus, for instance
            ' when its tab is not shown.
            If dgvInvoice.Focus = True Then
                LoadInvoiceGrid()
            Else
                LoadImportGrid()
            End If
           
           
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & FUNCTION_NAME, Err.Description)
        End Try
    End Sub

    '' ON FORM CREATE
    '' THIS IS THE INITIAL SURVEY
    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        ' Opens the Fees dialog with "New" in place of an invoice number. A failure to open either
        ' reference set is ignored here, unlike in the other handlers, and all errors are
        ' swallowed.
        Try
            ''-----------------------------------------------
            ''CHECK FOR REF DATA
            ''----------------------------------------------
            If m_objCommon.General.refdata Is Nothing Then
                If m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) = False Then
                End If
            End If

            If m_objCommon.General.SystemRefData Is Nothing Then
                If m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) = False Then
                End If
            End If

            ' Pass through the project root folder name
            If m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False Then
                'DO NEW
                'New Invoice 
                modVariables.m_objForm.Fees.initForm("New", m_strCurrentProjectDirectory, True)
                ' A new invoice has no number, so the title carries none.
                modVariables.m_objForm.Fees.Text = "Standard Invoice"
                modVariables.m_objForm.Fees.ShowDialog()
            End If

        Catch ex As Exception

        End Try

    End Sub

    ' Edit access based on the grid in focus
    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        ' Works out which grid to use, reads the current row's invoice number and opens Fees for
        ' it. The third argument is True for Data\Invoices and False for Data\Imports.
        Try
            ''-----------------------------------------------
            ''CHECK FOR REF DATA
            ''----------------------------------------------
            If m_objCommon.General.refdata Is Nothing Then
                If m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) = False Then
                    Me.Close()
                End If
            End If

            If m_objCommon.General.SystemRefData Is Nothing Then
                If m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) = False Then
                    Me.Close()
                    Exit Sub
                End If
            End If


            Dim ispreimport As Boolean
            Dim selectedInvoiceNum As String
            Dim pathPart As String

            ' Calling Focus() moves focus to the import grid. When that succeeds the import grid
            ' is used; otherwise the invoice grid is used.
            If dgvImport.Focus = False Then
                If dgvInvoice.Rows.Count = 0 Then
                    MsgBox("Please select an invoice.", MsgBoxStyle.OkOnly, "Invoice")
                    Exit Sub
                Else
                    'GET VALUES FOR CELL CHANGED/DOUBLE CLICK
                    If dgvInvoice.Rows.Count > 0 Then
                        selectedInvoiceNum = CType(dgvInvoice("Invoice #", dgvInvoice.CurrentRow.Index).Value, String)
                    Else
                        Exit Sub
                    End If
                    ' ispreimport chooses both the folder and the flag passed to Fees.initForm.
                    ispreimport = True
                End If

            Else
                If dgvImport.Rows.Count = 0 Then
                    MsgBox("Please select an invoice.", MsgBoxStyle.OkOnly, "Invoice")
                    Exit Sub
                Else
                    'GET VALUES FOR CELL CHANGED/DOUBLE CLICK
                    If dgvImport.Rows.Count > 0 Then
                        selectedInvoiceNum = CType(dgvImport("Invoice #", dgvImport.CurrentRow.Index).Value, String)
                    Else
                        Exit Sub
                    End If
                    ispreimport = False
                End If
            End If


            If m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False Then
                'DO EDIT
                DoEdit(selectedInvoiceNum)

                If mIsData = True Then

                    If ispreimport = True Then
                        pathPart = "\Data\Invoices\"
                    Else
                        pathPart = "\Data\Imports\"
                    End If

                    If System.IO.File.Exists(m_strCurrentProjectDirectory & pathPart & selectedInvoiceNum & ".xml") Then
                        'IS NOT NEWLY CREATED FORM, SO DONT SEND INVOICE
                        modVariables.m_objForm.Fees.initForm(selectedInvoiceNum, m_strCurrentProjectDirectory, ispreimport)
                        modVariables.m_objForm.Fees.Text = "Standard Invoice  - " & selectedInvoiceNum
                        modVariables.m_objForm.Fees.ShowDialog()
                    Else
                        Dim errMsg As String = "Unable to load invoice document(Edit)." & vbCrLf & m_strCurrentProjectDirectory & pathPart & selectedInvoiceNum & ".xml"
                        MsgBox(errMsg, MsgBoxStyle.OkOnly, "Validation")
                    End If

                End If
            End If

        Catch ex As Exception

        End Try


    End Sub

    '' ON CLOSE
    Private Sub frmMain_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Runs once the form is disposed: it removes attachment folders, then saves the reference
        ' data back to refdata.xml if that data was loaded. RemoveAllFile can still show its
        ' prompts at this point.
        RemoveAllFile()
        If m_objCommon.General.refdata Is Nothing = False Then
            m_objCommon.General.refdata.Save(m_strCurrentProjectDirectory & "\Data\Lookup\refdata.xml")
        End If
    End Sub

    '' Remove Folder Attached into Data/Attached/-----
    Private Sub RemoveAllFile()
        ' Empties and deletes each subfolder of Data\Attached, leaving Data\Attached itself in
        ' place. For each file it retries opening the file for append until that succeeds, showing
        ' a prompt on each IOException, and deletes the file once it has been opened and closed.
        ' Any other error ends the cleanup silently.
        Try
            ' There is no separator before "Data" because the project folder already ends with
            ' one.
            Dim strDir As String = m_strCurrentProjectDirectory & "Data\Attached\"
            If System.IO.Directory.Exists(strDir) = True Then
                Dim di As New IO.DirectoryInfo(strDir)
                Dim diar1 As IO.DirectoryInfo() = di.GetDirectories
                Dim dra As IO.DirectoryInfo
                For Each dra In diar1
                    Dim mdri As New IO.DirectoryInfo(strDir & "\" & dra.Name)
                    Dim mfi As IO.FileInfo
                    For Each mfi In mdri.GetFiles
                        Dim tr As IO.StreamWriter
                        ' Loops until the file can be opened. Each IOException shows a message
                        ' box, so the user closes the file in the other program and presses OK to
                        ' retry. DoEvents keeps the window responsive between attempts.
                        Do
                            Try
                                tr = New IO.StreamWriter(strDir & "\" & dra.Name & "\" & mfi.Name, True)
                                Exit Do
                            Catch ex As System.IO.IOException
                                'An exception is thrown if File is already opened by user.
                                MsgBox("Close the File: " & mfi.Name, MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Validation")
                            End Try
                            Application.DoEvents()
                        Loop

                        tr.Close()
                        System.IO.File.Delete(strDir & "\" & dra.Name & "\" & mfi.Name)
                    Next
                    ' Directory.Delete without the recursive flag throws if the folder still holds
                    ' subfolders, which ends the cleanup for the remaining folders.
                    System.IO.Directory.Delete(strDir & "\" & dra.Name)
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
    '' Remove File Button
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        ' Removes the selected invoice's XML file after a confirmation. Files in Data\Invoices are
        ' copied to Data\Archive first; files in Data\Imports are deleted outright. The grid for
        ' that folder is then reloaded, and errors are swallowed.
        Try
            Dim iResponse As Integer
            Dim strNumber As String
            Dim xmlPath As String


            ' Same Focus() test as in btnEdit; Focus() is called again further down to pick the
            ' folder.
            If dgvImport.Focus = False Then
                ' OK so invoice from outbox is in focus

                If dgvInvoice.Rows.Count = 0 Then
                    MsgBox("Please select an invoice.", MsgBoxStyle.OkOnly, "Invoice")
                    Exit Sub
                Else

                    If dgvInvoice.Rows.Count > 0 Then
                        strNumber = CStr(dgvInvoice("Invoice #", dgvInvoice.CurrentRow.Index).Value)
                    Else
                        Exit Sub
                    End If
                End If
            Else
                ' Imported is in focus
                If dgvImport.Rows.Count = 0 Then
                    MsgBox("Please select an invoice.", MsgBoxStyle.OkOnly, "Invoice")
                    Exit Sub
                Else
                    'GET VALUES FOR CELL CHANGED/DOUBLE CLICK
                    If dgvImport.Rows.Count > 0 Then
                        strNumber = CStr(dgvImport("Invoice #", dgvImport.CurrentRow.Index).Value)
                    Else
                        Exit Sub
                    End If
                End If

            End If


            'DO EDIT
            DoEdit(strNumber)

            'Check IF EDITABLE OR NOT
            If m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False Then
                If mIsData = True Then
                    ' mNumberPrinting was just set by DoEdit to the selected number.
                    iResponse = MsgBox("Are you sure you want to delete '" & mNumberPrinting & "' ?", MsgBoxStyle.YesNo, "Confirm File Delete")

                    If iResponse = MsgBoxResult.Yes Then


                        If dgvImport.Focus = False Then

                            xmlPath = m_strCurrentProjectDirectory & "\Data\Invoices\" & mNumberPrinting & ".xml"
                            If System.IO.File.Exists(m_strCurrentProjectDirectory & "\Data\Invoices\" & mNumberPrinting & ".xml") Then
                                ' The file is copied before Kill, so the invoice stays in
                                ' Data\Archive once the delete succeeds.
                                FileCopy(m_strCurrentProjectDirectory & "\Data\Invoices\" & mNumberPrinting & ".xml", m_strCurrentProjectDirectory & "\Data\Archive\" & mNumberPrinting & ".xml")
                                Kill(m_strCurrentProjectDirectory & "\Data\Invoices\" & mNumberPrinting & ".xml")
                                m_dtInvoice.Rows.Clear()
                                LoadInvoiceGrid()
                            Else
                                MsgBox("Unable to Remove invoice document(Remove)." & vbCrLf & xmlPath, MsgBoxStyle.OkOnly, "Validation")
                            End If
                        Else
                            xmlPath = m_strCurrentProjectDirectory & "\Data\Imports\" & mNumberPrinting & ".xml"
                            If System.IO.File.Exists(m_strCurrentProjectDirectory & "\Data\Imports\" & mNumberPrinting & ".xml") Then
                                ' Imported files are deleted with no archive copy.
                                Kill(m_strCurrentProjectDirectory & "\Data\Imports\" & mNumberPrinting & ".xml")
                                m_dtImport.Rows.Clear()
                                LoadImportGrid()
                            Else
                                MsgBox("Unable to Remove invoice document(Remove)." & vbCrLf & xmlPath, MsgBoxStyle.OkOnly, "Validation")
                            End If
                        End If
                    End If
                End If
            End If

            dgvImport.Refresh()
            dgvInvoice.Refresh()
            Me.Refresh()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Opens Fees for the double-clicked import from Data\Imports, with False as the third
    ''' argument. Unlike the invoice double-click, it does not reopen reference data first; errors
    ''' are swallowed.
    ''' </summary>
    Private Sub dgvImport_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvImport.CellDoubleClick

        Try
            If e.RowIndex <> -1 Then
                Dim strNumber As String
                'GET VALUES FOR CELL CHANGED/DOUBLE CLICK
                If dgvImport.Rows.Count > 0 Then
                    strNumber = dgvImport("Invoice #", e.RowIndex).Value.ToString
                Else
                    Exit Sub
                End If

                'DO EDIT
                DoEdit(strNumber)

                If m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False Then
                    If mIsData = True Then
                        ''VARIABLES
                        Dim xmlPath As String = m_strCurrentProjectDirectory & "\Data\Imports\" & strNumber & ".xml"

                        If System.IO.File.Exists(m_strCurrentProjectDirectory & "\Data\Imports\" & strNumber & ".xml") Then
                            'THIS IS NEWLY CREATED, SO SEND TO FLOW
                            modVariables.m_objForm.Fees.initForm(strNumber, m_strCurrentProjectDirectory, False)
                            modVariables.m_objForm.Fees.Text = "Standard Invoice  - " & strNumber
                            modVariables.m_objForm.Fees.ShowDialog()
                        Else
                            MsgBox("Unable to load invoice document(ImportDoubleClick)." & vbCrLf & xmlPath, MsgBoxStyle.OkOnly, "Validation")
                        End If
                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

  
    ''' <summary>
    ''' Closes the splash form that frmMain_Load labelled with the version.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        frmSplash.Close()
    End Sub

    '' REPORTING (WITH STYLESHEET)
    '' PRINT AND PDF
    Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        ' Builds the XML path from the chosen grid's current row, transforms that file with
        ' StyleSheet.xsl into Data\Lookup\TempPage.html, and opens the page through the shell.
        ' Each print overwrites the same page.
        Dim strXsl As String = m_strCurrentProjectDirectory + "\Data\Lookup\StyleSheet.xsl"
        Dim strHtml As String
        Dim xmlPath As String
        ' Same Focus() choice as in btnRefresh: the invoice grid is used whenever it can take
        ' focus.
        If dgvInvoice.Focus = True Then
            ' This uses the invoice number as the name of the invoice
            If dgvInvoice.Rows.Count = 0 Then
                MsgBox("Please select an invoice.", MsgBoxStyle.OkOnly, "Invoice")
                Exit Sub
            Else
                If dgvInvoice.Rows.Count > 0 Then
                    ' The cell value is joined to the path as text, so the file must be named
                    ' after the invoice number.
                    xmlPath = m_strCurrentProjectDirectory & "\Data\Invoices\" & dgvInvoice.CurrentRow.Cells("Invoice #").Value & ".xml"
                Else
                    Exit Sub
                End If
            End If
        Else
            ' This uses the imported ref invoice number as the name of the invoice
            If dgvImport.Rows.Count = 0 Then
                MsgBox("Please select an invoice.", MsgBoxStyle.OkOnly, "Invoice")
                Exit Sub
            Else
                If dgvImport.Rows.Count > 0 Then
                    xmlPath = m_strCurrentProjectDirectory & "\Data\Imports\" & dgvImport.CurrentRow.Cells("Invoice #").Value & ".xml"
                Else
                    Exit Sub
                End If
            End If
        End If

        If System.IO.File.Exists(xmlPath) = False Then
            MsgBox("Unable to load invoice document(Print)." & vbCrLf & xmlPath, MsgBoxStyle.OkOnly, "Validation")
            Exit Sub
        End If

        strHtml = m_strCurrentProjectDirectory & "\Data\Lookup\TempPage.html"

        Dim p = New System.Diagnostics.Process()
        ' Creates an empty page when none exists; the XmlTextWriter in Transform overwrites it
        ' either way.
        If System.IO.File.Exists(strHtml) = False Then
            System.IO.File.Create(strHtml).Close() 'Creating FileStream
        End If
        Try
            ' A failed transform or a failure to start the viewer both end in this Catch, so no
            ' stale TempPage.html is opened.
            Transform(xmlPath, strXsl, strHtml)
            ' UseShellExecute lets Windows open the .html file with whatever program is associated
            ' with that type.
            p.StartInfo.UseShellExecute = True
            p.StartInfo.FileName = strHtml
            p.Start()
        Catch ex As Exception
            MsgBox("Error while Generate the report", MsgBoxStyle.OkOnly)
        End Try
    End Sub

    '' Creating the Transform method
    Public Sub Transform(ByVal sXmlPath As String, ByVal sXslPath As String, ByVal htmlFilePath As String)
        ' Loads the XML without resolving external resources, compiles the XSLT and writes the
        ' result to the HTML path. Any failure is re-thrown unchanged to the caller.
        Try
            '' Create the XPathDocument without resolving external entities.
            Dim readerSettings As New XmlReaderSettings()
            ' DTDs are parsed, but with no resolver set no external DTD or entity is fetched.
            readerSettings.DtdProcessing = DtdProcessing.Parse
            readerSettings.XmlResolver = Nothing
            Dim reader As XmlReader = XmlReader.Create(sXmlPath, readerSettings)
            Dim doc As New XPath.XPathDocument(reader)
            ' XPathDocument holds the whole document in memory, so the reader can be closed before
            ' the transform runs.
            reader.Close()

            '' Create a new XslCompiledTransform.
            Dim xslt As New Xsl.XslCompiledTransform

            '' Load the stylesheet.
            xslt.Load(sXslPath)

            '' Transform the file 
            ' The report is written as UTF-16 through the XmlTextWriter, and no XSLT arguments are
            ' passed. The writer is closed even when the transform fails.
            Using writer As New XmlTextWriter(htmlFilePath, System.Text.Encoding.Unicode)
                xslt.Transform(doc, Nothing, writer)
            End Using

        Catch ex As Exception
            ' Raised to the caller, which reports it and opens no page.
            Throw
        End Try
    End Sub

    '' ARCHIVE FORM
    Private Sub btnArchive_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnArchive.Click
        ' Opens the Archive dialog for the project folder unless IsDisabled reports True.
        If (m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False) Then
            modVariables.m_objForm.Archive.initForm(m_strCurrentProjectDirectory)
            modVariables.m_objForm.Archive.ShowDialog()
        End If
    End Sub

    '' SENT FORM
    Private Sub btnSent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSent.Click
        ' Opens the InvoiceList dialog for the project folder under the same IsDisabled check.
        If (m_objCommon.General.IsDisabled(m_strCurrentProjectDirectory) = False) Then
            modVariables.m_objForm.InvoiceList.initForm(m_strCurrentProjectDirectory)
            modVariables.m_objForm.InvoiceList.ShowDialog()
        End If
    End Sub

    ''' <summary>
    ''' Paints each tab header. It clears the bounds with the system control colour, then writes the
    ''' tab text centred, in bold and 3 pixels down, using the form's ForeColor. On the last tab it
    ''' also fills the strip to the right of the tabs with the form's BackColor. The brushes, font
    ''' and format are disposed at the end.
    ''' </summary>
    Private Sub tabCtrlDaldavo_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles tabCtrlDaldavo.DrawItem
        Dim backBrush As System.Drawing.Brush = New SolidBrush(BackColor)
        Dim nonTabBrush As System.Drawing.Brush = New SolidBrush(SystemColors.Control)
        Dim foreBrush As Brush = New SolidBrush(ForeColor)

        e.Graphics.FillRectangle(nonTabBrush, e.Bounds) ' Clear the area

        ' If last tab then fill unused space on right with Back Color
        If (e.Index = tabCtrlDaldavo.TabCount - 1) Then
            Dim x As Integer = e.Bounds.X + e.Bounds.Width
            Dim y As Integer = e.Bounds.Y

            ' Example: if the last tab ends at x = 300 on a control 500 pixels wide, the area from
            ' 300 to 500 is filled, from the top down to the tab's bottom edge.
            e.Graphics.FillRectangle(backBrush, x, 0, (tabCtrlDaldavo.Width - x), (e.Bounds.Height + y))
        End If

        Dim tabName As String = tabCtrlDaldavo.TabPages(e.Index).Text
        Dim boldFont As Font = New Font(e.Font, FontStyle.Bold)

        ' Displays tab text in middle and bold
        Dim stringFlags As StringFormat = New StringFormat
        Dim tabBounds As Rectangle

        stringFlags.Alignment = StringAlignment.Center
        tabBounds = e.Bounds
        ' Moves the text 3 pixels down and shortens the box by the same amount, so the text stays
        ' inside the tab.
        tabBounds = New Rectangle(tabBounds.X, tabBounds.Y + 3, tabBounds.Width, tabBounds.Height - 3)
        e.Graphics.DrawString(tabName, boldFont, foreBrush, tabBounds, stringFlags)

        ' Clean up
        foreBrush.Dispose()
        boldFont.Dispose()
        stringFlags.Dispose()
        nonTabBrush.Dispose()
        backBrush.Dispose()
    End Sub
End Class
