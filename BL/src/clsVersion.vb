' Reads version details from Data\Lookup\Version.xml under a given directory: a status number and
' message, major and minor numbers, description, folder name and folder ID for the current and the
' latest version, and a download path. LoadLocalVersionInfo and LoadRemoteVersionInfo each load
' the file into m_objVersion and then call LoadVersionInfo, which copies the values into private
' fields. The properties only return those fields; their setters discard what is assigned, so
' loading is the only way to change them. Errors are re-raised through Err with each method's name
' added to the source, so a failure inside LoadVersionInfo reaches the caller carrying both method
' names.
Imports System.IO

Public Class ClsVersion

#Region "Constants and declarations"
    ''' <summary>
    ''' Set from the Status attribute of the version root through CInt.
    ''' </summary>
    Private m_intStatus As Integer
    Private m_strMessage As String

    ''' <summary>
    ''' The current and latest fields are filled from the attributes of /version/current and
    ''' /version/latest.
    ''' </summary>
    Private m_strCurrentMajorVersionID As String
    Private m_strCurrentMinorVersionID As String
    Private m_strCurrentDescription As String
    Private m_strCurrentFolderName As String
    Private m_strCurrentFolderID As String

    Private m_strLatestMajorVersionID As String
    Private m_strLatestMinorVersionID As String
    Private m_strLatestDescription As String
    Private m_strLatestFolderName As String
    Private m_strLatestFolderID As String

    Private m_strDownloadPath As String

    ''' <summary>
    ''' Replaced by each load call and read only by LoadVersionInfo.
    ''' </summary>
    Private m_objVersion As System.Xml.XmlDocument

#End Region

#Region " PROPERTY:  StatusId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Status ID
    Public Property Status() As String
        Get
            ' The Integer field is converted to text on return, so a Status attribute of 2 reads
            ' back as "2".
            Return m_intStatus
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  Message - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Message
    Public Property Message() As String
        Get
            Return m_strMessage
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region
#Region " PROPERTY:  DownloadPath - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object DownloadPath
    Public Property DownloadPath() As String
        Get
            Return m_strDownloadPath
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  CurrentMajorVersionId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object CurrentMajorVersionId
    Public Property CurrentMajorVersionID() As String
        Get
            Return m_strCurrentMajorVersionID
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  CurrentMinorVersionId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object CurrentMinorVersionId
    Public Property CurrentMinorVersionID() As String
        Get
            Return m_strCurrentMinorVersionID
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  CurrentDescription - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Description
    Public Property CurrentDescription() As String
        Get
            Return m_strCurrentDescription
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  CurrentFolderName - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object FolderName
    Public Property CurrentFolderName() As String
        Get
            Return m_strCurrentFolderName
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  CurrentFolderId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Current FolderId
    Public Property CurrentFolderID() As String
        Get
            Return m_strCurrentFolderID
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  LatestMajorVersionId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Latest MajorVersionId
    Public Property LatestMajorVersionID() As String
        Get
            Return m_strLatestMajorVersionID
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  LatestMinorVersionId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Latest MinorVersionId
    Public Property LatestMinorVersionID() As String
        Get
            Return m_strLatestMinorVersionID
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  LatestDescription - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Latest Description
    Public Property LatestDescription() As String
        Get
            Return m_strLatestDescription
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  LatestFolderName - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Latest FolderName
    Public Property LatestFolderName() As String
        Get
            Return m_strLatestFolderName
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region " PROPERTY:  LatestFolderId - LAZY LOADER "
    ' **********************************************************
    ' Lazy loader object Latest FolderId
    Public Property LatestFolderID() As String
        Get
            Return m_strLatestFolderID
        End Get
        Set(ByVal value As String)
            'Do nothing
        End Set
    End Property
#End Region

