''' <summary>
''' Lets the user pick or type an invoice recipient member in a combo box, shows that member's
''' address lines and VAT number, and writes them back into the shared reference-data XML. The
''' caller runs initForm before showing the form. initForm refills the list from the memberlist node
''' and then loads either the invoice's stored address or, through the combo's selection event, the
''' listed member's. OK merges the boxes into a new or existing member element and sets the change
''' flag, and Cancel clears it; the caller then reads GetChange and GetOrigMember. The instance is
''' hidden rather than disposed, so it is reused from one opening to the next.
''' </summary>
Public Class frmMemberAddress

    Private m_objInvoice As BL.clsInvoice
    ''' <summary>
    ''' Holds the oldname argument of initForm, not the caption, and is compared with the caption to
    ''' decide whether the invoice's own address applies.
    ''' </summary>
    Private m_strCaption As String
    ''' <summary>
    ''' Holds the caption argument of initForm; GetOrigMember falls back to it when oldname was
    ''' empty.
    ''' </summary>
    Private m_strOldCaption As String
    ''' <summary>
    ''' True only after OK has saved; the caller reads it through GetChange.
    ''' </summary>
    Private m_bolChange As Boolean
    Private m_strCurrentProjectDirectory As String
    Public Sub initForm(ByVal caption As String, ByVal invoic As System.Xml.XmlDocument, ByVal number As String, ByVal objInvoice As BL.clsInvoice, ByVal oldname As String, ByVal CurrentProjectDirectory As String)
        ' Stored before LoadMembers runs, because LoadMembers hands it to OpenRefData when refdata
        ' is still Nothing.
        m_strCurrentProjectDirectory = CurrentProjectDirectory
        ' The form is reused: each opening starts unchanged and with empty boxes, so a name that is
        ' neither listed nor the invoice's own shows no earlier member's address.
        m_bolChange = False
        txtAddress.Clear()
        txtAddressLineOne.Clear()
        txtAddressLineTwo.Clear()
        txtAddressLineThree.Clear()
        txtVatNumber.Clear()
        LoadMembers()
        m_objInvoice = objInvoice
        m_strCaption = oldname
        m_strOldCaption = caption
        ' If the caption matches a listed name, setting Text can select that item and raise
        ' SelectedIndexChanged, which fills the boxes from the member list through MemberToAdd.
        cmbTo.Text = caption

        ' This runs after the combo was set, so the invoice's stored address and VAT number
        ' overwrite any listed values for the invoice's own member; for example, caption and
        ' oldname both "X" show the invoice's copy even if the list holds a different address for
        ' X.
        If caption = m_strCaption Then
            txtAddress.Text = m_objInvoice.memberaddress1
            txtAddressLineOne.Text = m_objInvoice.memberaddress2
            txtAddressLineTwo.Text = m_objInvoice.memberaddress3
            txtAddressLineThree.Text = m_objInvoice.memberaddress4
            txtVatNumber.Text = m_objInvoice.memberVAT
        End If
    End Sub
    Public Function GetChange() As Boolean
        Return m_bolChange
    End Function
    Public Function GetOrigMember() As String
        ' An empty oldname makes the caption passed to initForm the result.
        If m_strCaption = "" Then
            Return m_strOldCaption
        Else
            Return m_strCaption
        End If
    End Function
    Private Sub LoadMembers()
        'Fill up all the available members into the drop down box
        Dim strTitle As String = "::" & "LoadMembers"
        Try
            Dim lngMember As Integer
            Dim objMember As Xml.XmlElement
            Dim objMemberList As Xml.XmlElement
            Call cmbTo.Items.Clear()
            'Load member data from the refdata.xml file
            If modVariables.m_objCommon.General.refdata Is Nothing Then
                If modVariables.m_objCommon.General.OpenRefData(m_strCurrentProjectDirectory) Then

                End If
            End If
            objMemberList = modVariables.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
            lngMember = 0
            If Not objMemberList Is Nothing Then

                ' Inserting at the running count appends each item, so the list keeps the document
                ' order of the member elements and shows only their name attribute.
                For Each objMember In objMemberList.ChildNodes
                    cmbTo.Items.Insert(lngMember, objMember.GetAttribute("name"))
                    lngMember = lngMember + 1
                Next

            End If
        Catch ex As Exception
            ' Err is filled from the caught exception, and the source grows into a call chain
            ' before the error goes up to the caller; for example, source "X" becomes
            ' "X->frmMemberAddress::LoadMembers".
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strTitle, Err.Description)
        End Try
    End Sub
    Private Sub MemberToAdd()
        Dim strTitle As String = "::" & "MemberToAdd"

        Dim strAttribute As System.Xml.XmlNode
        Dim memberlist As Xml.XmlNode
        Try
            memberlist = modVariables.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
            ' The loop does not stop at a match, so with duplicate names the last matching element
            ' fills the boxes, and a name with no match leaves the boxes as they were. Every
            ' element checked needs a name attribute, and a matching one needs all five others; a
            ' missing attribute makes Value fail and the error is re-raised.
            For Each strAttribute In memberlist.ChildNodes
                'Find name of the user selected from the drop down box
                If cmbTo.Text = strAttribute.Attributes.GetNamedItem("name").Value Then
                    'Assign the address of the above user into text boxes
                    If strAttribute.Attributes("address1").Value = String.Empty Then
                        txtAddress.Text = ""
                    Else
                        txtAddress.Text = strAttribute.Attributes("address1").Value
                    End If
                    If strAttribute.Attributes("address2").Value = String.Empty Then
                        txtAddressLineOne.Text = ""
                    Else
                        txtAddressLineOne.Text = strAttribute.Attributes("address2").Value
                    End If
                    If strAttribute.Attributes("address3").Value = String.Empty Then
                        txtAddressLineTwo.Text = ""
                    Else
                        txtAddressLineTwo.Text = strAttribute.Attributes("address3").Value
                    End If
                    If strAttribute.Attributes("address4").Value = String.Empty Then
                        txtAddressLineThree.Text = ""
                    Else
                        txtAddressLineThree.Text = strAttribute.Attributes("address4").Value
                    End If
                    If strAttribute.Attributes("vat").Value = String.Empty Then
                        txtVatNumber.Text = ""
                    Else
                        txtVatNumber.Text = strAttribute.Attributes("vat").Value
                    End If
                End If
            Next
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strTitle, Err.Description)
        End Try
    End Sub
    Private Sub cmbTo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbTo.KeyPress
        Dim strTitle As String = "::" & "cmbTo_KeyPress"
        Try
            Dim lngAscii As Integer
            lngAscii = Asc(e.KeyChar)
            lngAscii = modVariables.m_objCommon.General.DontAllowToEnter(lngAscii)
            ' The code treats a result of 0 from DontAllowToEnter as a rejected key and suppresses
            ' it through Handled; any other value lets the typed character through.
            If lngAscii = 0 Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strTitle, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Picking a listed name replaces the boxes with that member's stored values, discarding edits
    ''' made so far.
    ''' </summary>
    Private Sub cmbTo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTo.SelectedIndexChanged
        'Show the details of selected person into the text fields
        MemberToAdd()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        'Close the form without saving the details
        m_bolChange = False
        ' Closing a modal dialog only hides it, so the same instance can be shown again.
        modVariables.m_objForm.MemberAddress.Close()
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Save changed member
        SaveMembersRefData()
        ' The flag is set only after the save has returned; if SaveMembersRefData raises, it stays
        ' False and the form stays open.
        m_bolChange = True
        modVariables.m_objForm.MemberAddress.Close()
    End Sub
    Public Sub SaveMembersRefData()
        Dim strTitle As String = "::" & "SaveMembersRefData"

        Try
            Dim referenceData As Xml.XmlElement
            Dim ReferData As Xml.XmlNode
            Dim strAttribute As System.Xml.XmlNode
            'Searching user from the refdata.xml file
            ReferData = Nothing
            ' The search takes the first member element whose name matches the combo text exactly
            ' and skips elements that lack a name attribute.
            For Each strAttribute In modVariables.m_objCommon.General.refdata.SelectNodes("/invoicedefaults/memberlist/member")
                If strAttribute.Attributes.GetNamedItem("name") IsNot Nothing AndAlso strAttribute.Attributes.GetNamedItem("name").Value = cmbTo.Text Then
                    ReferData = strAttribute
                    Exit For
                End If
            Next
            ' An empty name leaves the reference data untouched.
            If cmbTo.Text = "" Then Exit Sub

            If ReferData Is Nothing Then
                ' A new element is created and appended under memberlist, so the next LoadMembers
                ' lists it.
                referenceData = modVariables.m_objCommon.General.refdata.CreateElement("member")
                ReferData = modVariables.m_objCommon.General.refdata.SelectSingleNode("/invoicedefaults/memberlist")
                ReferData.AppendChild(referenceData)
            Else
                'If there is already a user in the list, we won't add to the list again
                referenceData = ReferData
            End If
            'Assign this details into refdata.xml file
            referenceData.SetAttribute("name", cmbTo.Text)
            ' Attributes of an existing member are overwritten, so cleared boxes store empty
            ' strings instead of keeping the old values.
            referenceData.SetAttribute("address1", Me.txtAddress.Text)
            referenceData.SetAttribute("address2", Me.txtAddressLineOne.Text)
            referenceData.SetAttribute("address3", Me.txtAddressLineTwo.Text)
            referenceData.SetAttribute("address4", Me.txtAddressLineThree.Text)
            referenceData.SetAttribute("vat", Me.txtVatNumber.Text)
            referenceData.InnerText = cmbTo.Text
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & TypeName(Me) & strTitle, Err.Description)
        End Try
    End Sub
    ''' <summary>
    ''' Hiding here keeps the shared instance that modVariables holds ready for the next initForm.
    ''' </summary>
    Private Sub frmMemberAddress_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        'Close the form without saving the details
        modVariables.m_objForm.MemberAddress.Hide()
    End Sub
End Class
