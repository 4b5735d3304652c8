' Drives a form that lists invoice XML files stored under Data\Invoices for a chosen club, uploads
' the selected ones to a web server and moves each uploaded file into Data\Archive. initForm fills
' the club combo from the system reference XML. Picking a club makes cboClubList_Change scan the
' invoice folder, and CheckClubID adds a row for each file whose recipient ID matches that club.
' On OK, MoveToArchive asks for a password and runs GetVersionFileNew to check versions and
' refresh lookup files. It then stamps each selected invoice, has SetupXML build the post body and
' sends it with SubmitInvoice. Shared fields carry state between these steps: ClubID, m_strXML and
' m_Filename feed the upload, and m_fileID links the version check to DownloadVersionFile.
Option Explicit On

Imports System.IO
Imports System.Web
Imports BL
Imports System.Net
Imports System.Xml

Public Class frmInvoiceList


#Region "Module Level Variables"

  ''' <summary>
  ''' Root folder passed to initForm. Every path here is built by appending \Data\Invoices\,
  ''' \Data\Archive\ or \Data\Lookup\ to it, so it must be set before any listing, upload or
  ''' download runs.
  ''' </summary>
  Private m_strCurrentDirectory As String
  Private m_SysRefDataXMLDoc As XmlDocument

  ''' <summary>
  ''' Invoice object shared by several methods. CheckClubID creates one per scanned file and clears
  ''' it afterwards. MoveToArchive creates one per uploaded row, and AddDateStamp then stamps and
  ''' saves that same instance.
  ''' </summary>
  Private m_objInvoice As BL.clsInvoice
  ''' <summary>
  ''' Holds the invoice document loaded for the row being uploaded. It is replaced for each row and
  ''' set to Nothing after each row that uploads successfully.
  ''' </summary>
  Private xmlSend As XmlDocument

  'this is ready for the upload process.
  Private m_strXML As String                   ' the filename in memory to send to the server as a String
  Private m_Filename As String                 ' The XML file name to upload
  ''' <summary>
  ''' File ID of the version file, taken from the server's file list by GetVersionFileNew or
  ''' GetVersionFile and read by DownloadVersionFile to build its download address. An empty value
  ''' after the scan means the list named no version file.
  ''' </summary>
  Private m_fileID As String
  ''' <summary>
  ''' Holds the ID of the club whose alias matches the combo text, as set by CheckClubID. SubmitInvoice
  ''' posts it as FolderID.
  ''' </summary>
  Private ClubID As Integer


#End Region

#Region "Interface"

  ''' <summary>
  ''' Reference document that holds the club list. initForm assigns it when OpenSysRefData reports
  ''' success, and RefreshClubList and CheckClubID read from it, so neither works before initForm
  ''' has run.
  ''' </summary>
  Public Property SysRefDataXMLDoc() As XmlDocument
    Get
      Return m_SysRefDataXMLDoc
    End Get
    Set(ByVal Value As XmlDocument)
      m_SysRefDataXMLDoc = Value
    End Set
  End Property


  ''' <summary>
  ''' Resets the form for a given root folder. It rebuilds the list columns, empties the invoice
  ''' list and club combo, loads the reference data and lists every club alias whose ID is not zero.
  ''' Any error, such as a missing clublist node, is swallowed and leaves the combo partly or wholly
  ''' empty.
  ''' </summary>
  Public Sub initForm(ByVal currentDirectory As String)
    Dim xmlClubNode As XmlNode
    Dim xmlClubNodes As XmlNode
    Dim strResult As String
    Dim objException As Exception
    m_strCurrentDirectory = currentDirectory
    ' Columns are cleared before LoadListViewColumns adds them, so calling initForm again does not
    ' duplicate the four columns.
    lstInvoices.Columns.Clear()
    LoadListViewColumns()
    lstInvoices.Items.Clear()
    cmbClubList.Items.Clear()
    Try
      'check filesystem :  
      btnOk.Enabled = True
      ' The result comes back as a string and is converted with CBool, so it must be text such as
      ' True or False. Anything else throws and jumps to the silent catch.
      strResult = modVariables.m_objCommon.General.OpenSysRefData(m_strCurrentDirectory)
      If CBool(strResult) = True Then
        SysRefDataXMLDoc = modVariables.m_objCommon.General.SystemRefData
      End If

      ' Populate cmbClubList, display the payee alias list
      ' Put text in the list to prevent user from selecting it.

      xmlClubNodes = SysRefDataXMLDoc.SelectSingleNode("/systemdefaults/clublist")
      For Each xmlClubNode In xmlClubNodes.ChildNodes
        ' An ID of zero keeps an entry out of the combo: children with IDs 0, 12 and 15 yield two
        ' aliases. CDbl throws on a non-numeric ID, which ends the loop through the silent catch.
        If CDbl(xmlClubNode.Attributes.GetNamedItem("ID").Value) = 0 Then
          ' Do, nothing
        Else
          cmbClubList.Items.Add(xmlClubNode.Attributes.GetNamedItem("alias").Value)
        End If
      Next

      ' No club is preselected, so the invoice list stays empty until the user picks one and
      ' SelectedIndexChanged triggers a scan.
      cmbClubList.SelectedIndex = -1

    Catch objException
      ' Do Nothing.
    End Try

  End Sub

  ''' <summary>
  ''' Rebuilds the combo from SysRefDataXMLDoc with the same ID-zero rule as initForm.
  ''' GetVersionFileNew calls it after newer data files are downloaded. Errors are swallowed.
  ''' </summary>
  Private Sub RefreshClubList()
    Dim xmlClubNode As XmlNode
    Dim xmlClubNodes As XmlNode
    Dim intNoOfClubs As Integer
    Dim objException As Exception

    Try
      ' Refresh cmbClubList with the same payee alias list.
      ' Put text in the list to prevent user from selecting it.

      cmbClubList.Items.Clear()
      btnOk.Enabled = True
      xmlClubNodes = SysRefDataXMLDoc.SelectSingleNode("/systemdefaults/clublist")
      intNoOfClubs = 0
      For Each xmlClubNode In xmlClubNodes.ChildNodes
        If CDbl(xmlClubNode.Attributes.GetNamedItem("ID").Value) = 0 Then
          ' Do, nothing
        Else
          cmbClubList.Items.Add(xmlClubNode.Attributes.GetNamedItem("alias").Value)
          intNoOfClubs = intNoOfClubs + 1
        End If
      Next

    Catch objException
    End Try
  End Sub
  ''' <summary>
  ''' Rebuilds the invoice list for the club in the combo by walking Data\Invoices with Dir and
  ''' handing each file to CheckClubID, which decides whether to add a row. CheckClubID re-raises
  ''' and this catch swallows, so an unreadable file stops the walk; rows added before it stay
  ''' listed.
  ''' </summary>
  Private Sub cboClubList_Change()
    Try
      Dim strFoundFile As String
      Dim CurrInvDir As String

      CurrInvDir = m_strCurrentDirectory + "\Data\Invoices\"

      ' Dir keeps its position between calls. This first call with a path starts the listing, each
      ' argument-less Dir() below returns the next name, and an empty string marks the end.
      strFoundFile = Dir(CurrInvDir, vbNormal)

      ' clear old values.
      lstInvoices.Items.Clear()

      Do
        If strFoundFile = "" Then
          Exit Do
        End If

        ' Ignore the current directory and the encompassing directory.
        If Not (strFoundFile = ".") And Not (strFoundFile = "..") Then

          ' Use bitwise comparison to make sure MyName is a Normal file.
          If (GetAttr(CurrInvDir & strFoundFile) And vbNormal) = vbNormal Then

            ' Passes both the full path, used to load the invoice, and the bare name, used for the
            ' row text.
            CheckClubID(CurrInvDir & strFoundFile, strFoundFile)

          End If
        End If
        strFoundFile = Dir()  ' Get next entry.
      Loop

    Catch Ex As Exception
      'Do Nothing
    End Try
  End Sub

  ''' <summary>
  ''' Loads one invoice file and walks the club list. When the club whose alias equals the combo
  ''' text has the same ID as the invoice's invoicetoID, it adds a row. The comparison is textual
  ''' after Val: invoicetoID "0042" becomes "42", which matches a club ID attribute of "42" but not
  ''' "042". Errors are re-raised with this procedure appended to the source.
  ''' </summary>
  Private Sub CheckClubID(ByVal Invoice As String, ByVal filename As String)
    Const PROCEDURE As String = "::CheckClubID"
    Dim strClubID As String
    Dim strFileName As String
    Dim xmlClubNode As Xml.XmlElement
    Dim xmlClubNodes As XmlNode
    Dim lvwInvoices As ListViewItem

    Try

      strFileName = filename

      m_objInvoice = New BL.clsInvoice

      m_objInvoice.LoadInvoice(Invoice)

      xmlClubNodes = SysRefDataXMLDoc.SelectSingleNode("/systemdefaults/clublist")

      For Each xmlClubNode In xmlClubNodes.ChildNodes
        If cmbClubList.Text = xmlClubNode.Attributes.GetNamedItem("alias").Value Then
          strClubID = xmlClubNode.GetAttribute("ID")
          ' ClubID is set whenever the alias matches the combo text, even if this invoice belongs
          ' elsewhere. It therefore holds the selected club, which SubmitInvoice posts as FolderID.
          ClubID = CInt(xmlClubNode.GetAttribute("ID"))
          If strClubID = Val(m_objInvoice.invoicetoID).ToString Then
            ' Drops the last four characters, the extension: "INV001.xml" becomes "INV001".
            ' MoveToArchive appends ".xml" to this text again to find the file.
            strFileName = Mid(strFileName, 1, Len(strFileName) - 4)
            'Add display the contained in the file into the invoice list view
            lvwInvoices = New ListViewItem
            ' A new ListViewItem already has SubItems(0) for its own empty text, so this lands at
            ' index 1. MoveToArchive and its messages read index 1 as the invoice name; currency
            ' goes to 2 and the amount to 3.
            lvwInvoices.SubItems.Add(strFileName.Trim())
            lvwInvoices.SubItems.Add(m_objInvoice.currency)
            ' The custom format groups thousands and forces two decimals but no leading zero:
            ' 1234.5 shows as 1,234.50 and 0.5 as .50.
            lvwInvoices.SubItems.Add(m_objInvoice.SummamountPayable.ToString("###,###,###.00"))
            lstInvoices.Items.Add(lvwInvoices)
          End If
        End If
      Next xmlClubNode
      ' Cleared after each file. MoveToArchive creates its own instance before AddDateStamp uses
      ' one.
      m_objInvoice = Nothing

    Catch ex As Exception
      ' Re-raises with "->frmInvoiceList::CheckClubID" added to Err.Source, so the source text
      ' builds a chain of the procedures the error passed through.
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Sets the archive date on the invoice already held in m_objInvoice and saves it through
  ''' SaveArchive. The caller must load m_objInvoice first, because this method works only on that
  ''' field.
  ''' </summary>
  Private Sub AddDateStamp(ByVal Invoice As String)
    Const PROCEDURE As String = "::AddDateStamp"
    Try
      'set the date of storing in the archive
      m_objInvoice.ArchiveDate = CDate(DateTime.Now.ToString("yyyy-MM-dd"))
      m_objInvoice.SaveArchive()
    Catch ex As Exception
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
  End Sub


  ''' <summary>
  ''' Selects every row. The ItemSelectionChanged handler then checks each one too, so Select All
  ''' also ticks all boxes.
  ''' </summary>
  Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
    Dim iIndex As Integer
    For iIndex = 0 To lstInvoices.Items.Count - 1
      lstInvoices.Items(iIndex).Selected = True
    Next
  End Sub

  ''' <summary>
  ''' Closes the form instance held in modVariables.m_objForm rather than Me, so that instance must
  ''' be the one on screen for this to close the window.
  ''' </summary>
  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
    modVariables.m_objForm.InvoiceList.Close()
  End Sub

  ''' <summary>
  ''' Turns the club combo and invoice list on or off together and greys them when off.
  ''' MoveToArchive uploads only while this box is ticked, and the Load handler ticks it.
  ''' </summary>
  Private Sub chkSend_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSend.CheckedChanged
    If chkSend.Checked Then
      cmbClubList.Enabled = True
      lstInvoices.Enabled = True
      cmbClubList.BackColor = Color.White
      lstInvoices.BackColor = Color.White
      lstInvoices.Refresh()
    Else
      cmbClubList.Enabled = False
      lstInvoices.Enabled = False
      cmbClubList.BackColor = Color.LightGray
      lstInvoices.BackColor = Color.LightGray
      lstInvoices.Refresh()
    End If
  End Sub


  ''' <summary>
  ''' Every change of selected club rescans the invoice folder.
  ''' </summary>
  Private Sub cmbClubList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbClubList.SelectedIndexChanged
    cboClubList_Change()
  End Sub

  ''' <summary>
  ''' Adds four columns: an unlabeled narrow first column for the item's own text, then invoice
  ''' name, currency and amount, in the order CheckClubID adds subitems. Headers are hidden.
  ''' </summary>
  Public Sub LoadListViewColumns()
    lstInvoices.Columns.Add("", 20, HorizontalAlignment.Left)
    lstInvoices.Columns.Add("Invoice", 75, HorizontalAlignment.Left)
    lstInvoices.Columns.Add("Currency", 95, HorizontalAlignment.Left)
    lstInvoices.Columns.Add("FeeAmount", 65, HorizontalAlignment.Left)
    lstInvoices.HeaderStyle = ColumnHeaderStyle.None
  End Sub

  ''' <summary>
  ''' Together with ItemSelectionChanged below, keeps the checked and selected states equal.
  ''' MoveToArchive reads Selected, so it sends exactly the ticked rows.
  ''' </summary>
  Private Sub lstInvoices_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstInvoices.ItemChecked
    e.Item.Selected = e.Item.Checked
  End Sub

  Private Sub lstInvoices_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstInvoices.ItemSelectionChanged
    e.Item.Checked = e.IsSelected
  End Sub


  ''' <summary>
  ''' Runs the send-and-archive pass behind the OK button: password dialog, version check, then for
  ''' each selected row stamp, load, build, upload, copy to Data\Archive and delete from
  ''' Data\Invoices. It stops at the first failed upload, then reports the archived names and
  ''' refreshes this list and the main form's grids. Exceptions from any step land in the catch,
  ''' which shows a message chosen by Err.Number.
  ''' </summary>
  Private Sub MoveToArchive()

    Dim iCount, iCountTotal As Integer
    Dim strOriginalInBox As String
    Dim strDestinationArchive As String
    Dim FileArchived As String
    Dim objException As Exception
    Dim strErrorDescription As String

    Try

      ' The flag is set True before the dialog opens, so after ShowDialog returns it is still True
      ' unless the password form cleared it. The branch below reads it.
      modVariables.m_objCommon.General.g_PasswordValid = True
      modVariables.m_objForm.Password.initForm()
      modVariables.m_objForm.Password.txtUserName.Focus()
      modVariables.m_objForm.Password.ShowDialog()
      modVariables.m_objForm.InvoiceList.Refresh()

      modVariables.m_objForm.InvoiceList.Cursor = Cursors.WaitCursor
      FileArchived = ""

      If modVariables.m_objCommon.General.g_PasswordValid = True Then
        strOriginalInBox = m_strCurrentDirectory & "\Data\Invoices\"
        strDestinationArchive = m_strCurrentDirectory & "\Data\Archive\"
        'now its time to put all the files into the repository/reception site
        If chkReceive.Checked Then

          'get the version number and the required data files
          modVariables.m_objForm.InvoiceList.txtStatus.Visible = True
          modVariables.m_objForm.InvoiceList.txtStatus.Text = "Checking system values. "
          modVariables.m_objForm.InvoiceList.Refresh()
          If GetVersionFileNew() = True AndAlso chkSend.Checked = True Then



            'get the count of the invoices selected
            iCountTotal = 0
            ' The first pass counts the selected rows for the progress text. The second pass
            ' decrements the count after each upload, so with three rows selected the messages
            ' report 3, 2 and then 1 left.
            For iCount = 0 To lstInvoices.Items.Count - 1
              If lstInvoices.Items.Item(iCount).Selected Then
                iCountTotal = iCountTotal + 1
              End If
            Next iCount

            For iCount = 0 To lstInvoices.Items.Count - 1
              If lstInvoices.Items.Item(iCount).Selected Then
                modVariables.m_objForm.InvoiceList.txtStatus.Text = "Invoice " & lstInvoices.Items(iCount).SubItems(1).Text & " is being uploaded onto the repository ( " & iCountTotal & " invoices left to upload. )"
                modVariables.m_objForm.InvoiceList.Refresh()

                'this the actual invoice object that is referenced everywher within the following procedures
                m_objInvoice = New BL.clsInvoice

                'now load the invoice into the object
                m_objInvoice.LoadInvoice(strOriginalInBox & lstInvoices.Items(iCount).SubItems(1).Text & ".xml")
                ' AddDateStamp works on the m_objInvoice loaded on the line above, so it must
                ' follow LoadInvoice. SaveArchive runs before the upload, whatever SubmitInvoice
                ' returns.
                AddDateStamp(strOriginalInBox & lstInvoices.Items(iCount).SubItems(1).Text & ".xml")

                'load the invoice into the xml document
                xmlSend = New XmlDocument
                xmlSend.Load(strOriginalInBox & lstInvoices.Items(iCount).SubItems(1).Text & ".xml")

                ' SetupXML fills m_strXML and m_Filename, which SubmitInvoice posts, so it must come
                ' before SubmitInvoice.
                SetupXML(lstInvoices.Items(iCount).SubItems(1).Text)

                ' On a False result the loop ends. Rows handled earlier are already archived,
                ' while this row and any later ones stay in Data\Invoices.
                If SubmitInvoice(strOriginalInBox & lstInvoices.Items(iCount).SubItems(1).Text & ".xml") = False Then
                      'sending of the invoice failed, so you must not move the files not try to upload any other invoices
                      Exit For
                End If
                modVariables.m_objForm.InvoiceList.txtStatus.Text = "Invoice " & lstInvoices.Items(iCount).SubItems(1).Text & " is being uploaded onto the repository ( " & iCountTotal & "" & vbCrLf & "  has been successfully uploaded."
                modVariables.m_objForm.InvoiceList.Refresh()
                ' Copy followed by delete acts as a move. The delete runs only after the copy
                ' returns, so a failed copy leaves the original in place and raises into the
                ' catch.
                FileCopy(strOriginalInBox & lstInvoices.Items(iCount).SubItems(1).Text & ".xml", strDestinationArchive & lstInvoices.Items(iCount).SubItems(1).Text & ".xml")
                Kill(strOriginalInBox & lstInvoices.Items(iCount).SubItems(1).Text & ".xml")
                ' Collects archived names, each followed by a comma, for example "INV001,INV002,".
                FileArchived = FileArchived & "" & lstInvoices.Items(iCount).SubItems(1).Text & ","
                iCountTotal = iCountTotal - 1
                xmlSend = Nothing
              End If 'if a valid entry is listed
            Next iCount
          End If
        End If 'If chkReceive.Checked = True Then

        If FileArchived = "" Then
          modVariables.m_objForm.InvoiceList.txtStatus.Text = ""
          modVariables.m_objForm.InvoiceList.Refresh()

        Else
          modVariables.m_objForm.InvoiceList.txtStatus.Text = ""
          modVariables.m_objForm.InvoiceList.Refresh()
          ' Trims the final comma. "INV001,INV002," becomes "INV001,INV002", which still contains
          ' a comma and takes the plural message; "INV001," becomes "INV001" and takes the
          ' singular one.
          If Microsoft.VisualBasic.Strings.Right(FileArchived, 1) = "," Then
            FileArchived = Mid(FileArchived, 1, Len(FileArchived) - 1)
          End If
          If InStr(1, FileArchived, ",") > 0 Then
            MsgBox("Invoices - " & FileArchived & " have been processed and moved to the Archives. You can view the Archives by pressing the Archives button.", MsgBoxStyle.OkOnly, "Send Invoice ")
          Else
            MsgBox("Invoice - " & FileArchived & " has been processed and moved to the Archives. You can view the Archives by pressing the Archives button. ", MsgBoxStyle.OkOnly, "Send Invoice ")
          End If

        End If 'FileArchived
        modVariables.m_objForm.InvoiceList.Cursor = Cursors.Default
        ' Rescans the folder so archived invoices drop out of the list before the main form's
        ' grids reload.
        cboClubList_Change()
        'now lets update the invoices screen and the import screen
        frmMain.LoadInvoiceGrid()
        frmMain.LoadImportGrid()

      Else
        If modVariables.m_objCommon.General.g_PasswordValid = False Then
          modVariables.m_objForm.InvoiceList.Cursor = Cursors.Default
          cboClubList_Change()
        End If
      End If
      ' OK stays enabled only while rows remain to send.
      If lstInvoices.Items.Count = 0 Then
        btnOk.Enabled = False
      Else
        btnOk.Enabled = True
      End If
      modVariables.m_objForm.InvoiceList.Cursor = Cursors.Default

    Catch objException
      modVariables.m_objForm.InvoiceList.txtStatus.Text = ""
      ' Maps Err.Number to a fixed description. Numbers not listed get the generic text, and the
      ' number itself is appended to whichever text is chosen.
      Select Case Err.Number
        Case 12001
          strErrorDescription = "No more handles could be generated at this time"
        Case 12002
          strErrorDescription = "The request has timed out."
        Case 12003
          strErrorDescription = "Extended error returned from server."
        Case 12004
          strErrorDescription = "An internal error has occurred."
        Case 12005
          strErrorDescription = "URL is invalid."
        Case 12006
          strErrorDescription = "URL scheme could not be recognized, or is not supported."
        Case 12007
          strErrorDescription = "Server name could not be resolved."
        Case 12008
          strErrorDescription = "Requested protocol could not be located."
        Case 12009
          strErrorDescription = "Request to InternetQueryOption or InternetSetOption specified an invalid option value."
        Case 12010
          strErrorDescription = "Length of an option supplied to InternetQueryOption or InternetSetOption is incorrect for the type of option specified."
        Case 12011
          strErrorDescription = "Request option can not be set, only queried. "
        Case 12012
          strErrorDescription = "Win32 Internet support is being shutdown or unloaded."
        Case 12013
          strErrorDescription = "Request to connect and login to an FTP server could not be completed because the supplied user name is incorrect."
        Case 12014
          strErrorDescription = "Request to connect and login to an FTP server could not be completed because the supplied password is incorrect. "
        Case 12015
          strErrorDescription = "Request to connect to and login to an FTP server failed."
        Case 12016
          strErrorDescription = "Requested operation is invalid. "
        Case 12017
          strErrorDescription = "Operation was canceled, usually because the handle on which the request was operating was closed before the operation completed."
        Case 12018
          strErrorDescription = "Type of handle supplied is incorrect for this operation."
        Case 12019
          strErrorDescription = "Requested operation can not be carried out because the handle supplied is not in the correct state."
        Case 12020
          strErrorDescription = "Request can not be made via a proxy."
        Case 12021
          strErrorDescription = "Required registry value could not be located. "
        Case 12022
          strErrorDescription = "Required registry value was located but is an incorrect type or has an invalid value."
        Case 12023
          strErrorDescription = "Direct network access cannot be made at this time. "
        Case 12024
          strErrorDescription = "Asynchronous request could not be made because a zero context value was supplied."
        Case 12025
          strErrorDescription = "Asynchronous request could not be made because a callback function has not been set."
        Case 12026
          strErrorDescription = "Required operation could not be completed because one or more requests are pending."
        Case 12027
          strErrorDescription = "Format of the request is invalid."
        Case 12028
          strErrorDescription = "Requested item could not be located."
        Case 12029
          strErrorDescription = "Attempt to connect to the server failed."
        Case 12030
          strErrorDescription = "Connection with the server has been terminated."
        Case 12031
          strErrorDescription = "Connection with the server has been reset."
        Case 12036
          strErrorDescription = "Request failed because the handle already exists."
        Case 401
          strErrorDescription = "Invalid username or password"
        Case Else
          strErrorDescription = "Error details not available."
      End Select
      strErrorDescription = strErrorDescription & "-Error Number:"
      modVariables.m_objForm.InvoiceList.Cursor = Cursors.Default
      MsgBox(strErrorDescription & Err.Number.ToString, MsgBoxStyle.OkOnly, "Server Error")

    End Try
  End Sub

  ''' <summary>
  ''' Posts the prepared invoice to the submitInvoiceASP address from the shared reference data as a
  ''' URL-encoded form, with the user's credentials and an optional proxy. It returns True only when
  ''' the server answers with status OK and no node of the reply carries the rejection value.
  ''' Exceptions are re-raised, so the caller's catch handles them rather than receiving False.
  ''' </summary>
  Public Function SubmitInvoice(ByVal fileName As String) As Boolean
    Dim blnSendInvoiceSuccess As Boolean = False
    Const PROCEDURE As String = "::SubmitInvoice"
    Dim blnSendRequest As Boolean
    Dim objHttpRequest As clsHttpRequest
    Dim requestStream As IO.Stream = Nothing
    Dim responseText As String
    Dim reader As XmlReader
    Dim strProcess As String

    Try

      Dim response As HttpWebResponse = Nothing
      Dim responseStreamReader As System.IO.StreamReader = Nothing
      Dim requestUri As Uri
      Dim objWebRequest As HttpWebRequest
      Dim data As Byte()
      Dim objWebProxy As WebProxy
      Dim blnInvoiceRejected As Boolean

      Dim folderID, xmlFilename, xmlFile As String

      blnInvoiceRejected = False

      requestUri = New Uri(m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/submitInvoiceASP").InnerText)
      objWebRequest = DirectCast(HttpWebRequest.Create(requestUri), HttpWebRequest)
      objWebRequest.Method = "POST"
      objWebRequest.ContentType = "application/x-www-form-urlencoded" 'need the x because it is custom
      objWebRequest.Credentials = New System.Net.NetworkCredential(m_objCommon.General.g_UserName, m_objCommon.General.g_Password)

      objHttpRequest = New BL.clsHttpRequest()
      ' Proxy settings come from clsHttpRequest. When a proxy is configured, its address and port
      ' are used, local addresses bypass it, and credentials are added only if it requires a
      ' password.
      If objHttpRequest.IsProxy = True Then
        objWebProxy = New WebProxy(objHttpRequest.ProxyServerAddress, CInt(objHttpRequest.PortNumber))
        ' This is a process-wide ServicePointManager setting, so once set it applies to every
        ' later request the application makes, not only this one.
        ServicePointManager.Expect100Continue = False
        objWebProxy.BypassProxyOnLocal = True
        If objHttpRequest.IsPwdRequired Then
          'Use authenticated proxy
          objWebProxy.Credentials = New NetworkCredential(objHttpRequest.UserName, objHttpRequest.Password)
        End If
        objWebRequest.Proxy = objWebProxy
      End If

      ' ClubID is an Integer, so this assignment turns it into its decimal text: 42 becomes "42".
      folderID = ClubID
      xmlFilename = m_Filename & ".xml"
      xmlFile = m_strXML & ""

      '' Create POST data and convert it to a byte array.
      Dim requestParameters As New System.Text.StringBuilder
      ' SubmitInvoice has no inputs of its own for the body. FolderID comes from ClubID (set by
      ' CheckClubID), and the file name and XML come from SetupXML, which must run first.
      requestParameters.Append("FolderID=" & HttpUtility.UrlEncode(folderID))
      requestParameters.Append("&XMLFilename=" & HttpUtility.UrlEncode(xmlFilename))
      requestParameters.Append("&XMLFile=" & HttpUtility.UrlEncode(xmlFile))
      ' ContentLength must equal the byte count of the encoded body, not its character count. The
      ' body is therefore converted to UTF-8 bytes first, and the array length is used below.
      data = System.Text.Encoding.UTF8.GetBytes(requestParameters.ToString())

      objWebRequest.ContentLength = data.Length
      Try

        requestStream = objWebRequest.GetRequestStream()
        requestStream.Write(data, 0, data.Length)

      Finally
        ' Closing the stream completes the body. Doing it in Finally releases the stream even when
        ' Write throws.
        If Not requestStream Is Nothing Then requestStream.Close()
      End Try

      Try
        ' HttpWebResponseAvailable makes a test call on the same request. Only when that call
        ' succeeds is GetResponse called here and the body read.
        blnSendRequest = HttpWebResponseAvailable(objWebRequest)
        If blnSendRequest Then
          response = DirectCast(objWebRequest.GetResponse(), HttpWebResponse)
          responseStreamReader = New StreamReader(response.GetResponseStream())
          responseText = responseStreamReader.ReadToEnd()

          'Get response XML to see if club is recognised
          reader = XmlReader.Create(New StringReader(responseText))

          ' Every node value in the reply is compared with one fixed code. The first match shows
          ' the rejection message naming the selected club and stops reading.
          While reader.Read
            strProcess = reader.Value

            'Check club is recognised
            If strProcess = "-2147024891" Then
              MsgBox("Correspondent is not approved for the selected Club: " & cmbClubList.Text, MsgBoxStyle.Critical, "Invoice Not Accepted")
              blnInvoiceRejected = True
              Exit While
            End If
          End While

          Console.WriteLine(responseText)
        End If

      Finally
        ' Success needs three things: a response obtained, no rejection value found and status 200
        ' OK. When no response was obtained, response is still Nothing, and the Else branch
        ' returns False without touching it.
        If blnSendRequest And Not (blnInvoiceRejected) Then 'If the request has been made and the invoice has not already been rejected by the club
          If response.StatusCode = HttpStatusCode.OK Then
            blnSendInvoiceSuccess = True
          End If
        Else
          blnSendInvoiceSuccess = False
        End If

        If Not response Is Nothing Then response.Close()

      End Try

    Catch ex As Exception
      blnSendInvoiceSuccess = False
      ' Raising here skips the Return below, so the error reaches MoveToArchive's catch.
      Err.Raise(Err.Number, Err.Source & "->" & PROCEDURE, Err.Description)
    End Try

    Return blnSendInvoiceSuccess
  End Function

  ''' <summary>
  ''' Calls GetResponse on the request and returns True if it completes. Any exception at all, such
  ''' as a 401 reply, a timeout or a failed name lookup, gives False.
  ''' </summary>
  Public Function HttpWebResponseAvailable(ByVal request As HttpWebRequest) As Boolean
    Try
      Dim response As HttpWebResponse = DirectCast(request.GetResponse(), HttpWebResponse)
      Return True
    Catch e As Exception
      Return False
    End Try
  End Function

  'Returns True if the checks pass and False if not.
  Public Function GetVersionFileNew() As Boolean

    ' Posts the local version folder name to the getSystemFiles service and reads back the list of
    ' reference files. It downloads the version file named in that list, then compares local and
    ' remote version numbers and, when the remote minor version is newer, refreshes the lookup
    ' files and the club combo. Returns False on any failed step; MoveToArchive uploads nothing
    ' unless this returns True.
    Const PROCEDURE As String = "::GetVersionFileNew"
    Dim Versions As ClsVersion
    Dim VersionsRemote As ClsVersion
    Dim blnResult As Boolean
    Dim xmlRefDoc As XmlDocument
    Dim xmlRoot As XmlElement
    Dim xmlNode As XmlElement
    Dim strErrorCode As String

    Dim request As HttpWebRequest
    Dim response As HttpWebResponse = Nothing
    Dim requestStream As IO.Stream = Nothing
    Dim responseStreamReader As StreamReader = Nothing
    Dim requestUri As Uri
    Dim data As Byte()
    Dim txtresponse As String
    Dim strFolderName As String
    Dim objWebProxy As WebProxy

    m_objForm.InvoiceList.txtStatus.Text = "Checking system values. "
    m_objForm.InvoiceList.Refresh()
    blnResult = True
    Versions = New ClsVersion
    ' Local version info supplies CurrentFolderName, posted below, and CurrentMinorVersionID,
    ' compared against the remote value at the end.
    Versions.LoadLocalVersionInfo(m_strCurrentDirectory)

    requestUri = New Uri(m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/getSystemFiles").InnerText)
    request = DirectCast(HttpWebRequest.Create(requestUri), HttpWebRequest)
    request.Method = "POST"
    request.ContentType = "application/x-www-form-urlencoded"
    request.Credentials = New System.Net.NetworkCredential(m_objCommon.General.g_UserName, m_objCommon.General.g_Password)

    strFolderName = Versions.CurrentFolderName
    Dim objHttpRequest As New BL.clsHttpRequest()
    If objHttpRequest.IsProxy = True Then
      objWebProxy = New WebProxy(objHttpRequest.ProxyServerAddress, CInt(objHttpRequest.PortNumber))
      ServicePointManager.Expect100Continue = False
      objWebProxy.BypassProxyOnLocal = True
      If objHttpRequest.IsPwdRequired Then
        'Use authenticated proxy
        objWebProxy.Credentials = New NetworkCredential(objHttpRequest.UserName, objHttpRequest.Password)
      End If
      request.Proxy = objWebProxy
    End If

    ' Stores the repository address in the shared g_url for other code. The request built here
    ' does not use it.
    m_objCommon.General.g_url = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/repository").InnerText

    'post the data
    Dim requestParameters As New System.Text.StringBuilder
    requestParameters.Append("FolderName=" & HttpUtility.UrlEncode(strFolderName))
    data = System.Text.Encoding.UTF8.GetBytes(requestParameters.ToString())

    request.ContentLength = data.Length
    Try

      ' This write and the lines above it sit outside the try that has catches. A failure to reach
      ' the server while sending the body is therefore raised to the caller instead of being
      ' reported here.
      requestStream = request.GetRequestStream()
      requestStream.Write(data, 0, data.Length)

    Finally
      If Not requestStream Is Nothing Then requestStream.Close()
    End Try

    Try
      Dim blnSendRequest As Boolean = HttpWebResponseAvailable(request)
      If blnSendRequest Then


        response = DirectCast(request.GetResponse(), HttpWebResponse)
        responseStreamReader = New StreamReader(response.GetResponseStream())
        txtresponse = responseStreamReader.ReadToEnd()
        Console.WriteLine(responseStreamReader.ReadToEnd())


        ' Process the response
        xmlRefDoc = New XmlDocument
        xmlRefDoc.XmlResolver = Nothing
        ' An empty reply ends the check. Exit Function returns the function's own default value,
        ' False, which matches blnResult here, and the Finally below still runs and closes the
        ' response.
        If txtresponse <> String.Empty Then
          xmlRefDoc.LoadXml(txtresponse.ToString())
        Else
          blnResult = False
          m_objForm.InvoiceList.txtStatus.Text = ""
          Exit Function
        End If
        ' Now process the response
        xmlRoot = DirectCast(xmlRefDoc.SelectSingleNode("/response/failure"), XmlElement)
        If (xmlRoot IsNot Nothing) Then
          Dim code As XmlElement, description As XmlElement
          code = CType(xmlRoot.SelectSingleNode("code"), XmlElement)
          description = CType(xmlRoot.SelectSingleNode("description"), XmlElement)
          MsgBox("Error Code : " & code.InnerText & vbNewLine & "Error Description : " & description.InnerText)
          blnResult = False
          m_objForm.InvoiceList.txtStatus.Text = ""
          m_objForm.InvoiceList.Refresh()
          Exit Function
        End If

        ' Looks for the child whose filename attribute is exactly "Version.xml" and downloads it
        ' by its fileID; a failed download ends the check. If the list names no version file,
        ' m_fileID stays empty and the out-of-service message is shown. When referenceDataFiles is
        ' absent, these checks are skipped and the version comparison still runs.
        xmlRoot = DirectCast(xmlRefDoc.SelectSingleNode("/response/success/referenceDataFiles"), XmlElement)
        If xmlRoot IsNot Nothing Then
          'now lets get the version file
          m_fileID = ""
          ' For Each with an XmlElement variable converts every child to XmlElement, so a comment
          ' or text node inside the list throws InvalidCastException and lands in the general
          ' catch.
          For Each xmlNode In xmlRoot.ChildNodes
            strErrorCode = xmlNode.GetAttribute("filename")
            If strErrorCode = "Version.xml" Then
              m_fileID = xmlNode.GetAttribute("fileID")
              blnResult = DownloadVersionFile(xmlRefDoc)
              If blnResult = True Then
                blnResult = True
              Else
                blnResult = False
                m_objForm.InvoiceList.txtStatus.Text = ""
                m_objForm.InvoiceList.Refresh()
                Exit Function
              End If
            End If
          Next
          If m_fileID = "" Then
            MsgBox("Sorry, Daldavo is temporarily out of service. Please try again later. If this message persists for more than 24 hours please contact the Daldavo administrator.")
            blnResult = False
            m_objForm.InvoiceList.txtStatus.Text = ""
            m_objForm.InvoiceList.Refresh()
            Exit Function
          End If
        End If
        VersionsRemote = New ClsVersion
        VersionsRemote.LoadRemoteVersionInfo(m_strCurrentDirectory)
        ' A remote Status of zero fails the check and shows its Message. A higher latest major
        ' version only warns. A remote minor version above the local one downloads all .xml, .xsl
        ' and .css files, reloads the reference data and rebuilds the combo: local minor 3 against
        ' remote 4 refreshes, while equal values do not.
        If VersionsRemote.Status = 0 Then
          MsgBox(VersionsRemote.Message)
          blnResult = False
        Else
          If VersionsRemote.LatestMajorVersionID > VersionsRemote.CurrentMajorVersionID Then
            MsgBox("Please note a newer version of the software is available in the download area. " & vbCrLf & _
            "We recommend you download this version as soon as possible. ")
          End If
          If VersionsRemote.CurrentMinorVersionID > Versions.CurrentMinorVersionID Then
            GetDataFiles(xmlRefDoc)
            Call m_objCommon.General.OpenSysRefData(m_strCurrentDirectory)
            RefreshClubList()
          End If
        End If
      Else
        ' A False from HttpWebResponseAvailable is reported as an authentication problem, whatever
        ' the exception was, and fails the check so nothing is uploaded.
        blnResult = False
        MsgBox("Your username and/or password were not recognized by the server or your account is locked.  Please try again." & Environment.NewLine & Environment.NewLine _
             & "If the problem persists, you can unlock your account using the 'Forgot Password' facility, via the 'Log on to my data' link, on the web site http://www.invoiceportal.example.", _
             MsgBoxStyle.Exclamation, "Authentication Error")
      End If
      m_objForm.InvoiceList.txtStatus.Text = " "
      m_objForm.InvoiceList.Refresh()
      Exit Try
    Catch e As WebException
      ' With a response, the HTTP status is shown; without one, a generic message is shown. Either
      ' way the check fails.
      blnResult = False
      If e.Response IsNot Nothing Then
        Dim htpResponse As HttpWebResponse = Nothing
        Try
          htpResponse = DirectCast(e.Response, HttpWebResponse)
          MsgBox(htpResponse.StatusDescription & vbCrLf & CInt(htpResponse.StatusCode), MsgBoxStyle.Critical, "Version File Download Error")
        Finally
          If htpResponse IsNot Nothing Then
            htpResponse.Close()
          End If
        End Try
        Exit Try
      End If
      MsgBox("An error occurred. Unable to download version file", MsgBoxStyle.Critical, "Version File Download Error")
      Exit Try
    Catch ex As Exception
      m_objForm.InvoiceList.txtStatus.Text = " "
      blnResult = False
      m_objForm.InvoiceList.Refresh()
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
      Exit Try
    Finally
      ' Runs on every exit, including the Exit Function paths above, so the response obtained in
      ' the try is closed.
      If Not response Is Nothing Then response.Close()
    End Try
    Return blnResult
  End Function

  ''' <summary>
  ''' Reads Data\Invoices\&lt;filename&gt;.xml into m_strXML as text and stores the bare name in
  ''' m_Filename: "INV001" is stored as is and SubmitInvoice adds ".xml". PreserveWhitespace keeps
  ''' the file's spacing and line breaks in OuterXml instead of letting the parser drop
  ''' insignificant whitespace. A load failure is re-raised.
  ''' </summary>
  Private Sub SetupXML(ByVal filename As String)
    Const PROCEDURE As String = "::SetupXML"
    Try
      Dim xmlInvoice As New XmlDocument

      xmlInvoice.PreserveWhitespace = True
      xmlInvoice.Load(m_strCurrentDirectory + "\Data\Invoices\" + filename + ".xml")
      m_strXML = xmlInvoice.OuterXml
      m_Filename = filename
    Catch ex As Exception
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Performs the same check as GetVersionFileNew, but sends the request through
  ''' clsHttpRequest.Post to functions/EnumSystemFiles.asp under the repository address and reads
  ''' the reply from its Response property. Any exception clears the status text, and the error is
  ''' then re-raised with this procedure's name.
  ''' </summary>
  Public Function GetVersionFile() As Boolean
    Const PROCEDURE As String = "::GetVersionFile"
    Dim objHTTP As BL.clsHttpRequest
    Dim blnResult As Boolean
    Dim xmlRefDoc As XmlDocument
    Dim xmlRoot As XmlElement
    Dim xmlNode As XmlElement
    Dim Versions As ClsVersion
    Dim VersionsRemote As ClsVersion
    Dim strErrorCode As String

    Try

      objHTTP = New BL.clsHttpRequest()
      m_objForm.InvoiceList.txtStatus.Text = "Checking system values. "
      m_objForm.InvoiceList.Refresh()
      blnResult = True
      Versions = New ClsVersion
      Versions.LoadLocalVersionInfo(m_strCurrentDirectory)

      m_objCommon.General.g_url = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/repository").InnerText

      objHTTP.ContentType = "application/x-www-form-urlencoded"
      objHTTP.Content = "FolderName=" & Versions.CurrentFolderName

      objHTTP.Post(m_objCommon.General.g_url, False, "functions/EnumSystemFiles.asp", m_objCommon.General.g_UserName, m_objCommon.General.g_Password)

      ' Process the response
      xmlRefDoc = New XmlDocument
      xmlRefDoc.XmlResolver = Nothing
      ' An empty reply returns False through Exit Function's default value. The remaining steps
      ' mirror GetVersionFileNew, from the failure check through the version comparison.
      If objHTTP.Response <> String.Empty Then
        xmlRefDoc.LoadXml(objHTTP.Response)
      Else
        blnResult = False
        m_objForm.InvoiceList.txtStatus.Text = ""
        Exit Function
      End If
      ' Now process the response
      xmlRoot = DirectCast(xmlRefDoc.SelectSingleNode("/response/failure"), XmlElement)
      If (xmlRoot IsNot Nothing) Then
        Dim code As XmlElement, description As XmlElement
        code = CType(xmlRoot.SelectSingleNode("code"), XmlElement)
        description = CType(xmlRoot.SelectSingleNode("description"), XmlElement)
        MsgBox("Error Code : " & code.InnerText & vbNewLine & "Error Description : " & description.InnerText)
        blnResult = False
        m_objForm.InvoiceList.txtStatus.Text = ""
        m_objForm.InvoiceList.Refresh()
        Exit Function
      End If

      xmlRoot = DirectCast(xmlRefDoc.SelectSingleNode("/response/success/referenceDataFiles"), XmlElement)
      If xmlRoot IsNot Nothing Then
        'now lets get the version file
        m_fileID = ""
        For Each xmlNode In xmlRoot.ChildNodes
          strErrorCode = xmlNode.GetAttribute("filename")
          If strErrorCode = "Version.xml" Then
            m_fileID = xmlNode.GetAttribute("fileID")
            blnResult = DownloadVersionFile(xmlRefDoc)
            If blnResult = True Then
              blnResult = True
            Else
              blnResult = False
              m_objForm.InvoiceList.txtStatus.Text = ""
              m_objForm.InvoiceList.Refresh()
              Exit Function
            End If
          End If
        Next
        If m_fileID = "" Then
          MsgBox("Sorry, Daldavo is temporarily out of service. Please try again later. If this message persists for more than 24 hours please contact the Daldavo administrator.")
          blnResult = False
          m_objForm.InvoiceList.txtStatus.Text = ""
          m_objForm.InvoiceList.Refresh()
          Exit Function
        End If
      End If
      VersionsRemote = New ClsVersion
      VersionsRemote.LoadRemoteVersionInfo(m_strCurrentDirectory)
      If VersionsRemote.Status = 0 Then
        MsgBox(VersionsRemote.Message)
        blnResult = False
      Else
        If VersionsRemote.LatestMajorVersionID > VersionsRemote.CurrentMajorVersionID Then
          MsgBox("Please note a newer version of the software is available in the download area. " & vbCrLf & _
           "We recommend you download this version as soon as possible. ")
        End If
        If VersionsRemote.CurrentMinorVersionID > Versions.CurrentMinorVersionID Then
          GetDataFiles(xmlRefDoc)
          Call m_objCommon.General.OpenSysRefData(m_strCurrentDirectory)
          RefreshClubList()
        End If
      End If
      m_objForm.InvoiceList.txtStatus.Text = " "
      m_objForm.InvoiceList.Refresh()

    Catch ex As Exception
      m_objForm.InvoiceList.txtStatus.Text = " "
      blnResult = False
      m_objForm.InvoiceList.Refresh()
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
    Return blnResult
  End Function

  ''' <summary>
  ''' Downloads the file named by m_fileID from the downloadDataFiles address with a GET and checks
  ''' that the body parses as XML. It then asks GetDataFiles, in Version.xml-only mode, to fetch
  ''' that file again and save it under Data\Lookup. Returns True only when both steps complete.
  ''' </summary>
  Private Function DownloadVersionFile(ByVal referenceDataFiles As XmlDocument) As Boolean

    Const PROCEDURE As String = "::DownloadVersionFile"
    Dim blnResult As Boolean
    Dim xmlRefDoc As XmlDocument
    Dim strTest As String
    Dim intFirstPos As Integer
    Dim txtresponse As String
    Dim strServerName As String

    Dim request As HttpWebRequest
    Dim response As HttpWebResponse = Nothing
    Dim reader As StreamReader
    Dim requestUri As Uri

    Try
      xmlRefDoc = New XmlDocument
      xmlRefDoc.XmlResolver = Nothing

      strServerName = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/downloadDataFiles").InnerText

      ' The file ID is appended straight to the configured base address, so that address must end
      ' where an ID can follow: a base ending in id= plus 17 gives id=17.
      requestUri = New Uri(strServerName & m_fileID)
      request = DirectCast(HttpWebRequest.Create(requestUri), HttpWebRequest)
      request.Method = "GET"
      request.ContentType = "application/x-www-form-urlencoded"
      request.Credentials = New System.Net.NetworkCredential(m_objCommon.General.g_UserName, m_objCommon.General.g_Password)

      'Set proxy details if exists
      Dim objHttpRequest As New BL.clsHttpRequest()
      If objHttpRequest.IsProxy = True Then
        Dim objWebProxy As New WebProxy(objHttpRequest.ProxyServerAddress, CInt(objHttpRequest.PortNumber))
        ServicePointManager.Expect100Continue = False
        objWebProxy.BypassProxyOnLocal = True
        If objHttpRequest.IsPwdRequired Then
          'Use authenticated proxy
          objWebProxy.Credentials = New NetworkCredential(objHttpRequest.UserName, objHttpRequest.Password)
        End If
        request.Proxy = objWebProxy
      End If

      response = DirectCast(request.GetResponse(), HttpWebResponse)
      reader = New StreamReader(response.GetResponseStream())

      txtresponse = reader.ReadToEnd()
      Console.WriteLine(reader.ReadToEnd())
      ' Closing hands the connection back; an open response holds one of the two per host.
      response.Close()

      ' Process the response
      If txtresponse <> String.Empty Then
        ' Removes that fixed character sequence wherever it occurs, then cuts everything before
        ' the first "<" so the text starts at markup: "  <response/>" becomes "<response/>". A
        ' body with no "<" gives IndexOf -1, and Substring(-1) throws into the general catch.
        strTest = txtresponse.Replace("ï»¿", "")
        intFirstPos = strTest.IndexOf("<")
        strTest = strTest.Substring(intFirstPos)
        ' Parsing here checks that the body is well-formed XML. A malformed body throws, and the
        ' general catch handles it.
        xmlRefDoc.LoadXml(strTest)
      End If

      'Now process the version file
      Call GetDataFiles(referenceDataFiles, 1)

      blnResult = True

    Catch e As WebException
      ' A WebException shows the HTTP status when a response exists. blnResult is not set in this
      ' branch, so it keeps its default False.
      If e.Response IsNot Nothing Then
        Dim htpResponse As HttpWebResponse = Nothing
        Try
          htpResponse = DirectCast(e.Response, HttpWebResponse)
          MsgBox(htpResponse.StatusDescription & vbCrLf & CInt(htpResponse.StatusCode), MsgBoxStyle.Critical, "DownloadVersionFile Error")
        Finally
          If htpResponse IsNot Nothing Then
            htpResponse.Close()
          End If
        End Try
      End If

    Catch ex As Exception
      ' Err.Number values 500, 401 and 5 each get their own message and a False result. Any other
      ' number is re-raised, and the assignment after Err.Raise is not reached.
      If Err.Number = 500 Then
        MsgBox("The funtion necessary to download the Version file cannot be found. ", MsgBoxStyle.OkOnly)
        blnResult = False
      Else
        If Err.Number = 401 Then
          MsgBox("Sorry wrong username or password. ", MsgBoxStyle.OkOnly)
          blnResult = False
        Else
          If Err.Number = 5 Then
            MsgBox("Invalid response from Repository (DownloadVersionFile) ", MsgBoxStyle.OkOnly)
            blnResult = False
          Else
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
            blnResult = False
          End If
        End If
      End If
    End Try
    Return blnResult
  End Function


  ''' <summary>
  ''' Walks the server's referenceDataFiles list and calls ActualDownload for each chosen entry.
  ''' With Index 1, only the entry named exactly Version.xml is fetched; otherwise every entry
  ''' ending in .xml, .xsl or .css is fetched and other names are skipped. The extension test is
  ''' case-sensitive, so "Clubs.XML" is skipped. Errors are re-raised.
  ''' </summary>
  Private Sub GetDataFiles(ByVal referenceDataFiles As XmlDocument, Optional ByVal Index As Integer = 0)
    Const PROCEDURE As String = "::GetDataFiles"
    Dim xmlNode As XmlElement
    Dim xmlRoot As XmlElement
    Dim xmlRefDoc As XmlDocument
    Dim ID As String
    Dim strName As String

    Try
      xmlRefDoc = referenceDataFiles

      'first up if we get the version file
      xmlRoot = DirectCast(xmlRefDoc.SelectSingleNode("/response/success/referenceDataFiles"), XmlElement)
      If xmlRoot IsNot Nothing Then
        For Each xmlNode In xmlRoot.ChildNodes
          If Index = 1 Then
            If xmlNode.GetAttribute("filename") = "Version.xml" Then
              ID = xmlNode.GetAttribute("fileID")
              strName = xmlNode.GetAttribute("filename")
              Call ActualDownload(ID, strName)
            End If
          Else
            If Microsoft.VisualBasic.Strings.Right(xmlNode.GetAttribute("filename"), 4) = ".xml" Then
              ID = xmlNode.GetAttribute("fileID")
              strName = xmlNode.GetAttribute("filename")
              Call ActualDownload(ID, strName)
            Else
              If Microsoft.VisualBasic.Strings.Right(xmlNode.GetAttribute("filename"), 4) = ".xsl" Then
                ID = xmlNode.GetAttribute("fileID")
                strName = xmlNode.GetAttribute("filename")
                Call ActualDownload(ID, strName)
              Else
                If Microsoft.VisualBasic.Strings.Right(xmlNode.GetAttribute("filename"), 4) = ".css" Then
                  ID = xmlNode.GetAttribute("fileID")
                  strName = xmlNode.GetAttribute("filename")
                  Call ActualDownload(ID, strName)
                End If
              End If
            End If
          End If
        Next
      End If
    Catch ex As Exception
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Fetches one file by ID and saves it under Data\Lookup with the given name, parsing it as XML
  ''' on the way. A name ending in .css returns after the download without saving. A WebException
  ''' shows the HTTP status and returns quietly, so GetDataFiles carries on with the next entry;
  ''' other errors are re-raised.
  ''' </summary>
  Private Sub ActualDownload(ByVal fileID As String, ByVal filename As String)
    Const PROCEDURE As String = "::ActualDownload"
    Dim xmlRefDoc As XmlDocument
    Dim strServerName As String

    Dim request As HttpWebRequest
    Dim response As HttpWebResponse = Nothing
    Dim reader As StreamReader
    Dim requestUri As Uri
    Dim txtresponse As String
    Dim strTest As String
    Dim intFirstPos As Integer

    Try

      xmlRefDoc = New XmlDocument
      xmlRefDoc.XmlResolver = Nothing
      strServerName = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/downloadDataFiles").InnerText

      requestUri = New Uri(strServerName & fileID)
      request = DirectCast(HttpWebRequest.Create(requestUri), HttpWebRequest)
      request.Method = "GET"
      request.ContentType = "application/x-www-form-urlencoded"
      request.Credentials = New System.Net.NetworkCredential(m_objCommon.General.g_UserName, m_objCommon.General.g_Password)

      'Set proxy details if exists
      Dim objHttpRequest As New BL.clsHttpRequest()
      If objHttpRequest.IsProxy = True Then
        Dim objWebProxy As New WebProxy(objHttpRequest.ProxyServerAddress, CInt(objHttpRequest.PortNumber))
        ServicePointManager.Expect100Continue = False
        objWebProxy.BypassProxyOnLocal = True
        If objHttpRequest.IsPwdRequired Then
          'Use authenticated proxy
          objWebProxy.Credentials = New NetworkCredential(objHttpRequest.UserName, objHttpRequest.Password)
        End If
        request.Proxy = objWebProxy
      End If

      ' Get the web response
      response = DirectCast(request.GetResponse(), HttpWebResponse)
      reader = New StreamReader(response.GetResponseStream())

      txtresponse = reader.ReadToEnd()
      Console.WriteLine(reader.ReadToEnd())
      ' Closing hands the connection back; an open response holds one of the two per host.
      response.Close()

      strTest = ""

      If Microsoft.VisualBasic.Strings.Right(filename, 4) = ".css" Then
        Exit Sub
      Else
        ' Process the response
        If txtresponse.ToString <> String.Empty Then
          ' Applies the same cleanup as DownloadVersionFile: removes the fixed sequence and starts
          ' the text at the first "<". An empty body leaves strTest empty, and LoadXml on an empty
          ' string then throws into the general catch.
          strTest = txtresponse.Replace("ï»¿", "")
          intFirstPos = strTest.IndexOf("<")
          strTest = strTest.Substring(intFirstPos)
        End If

        'now save the file into the lookup directory
        Dim strLookupFolder As String = m_strCurrentDirectory & "\Data\Lookup\"
        Dim strTargetPath As String = strLookupFolder & filename
        ' The name comes from the server, so the resolved target must lie strictly inside the
        ' Lookup folder. A name such as "..\Clubs.xml" resolves outside it, and the file is
        ' skipped without a message.
        If Not IsPathInsideFolder(strLookupFolder, strTargetPath) Then
          Exit Sub
        End If
        xmlRefDoc.LoadXml(strTest)
        ' Save writes out the parsed document, so .xsl files must also be well-formed XML. The
        ' stored text is the document as XmlDocument serializes it, not the bytes received.
        xmlRefDoc.Save(strTargetPath)
      End If

    Catch e As WebException
      If e.Response IsNot Nothing Then
        Dim htpResponse As HttpWebResponse = Nothing
        Try
          htpResponse = DirectCast(e.Response, HttpWebResponse)
          MsgBox(htpResponse.StatusDescription & vbCrLf & CInt(htpResponse.StatusCode), MsgBoxStyle.Critical, "Actual Download Error")
        Finally
          If htpResponse IsNot Nothing Then
            htpResponse.Close()
          End If
        End Try
      End If

    Catch ex As Exception
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Returns True when filePath, after its "." and ".." segments are resolved, lies below
  ''' baseFolder. The base gets a trailing separator so that a sibling such as Lookup2 does not pass
  ''' as inside Lookup, and the length test rejects the folder itself. The comparison ignores case.
  ''' For example, base C:\App\Data\Lookup\ with C:\App\Data\Lookup\..\x.xml resolves to
  ''' C:\App\Data\x.xml and returns False.
  ''' </summary>
  Private Function IsPathInsideFolder(ByVal baseFolder As String, ByVal filePath As String) As Boolean
    Dim strBase As String = Path.GetFullPath(baseFolder)
    If Not strBase.EndsWith(Path.DirectorySeparatorChar.ToString()) Then
      strBase = strBase & Path.DirectorySeparatorChar
    End If
    Dim strFull As String = Path.GetFullPath(filePath)
    Return strFull.Length > strBase.Length AndAlso strFull.StartsWith(strBase, StringComparison.OrdinalIgnoreCase)
  End Function


#End Region

#Region "Frm Control - General"

  ''' <summary>
  ''' Starts with no club text and the send box ticked. Through chkSend_CheckedChanged, that tick
  ''' enables the combo and list and turns them white; the status box starts empty.
  ''' </summary>
  Private Sub frmInvoiceList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    cmbClubList.Text = String.Empty
    chkSend.Checked = True
    modVariables.m_objForm.InvoiceList.txtStatus.Text = ""  'clear the contents of the status box.
  End Sub

#End Region

  ''' <summary>
  ''' Passes each typed character code to DontAllowToEnter. A returned 0 marks the key handled so
  ''' the character is not entered; any other value lets it through.
  ''' </summary>
  Private Sub txtStatus_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStatus.KeyPress
    Const PROCEDURE As String = "::txtStatus_KeyPress"

    Try
      Dim intKeyAscii As Integer

      intKeyAscii = Asc(e.KeyChar)

      intKeyAscii = m_objCommon.General.DontAllowToEnter(intKeyAscii)

      If intKeyAscii = 0 Then
        e.Handled = True
      Else
        e.Handled = False
      End If

    Catch ex As Exception
      Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & PROCEDURE, Err.Description)
    End Try
  End Sub

  ''' <summary>
  ''' Runs the send pass only when IsDisabled reports False for the current folder, then closes the
  ''' form whatever the pass achieved. When IsDisabled reports True, the click does nothing.
  ''' </summary>
  Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
    If m_objCommon.General.IsDisabled(m_strCurrentDirectory) = False Then
      Call MoveToArchive()
      modVariables.m_objForm.InvoiceList.Close()
    End If
  End Sub

  Private Sub chkReceive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkReceive.CheckedChanged

  End Sub

End Class