#Region "Load LocalVersionInfo from Version.xml in the Data\Lookup folder"
    Public Sub LoadLocalVersionInfo(ByVal currentProjectDirectory As String)
        Try

            ' The document is replaced even when the file is absent; then nothing is parsed and
            ' every field keeps what an earlier load set, or Nothing and 0 on a new object.
            m_objVersion = New System.Xml.XmlDocument

            'check file exists
            If File.Exists(currentProjectDirectory & "\Data\Lookup\Version.xml") Then

                m_objVersion.Load(currentProjectDirectory & "\Data\Lookup\Version.xml")
                LoadVersionInfo()
            End If

        Catch ex As System.Exception
            ' Inside a Catch block Err reflects the caught exception, so its number and
            ' description pass through with this method's name put before the source.
            Err.Raise(Err.Number, "::LoadLocalVersionInfo->" & Err.Source, Err.Description)
        End Try
    End Sub

    Private Sub LoadVersionInfo()
        Dim xnode As System.Xml.XmlNode
        Try
            ' A missing node or attribute gives Nothing and a NullReferenceException on the next
            ' access; attribute names match case-sensitively, so Status is capitalised while
            ' message is not.
            xnode = m_objVersion.SelectSingleNode("/version")

            ' Fields are assigned in this order, so a failure part way leaves the earlier fields
            ' with new values and the later ones unchanged; CInt also throws when Status is not
            ' numeric.
            Me.m_intStatus = CInt(xnode.Attributes.GetNamedItem("Status").Value)
            Me.m_strMessage = xnode.Attributes.GetNamedItem("message").Value


            xnode = m_objVersion.SelectSingleNode("/version/current")
            With xnode.Attributes
                Me.m_strCurrentMajorVersionID = .GetNamedItem("major").Value
                Me.m_strCurrentMinorVersionID = .GetNamedItem("minor").Value
                Me.m_strCurrentDescription = .GetNamedItem("Description").Value
                Me.m_strCurrentFolderName = .GetNamedItem("FolderName").Value
                Me.m_strCurrentFolderID = .GetNamedItem("FolderID").Value
            End With

            ' Reads the same five attribute names as the current node.
            xnode = m_objVersion.SelectSingleNode("/version/latest")
            With xnode.Attributes
                Me.m_strLatestMajorVersionID = .GetNamedItem("major").Value
                Me.m_strLatestMinorVersionID = .GetNamedItem("minor").Value
                Me.m_strLatestDescription = .GetNamedItem("Description").Value
                Me.m_strLatestFolderName = .GetNamedItem("FolderName").Value
                Me.m_strLatestFolderID = .GetNamedItem("FolderID").Value
            End With

            xnode = m_objVersion.SelectSingleNode("/version/downloadpath")

            ' InnerText joins all text inside downloadpath, including that of any child elements.
            Me.m_strDownloadPath = xnode.InnerText


        Catch ex As System.Exception
            ' Re-raised to the load method, whose own Catch raises it again with its name added.
            Err.Raise(Err.Number, "::LoadVersionInfo->" & Err.Source, Err.Description)
        End Try


    End Sub

#End Region
#Region "Load RemoteVersionInfo from Version.xml in the Data\Lookup folder"
    ''' <summary>
    ''' Reads the same path as LoadLocalVersionInfo but without checking that the file exists, so a
    ''' missing file raises an error to the caller instead of leaving the fields unchanged.
    ''' </summary>
    Public Sub LoadRemoteVersionInfo(ByVal currentProjectDirectory As String)
        Try

            m_objVersion = New System.Xml.XmlDocument

            m_objVersion.Load(currentProjectDirectory & "\Data\Lookup\Version.xml")
            LoadVersionInfo()
        Catch ex As System.Exception
            ' Here the method name is appended after the source, whereas LoadLocalVersionInfo puts
            ' it before.
            Err.Raise(Err.Number, Err.Source & "->::LoadRemoteVersionInfo", Err.Description)
        End Try
    End Sub

#End Region
End Class
