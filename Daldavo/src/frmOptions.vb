' Lets the user browse and prune reference lists held in two XML documents reached through
' m_objCommon.General, shows version and environment details, and edits proxy settings through
' clsHttpRequest. initForm must run first: it stores the project directory, opens both documents,
' fills the combo with element aliases, loads the proxy controls, lists the selected entry and
' fills the version labels. Each alias shown in the combo is mapped by its text to a list node,
' either in refdata or in SystemRefData. The same text-to-node mapping is repeated for listing and
' for removal, so the two Select Case blocks must be kept in step. The OK button passes the proxy
' fields back to a new clsHttpRequest after validating them.
Imports System.Data.Odbc
Imports System.IO
Imports System.Xml
Imports System.Diagnostics
Imports System.Windows


Public Class frmOptions

    ''' <summary>
    ''' Filled by About and read by btnMore_Click, which calls About itself when this is still
    ''' Nothing.
    ''' </summary>
    Private objVersion As BL.ClsVersion
    ''' <summary>
    ''' Set only by initForm; About reads it to build the invoice path.
    ''' </summary>
    Private m_strCurrentProjectDirectory As String

#Region "Public Member Functions"

    'Group: Public  Member
    'Type : Function
    'Name : initForm
    'Description : Initialise all the form fields.	
    '**********************************************************************
    '*
    '*	Name:		initForm
    '*	MODULE:		frmOptions
    '*	LIBRARY:    
    '*	FUNCTION:	Initialise the form.
    '*
    '*********************************************************************/

    Public Sub initForm(ByVal CurrentProjectDirectory As String)
        ' Stored before anything else because About, OpenRefData and OpenSysRefData all work from
        ' this directory.
        m_strCurrentProjectDirectory = CurrentProjectDirectory

        ' Changing the tab raises tabOption_SelectedIndexChanged, which makes OK visible for index
        ' 3; the next line then hides it again until the user changes tab.
        tabOption.SelectedIndex = 3
        btnOk.Visible = False
        ' Cleared so that calling initForm again does not add each alias a second time.
        cmbEditMyRef.Items.Clear()

        Try
            ' When this returns False the alias loop is skipped, the combo stays empty and no list
            ' can be chosen.
            If m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) Then
                Dim xmlChildnode As XmlElement
                m_objCommon.General.refdata = m_objCommon.General.refdata
                ' Only the element children are read, so a comment or text node among them is
                ' passed over.
                For Each xmlChildnode In m_objCommon.General.refdata.DocumentElement.SelectNodes("*")
                    ' These bookkeeping nodes are never offered for editing. GetAttribute returns
                    ' an empty string for a missing attribute, so only elements with an alias add
                    ' an entry.
                    If xmlChildnode.Name = "SupplierLastUsed" Or xmlChildnode.Name = "BankLastUsed" Or xmlChildnode.Name = "PayeeLastUsed" Or xmlChildnode.Name = "CurrencyLastUsed" Or xmlChildnode.Name = "clublist" Or xmlChildnode.Name = "invoicefrom" Then

                    ElseIf xmlChildnode.GetAttribute("alias") <> String.Empty Then
                        ' The alias text is what both Select Case blocks compare against, so an
                        ' element whose alias is not one of their seven labels appears in the
                        ' combo but lists nothing.
                        cmbEditMyRef.Items.Add(xmlChildnode.GetAttribute("alias").ToString)
                    End If
                Next
            End If
            ' Opened separately from refdata; the Disbursements list and both web buttons read
            ' this document.
            If m_objCommon.General.OpenSysRefData(m_strCurrentProjectDirectory) Then

                m_objCommon.General.SystemRefData = m_objCommon.General.SystemRefData

            End If
            ' Skipped when no alias was added. Setting index 0 on the cleared combo also raises
            ' SelectedIndexChanged, so the list is filled here and again below.
            If cmbEditMyRef.Items.Count > 0 Then cmbEditMyRef.SelectedIndex = 0

            ' Runs inside the Try, so an exception from the earlier XML loading skips the proxy
            ' controls as well.
            SortProxy()

            ' With no alias selected, SelectedItem is Nothing, no case matches and the call only
            ' clears lstElements.
            cmbEditMyRef_Change()

            ' Last in the Try, so any earlier exception leaves the version labels blank and
            ' objVersion Nothing.
            About()

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "Private Member Functions"

    '========================================================================================
    '*
    '*	MODULE:		frmOptions
    '*  Group:      Private Member
    '*  Type:       Function
    '*	NAME:		About
    '*	FUNCTION:	Display version number of this software.
    '*
    '**************************************************************************/
    Private Sub About()

        Try
            ' A new instance on every call; btnMore_Click reads whatever this call loaded.
            objVersion = New BL.ClsVersion
            objVersion.LoadLocalVersionInfo(m_strCurrentProjectDirectory)

            Dim strWinVersion As String
            Dim strExcelVersion As String
            strWinVersion = Environment.OSVersion.VersionString
            ' The product version of the running application, shown on lblExcel as the assembly
            ' version.
            strExcelVersion = Application.ProductVersion
            lblVersion.Text = objVersion.CurrentMajorVersionID & " -  " & objVersion.CurrentDescription
            lblWin.Text = strWinVersion
            lblExcel.Text = "Assembly Version " & strExcelVersion
            ' Built by plain concatenation, so a directory such as C:\Proj shows
            ' C:\Proj\Data\Invoices\, and one ending in a backslash shows a doubled separator.
            lblInvPath.Text = "Current Invoice Path " & m_strCurrentProjectDirectory & "\Data\Invoices\"
        Catch ex As Exception

        End Try
    End Sub

    '========================================================================================
    '* MODULE:		frmOptions
    '* Group:       Private Member
    '* Type:        Sub
    '* Name:		cmbEditMyRef_Change
    '* FUNCTION:	Ability to maintain MyRef values (that are used)
    '
    '**************************************************************************/
    Private Sub cmbEditMyRef_Change()
        Dim xn As XmlNode
        Dim xe As XmlElement
        Try
            ' Cleared first so a selection that matches no case leaves the list empty.
            Me.lstElements.Items.Clear()
            ' SelectedItem is an Object compared against string labels; Nothing or any other text
            ' matches no case.
            Select Case Me.cmbEditMyRef.SelectedItem
                Case "Contractors"
                    ' If the node is missing, xe is Nothing and the For Each throws, which reaches
                    ' the message box below.
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/Contractor_List")
                    For Each xn In xe.ChildNodes
                        ' Attributes(0) is the first attribute in document order, whatever its
                        ' name; a child with no attributes throws and stops the listing part way.
                        lstElements.Items.Add(xn.Attributes(0).Value)
                    Next

                Case "Third Party Contractors"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/ThirdPartyContractor_List")
                    For Each xn In xe.ChildNodes
                        lstElements.Items.Add(xn.Attributes(0).Value)
                    Next

                Case "Disbursements"
                    ' Read from SystemRefData, so this case depends on OpenSysRefData having
                    ' succeeded in initForm.
                    xe = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/Disbursement_List")
                    For Each xn In xe.ChildNodes
                        ' InnerText joins the text of all descendants of the child.
                        lstElements.Items.Add(xn.InnerText)
                    Next

                Case "Invoice From Company"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/InvoiceFromCompany_List")
                    For Each xn In xe.ChildNodes
                        lstElements.Items.Add(xn.Attributes(0).Value)
                    Next

                Case "Payee"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/PayeeName_List")
                    For Each xn In xe.ChildNodes
                        lstElements.Items.Add(xn.Attributes(0).Value)
                    Next

                Case "Bank"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankName_List")
                    For Each xn In xe.ChildNodes
                        lstElements.Items.Add(xn.InnerText)
                    Next

                Case "Members"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
                    For Each xn In xe.ChildNodes
                        lstElements.Items.Add(xn.Attributes(0).Value)
                    Next
            End Select
        Catch ex As Exception
            MsgBox("An error occured while trying to set options.")

        End Try
    End Sub

    '========================================================================================
    '* MODULE:		frmOptions
    '* Group:       Private event
    '* Type:        Sub
    '* Name:		btnClose_Click
    '* FUNCTION:	For the event onClick of Button
    '
    '**************************************************************************/
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    '========================================================================================
    '* MODULE:		frmOptions
    '* Group:       Private event
    '*	NAME:		cmbEditMyRef_SelectedIndexChanged
    '*	FUNCTION:	For the event onchange of a ComboBox
    '
    '**************************************************************************/
    Private Sub cmbEditMyRef_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbEditMyRef.SelectedIndexChanged
        ' Also raised when code sets SelectedIndex, in initForm and in frmOptions_Load, not only
        ' by the user.
        cmbEditMyRef_Change()
    End Sub

    '========================================================================================
    '*
    '* MODULE:		frmOptions
    '* Group:       Private event
    '*	NAME:		btnRemoveFromList_Click
    '*	FUNCTION:	For the event onClick of Button 
    '*              
    '**************************************************************************/
    Private Sub btnRemoveFromList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFromList.Click
        Dim xe As System.Xml.XmlElement = Nothing
        ' Guards the later SelectedItem.ToString call, which would fail with nothing selected.
        If lstElements.SelectedItems.Count <= 0 Then
            MsgBox("Select the Item to be removed from Elements ListBox", , "Option")
            Exit Sub
        End If

        Try
            ' Mirrors the mapping in cmbEditMyRef_Change; an unmatched label leaves xe Nothing,
            ' the loop throws and the empty Catch ends the click silently.
            Select Case Me.cmbEditMyRef.SelectedItem
                Case "Contractors"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/Contractor_List")
                Case "Third Party Contractors"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/ThirdPartyContractor_List")
                Case "Disbursements"
                    xe = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/Disbursement_List")

                Case "Invoice From Company"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/InvoiceFromCompany_List")
                Case "Payee"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/PayeeName_List")
                Case "Bank"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/BankName_List")
                Case "Members"
                    xe = m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
            End Select

            Dim child As Xml.XmlElement
            Dim strValue As String
            Dim strIterator As String
            ' Each child is converted to XmlElement, so a comment or text child in the list node
            ' throws into the empty Catch.
            For Each child In xe.ChildNodes
                ' The key compared depends on the list: the Accname attribute for Bank, the inner
                ' text for Disbursements and the name attribute otherwise, with an empty string
                ' for a missing attribute.
                If Me.cmbEditMyRef.Text = "Bank" Then
                    strIterator = child.GetAttribute("Accname")
                ElseIf Me.cmbEditMyRef.Text = "Disbursements" Then
                    strIterator = child.InnerText
                Else
                    strIterator = child.GetAttribute("name")
                End If

                ' A child is removed when its key equals the selected text exactly as listed.
                strValue = Me.lstElements.SelectedItem.ToString
                If strValue = strIterator Then
                    xe.RemoveChild(child)
                    Me.lstElements.Items.Remove(strValue)
                End If
            Next

            ' Relists from the document so lstElements shows what is left under xe.
            cmbEditMyRef_Change()
        Catch ex As Exception

        End Try
    End Sub

    '========================================================================================
    '* MODULE:		frmOptions
    '* Group:       Private event
    ' * Type:       Sub
    '* Name:		btnMore_Click
    '*	FUNCTION:	Display more information 
    '
    '**************************************************************************/
    Private Sub btnMore_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMore.Click
        ' Needs objVersion from About, which runs here too if initForm stopped before it.
        If objVersion Is Nothing Then About()
        ' A new splash form is created on each click and shown without blocking this form.
        Dim frmSpl As New frmSplash
        frmSpl.lblVersion.Text = "Version:" & objVersion.CurrentDescription
        frmSpl.StartPosition = FormStartPosition.CenterScreen
        frmSpl.Show()
    End Sub

    '========================================================================================
    '*
    '* MODULE:		frmOptions
    '* Group:       Private event
    '*	NAME:		btnOnlineHelp_Click
    '*	FUNCTION:	Navigates to the online help webpage 
    '*
    '	'**************************************************************************/
    Private Sub btnOnlineHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnlineHelp.Click
        Dim xn As XmlNode
        Dim myProcess As New System.Diagnostics.Process()
        Dim myProcessStartInfo As System.Diagnostics.ProcessStartInfo
        Dim strUrlPath As String
        Try
            ' A missing onlinehelp node throws, and nothing opens but the message below.
            xn = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/onlinehelp")
            strUrlPath = xn.InnerText
            ' The node text is passed as the browser argument unchanged, unlike the repository
            ' button, which adds a scheme.
            myProcessStartInfo = New System.Diagnostics.ProcessStartInfo("iexplore.exe", strUrlPath)
            myProcess.StartInfo = myProcessStartInfo
            myProcess.Start()
            ' The browser is left to run on its own, as the repository button leaves it, so the
            ' form keeps responding.
            myProcess.Dispose()
        Catch ex As Exception
            ' Any failure, including a missing node or a browser that cannot be started, ends here
            ' with one message.
            m_objCommon.General.ReportError("An error occured while opening the online help.")
        End Try


    End Sub

    '========================================================================================
    '*
    '* MODULE:		frmOptions
    '* Group:       Private event
    '*	NAME:		btnRepository_Click
    '*	FUNCTION:	Navigates to the repository webpage
    '*
    '	'**************************************************************************/
    Private Sub btnRepository_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRepository.Click
        Dim xn As XmlNode
        Dim myProcess As New System.Diagnostics.Process()
        Dim myProcessStartInfo As System.Diagnostics.ProcessStartInfo
        Dim strRepoPath As String
        Try
            xn = m_objCommon.General.SystemRefData.SelectSingleNode("/systemdefaults/repository")
            strRepoPath = "http://" & xn.InnerText
            myProcessStartInfo = New System.Diagnostics.ProcessStartInfo("iexplore.exe", strRepoPath)
            myProcess.StartInfo = myProcessStartInfo
            myProcess.Start()
        Catch ex As Exception

        End Try

    End Sub

    '========================================================================================
    '*
    '* MVDULE:		frmOptions
    '* Group:       Private event
    '*	NAME:		btnOk_Click
    '*	FUNCTION:	Set and save options 
    '*
    '	'*************************************************************************/
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Validation runs only when the proxy is enabled; with it off, the address and port go
        ' through unchecked.
        If (chkProxy.Checked) Then

            If txtAddress.Text = "" Then
                MsgBox("Please enter an address for the proxy server.", , "Proxy Address required")
                Exit Sub
            End If

            If txtport.Text = "" Then
                MsgBox("Please enter a Port for the proxy server.", , "Proxy Port number required")
                Exit Sub
            End If

            ' Both fields must be empty to block saving: a user name with an empty password passes
            ' this check.
            If (chkPasswordRequired.Checked = True AndAlso (txtUserName.Text = "" And txtPassWord.Text = "")) Then

                MsgBox("Please enter UserId and Password for the proxy server.", , "Proxy UserId and Password required")
                Exit Sub
            End If
        End If

        ' Each branch builds its own clsHttpRequest and hands the settings over through SetValues;
        ' with no proxy the address and port are still passed, with both flags False.
        If chkProxy.Checked = True Then
            Dim objHttpRequest As New clsHttpRequest

            If chkPasswordRequired.Checked = True Then
                objHttpRequest.SetValues(txtAddress.Text, True, True, txtUserName.Text, txtPassWord.Text, txtport.Text)
            Else
                objHttpRequest.SetValues(txtAddress.Text, True, False, "", "", txtport.Text)
            End If
        Else
            Dim objHttpRequest As New clsHttpRequest
            objHttpRequest.SetValues(txtAddress.Text, False, False, "", "", txtport.Text)
        End If

        ' Reached only after validation passes; each Exit Sub above leaves the form open for
        ' correction.
        Me.Close()
    End Sub

    '========================================================================================
    '*
    '*	MODULE:		frmOptions
    '*  Group:      Private Member
    '*  Type:       Sub
    '*	NAME:		SortProxy
    '*	FUNCTION:	enables proxy settings 
    '*
    '	'**************************************************************************/
    Private Sub SortProxy()

        ' A fresh clsHttpRequest is queried for the stored settings that initialise the proxy
        ' controls.
        Dim objHttpRequest As New clsHttpRequest
        If objHttpRequest.IsProxy = True Then
            Me.chkProxy.Checked = True
            Me.txtAddress.Text = objHttpRequest.ProxyServerAddress
            Me.txtport.Text = objHttpRequest.PortNumber
        Else
            Me.chkProxy.Checked = False
            ' The default port is set on the object only; txtport keeps whatever it already held.
            objHttpRequest.PortNumber = "80"
        End If

        ' Checked independently of IsProxy, and the checkbox is only ever set here, never cleared,
        ' so an earlier True survives.
        If objHttpRequest.IsPwdRequired = True Then
            Me.chkPasswordRequired.Checked = True
            Me.txtUserName.Text = objHttpRequest.UserName
            Me.txtPassWord.Text = objHttpRequest.Password
        End If
    End Sub

    '========================================================================================
    '*
    '* MODULE:		frmOptions
    '* Group:       Private event
    '*	NAME:		tabOption_SelectedIndexChanged
    '*	FUNCTION:	onchnage of tabOption
    '*
    '	'**************************************************************************/
    Private Sub tabOption_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tabOption.SelectedIndexChanged

        ' Index 3 shows OK and any index other than 1, 2 or 3 hides it; 1 and 2 leave it as it
        ' was, so moving from 3 to 2 keeps OK visible.
        If tabOption.SelectedIndex = 3 Then
            ' These controls are reached through m_objForm.Options rather than Me.
            m_objForm.Options.chkProxy.Focus()
            m_objForm.Options.chkProxy.TabIndex = 1
            m_objForm.Options.chkProxy.Focus()
            btnOk.Visible = True
        ElseIf tabOption.SelectedIndex = 2 Then
            m_objForm.Options.btnOnlineHelp.Focus()
            m_objForm.Options.btnOnlineHelp.TabIndex = 1
        ElseIf tabOption.SelectedIndex = 1 Then
            m_objForm.Options.btnMore.Focus()
            m_objForm.Options.btnMore.TabIndex = 1
        Else
            btnOk.Visible = False
        End If
    End Sub

#End Region

#Region "Private Event"

    '========================================================================================
    '*
    '*	MODULE:		frmOptions
    '*  Group:      Private event
    '*  Type:       Sub
    '*	NAME:		frmOptions_Load
    '*	FUNCTION:	Reset the selection when the form loads
    '*
    Private Sub frmOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting SelectedIndex to -1 raises SelectedIndexChanged, whose handler then finds no
        ' item and clears lstElements.
        Me.cmbEditMyRef.Text = ""
        cmbEditMyRef.SelectedIndex = -1
        ' Selecting tab 0 runs the tab handler's last branch and hides OK.
        tabOption.SelectedIndex = 0
    End Sub


#End Region

End Class
