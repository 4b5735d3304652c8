''' <summary>
''' Keeps an ordered list of description and code pairs read from the currencies section of a system
''' defaults XML document, and gives it out by position, code or description, to a list control, or
''' as XML; Clear, Load or LoadXMLString must run first, because only Clear creates the collections.
''' </summary>
Public Class clsTextList
#Region "Constants and declarations"
    Private Const scENT_CODE As String = "pkid"
    Private Const scENT_DESC As String = "Description"
    Private Const scDEF_DESC As String = ""
    Private Const scDEF_CODE As String = ""

    ''' <summary>
    ''' m_colList maps code to description and m_colKeys maps description to code; both keep
    ''' insertion order, so the same position names one pair as long as every Add succeeded in both.
    ''' </summary>
    Private m_colList As Collection    'Associative Array, contains the Data values
    Private m_colKeys As Collection    'Associative Array, contains the Key values

#End Region


    Public Sub Clear()
        m_colList = New Collection
        m_colKeys = New Collection
    End Sub

    Public Property Count() As Long      'Returns the number of list elements
        Get
            Count = m_colList.Count
        End Get
        Set(ByVal value As Long)

        End Set
    End Property
    ''' <summary>
    ''' Index may be a 1-based position or a code; with errors ignored, a missing entry yields
    ''' Nothing.
    ''' </summary>
    Public Function item(ByVal Index As Object) As String
        On Error Resume Next

        item = CStr(m_colList(Index))
    End Function

    Public Function Key(ByVal Text As String) As Object
        On Error Resume Next
        Key = m_colKeys(Text)
    End Function

    Public Sub AddItem(ByVal item As String, ByVal Key As String)

        ' With errors ignored, a code or description already present is skipped only in the
        ' collection that already holds it, while the other Add still runs.
        On Error Resume Next
        m_colList.Add(item, Key)
        m_colKeys.Add(Key, item)

    End Sub


    Public Sub FillList(ByVal pCtl As Object)

        Dim vItem As Object
        pCtl.Clear()
        For Each vItem In m_colList
            pCtl.AddItem(CStr(vItem))
        Next

    End Sub

    Public Function GetXML() As String
        ' Outputs The List in XML.

        Dim strOutput As String
        Dim intPointer As Long
        Dim strItems As String

        strItems = String.Empty

        For intPointer = 1 To m_colList.Count 'Loop through all items in the list
            ' For a pair with code A and description Alpha this adds <Item pkid="A"
            ' Description="Alpha" /> followed by a carriage return.
            strItems = strItems & "<Item " & scENT_CODE & "=""" & m_colKeys(intPointer) & """ " & scENT_DESC & "=""" & m_colList(intPointer) & """ />" & Chr(13)
        Next

        strOutput = "<ITEMS>" & Chr(13) _
        & strItems _
        & "</ITEMS>"

        Return strOutput

    End Function
    Public Sub LoadXMLString(ByVal pXMLString As String)
        Const ksMETHOD_NAME As String = ":LoadXMLString"

        Try

            Clear()

            Dim mobjXMLDoc As Xml.XmlDocument            'XML Document Object called when calling XML Functions
            mobjXMLDoc = New Xml.XmlDocument
            mobjXMLDoc.LoadXml(pXMLString)

            AddItemsFromXML(mobjXMLDoc)
        Catch ex As System.Exception
            AddItem(scDEF_DESC, scDEF_CODE)
            ' Unlike Load, a failure is passed on to the caller, with this method name appended to
            ' the error source.
            Err.Raise(Err.Number, Err.Source & "->" & ksMETHOD_NAME, Err.Description)
        End Try

    End Sub

    Public Sub Load(ByVal pLocalPath As String, ByVal pFileName As String)

        Try

            Clear()

            Dim mobjXMLDoc As Xml.XmlDocument            'XML Document Object called when calling XML Functions
            mobjXMLDoc = New Xml.XmlDocument
            mobjXMLDoc.Load(pLocalPath & pFileName)

            AddItemsFromXML(mobjXMLDoc)
        Catch ex As System.Exception
            ' Any failure, such as a missing file or currencies node, leaves just the blank entry;
            ' if AddItemsFromXML already added it, this repeated Add is skipped.
            AddItem(scDEF_DESC, scDEF_CODE)
        End Try
    End Sub
    Private Sub AddItemsFromXML(ByVal pXMLDoc As Xml.XmlDocument)
        ' Accesses the currencies within the XML and stores them in the collection
        Dim mXMLElmt As Xml.XmlElement

        AddItem(scDEF_DESC, scDEF_CODE)

        For Each mXMLElmt In (pXMLDoc.SelectSingleNode("/systemdefaults/currencies").ChildNodes)

            ' When the node type text equals the pkid value the entry shows it once; otherwise it
            ' shows the type text followed by the pkid in brackets, and the pkid is always the
            ' key.
            If (Trim(CStr(mXMLElmt.NodeType)) = Trim(mXMLElmt.GetAttribute(scENT_CODE))) Then
                AddItem(Trim(CStr(mXMLElmt.NodeType)), Trim(mXMLElmt.GetAttribute(scENT_CODE)))
            Else
                AddItem(Trim(CStr(mXMLElmt.NodeType)) & " (" & Trim(mXMLElmt.GetAttribute(scENT_CODE)) & ")", Trim(mXMLElmt.GetAttribute(scENT_CODE)))
            End If
        Next mXMLElmt


    End Sub
End Class
