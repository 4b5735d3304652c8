' STAND-IN for the invoice portal that frmInvoiceList talks to (the real one can't be had here).
' An HttpListener on this machine that answers only the three calls the program makes, each from
' what was posted and from its own folder:
'   Users.xml               the correspondents, their passwords and the clubs each is approved for
'   Files\<FolderName>\     the reference files served to that folder (Version.xml among them)
'   Received\<FolderID>\    where submitted invoices are stored, one folder per club
' Every call must carry Basic credentials of a listed user; without them it answers 401 with a
' Basic challenge, as the program expects.
Imports System.Threading
Imports System.Web

Public Class PortalServer
    ''' <summary>The address that Data\Lookup\SystemRefData.xml points the program at.</summary>
    Public Const DefaultPrefix As String = "http://127.0.0.1:8765/"
    Private Const NotApproved As String = "-2147024891"

    Private ReadOnly m_folder As String
    Private ReadOnly m_listener As New HttpListener()

    Public Sub New(ByVal folder As String, Optional ByVal prefix As String = DefaultPrefix)
        m_folder = Path.GetFullPath(folder)
        m_listener.Prefixes.Add(prefix)
        ' Anonymous too, so a request without credentials reaches Answer, which challenges it: with
        ' Basic alone Mono answers it itself and may leave a POST body unread on the connection.
        m_listener.AuthenticationSchemes = AuthenticationSchemes.Anonymous Or AuthenticationSchemes.Basic
    End Sub

    Public Sub Start()
        m_listener.Start()
        Dim worker As New Thread(AddressOf Listen)
        worker.IsBackground = True
        worker.Start()
    End Sub

    Public Sub [Stop]()
        m_listener.Close()
    End Sub

    Private Sub Listen()
        Do While m_listener.IsListening
            Dim context As HttpListenerContext
            Try
                context = m_listener.GetContext()
            Catch ex As HttpListenerException
                Exit Do
            Catch ex As ObjectDisposedException
                Exit Do
            End Try
            Try
                Answer(context)
            Catch ex As Exception
                Console.Error.WriteLine("portal: " & ex.Message)
                context.Response.StatusCode = 500
            End Try
            context.Response.Close()
        Loop
    End Sub

    Private Sub Answer(ByVal context As HttpListenerContext)
        Dim request = context.Request
        Dim identity = TryCast(If(context.User Is Nothing, Nothing, context.User.Identity), HttpListenerBasicIdentity)
        Dim user = If(identity Is Nothing, Nothing, FindUser(identity.Name, identity.Password))
        If user Is Nothing Then
            context.Response.StatusCode = 401
            context.Response.AddHeader("WWW-Authenticate", "Basic realm=""Invoice portal""")
            Return
        End If
        Dim form = If(request.HttpMethod = "POST", HttpUtility.ParseQueryString(New StreamReader(request.InputStream, Text.Encoding.UTF8).ReadToEnd(), Text.Encoding.UTF8), New Specialized.NameValueCollection())
        Dim page = request.Url.AbsolutePath.ToLowerInvariant()
        If page.EndsWith("/enumsystemfiles.asp") Then
            ListFiles(context, form("FolderName"))
        ElseIf page.EndsWith("/downloadfile.asp") Then
            SendFile(context, request.QueryString("fileID"))
        ElseIf page.EndsWith("/submitinvoice_test.asp") Then
            Receive(context, user, form("FolderID"), form("XMLFilename"), form("XMLFile"))
        Else
            context.Response.StatusCode = 404
        End If
    End Sub

    Private Function FindUser(ByVal name As String, ByVal password As String) As XmlElement
        Dim users As New XmlDocument()
        users.Load(Path.Combine(m_folder, "Users.xml"))
        Return users.SelectNodes("/users/user").Cast(Of XmlElement)().FirstOrDefault(Function(u) u.GetAttribute("name") = name AndAlso u.GetAttribute("password") = password)
    End Function

    ''' <summary>Every served file, numbered in one sequence across all folders: the file IDs.</summary>
    Private Function ServedFiles() As String()
        Dim root = Path.Combine(m_folder, "Files")
        Return Directory.GetFiles(root, "*", SearchOption.AllDirectories).OrderBy(Function(f) f, StringComparer.Ordinal).ToArray()
    End Function

    Private Sub ListFiles(ByVal context As HttpListenerContext, ByVal folderName As String)
        Dim folder = Path.Combine(m_folder, "Files", If(folderName, ""))
        Dim reply As New XmlDocument()
        If String.IsNullOrEmpty(folderName) OrElse folderName.IndexOfAny(Path.GetInvalidFileNameChars()) >= 0 OrElse Not Directory.Exists(folder) Then
            reply.LoadXml("<response><failure><code>404</code><description /></failure></response>")
            reply.SelectSingleNode("//description").InnerText = "Unknown folder: " & folderName
        Else
            reply.LoadXml("<response><success><referenceDataFiles /></success></response>")
            Dim files = ServedFiles()
            For id = 0 To files.Length - 1
                If Path.GetDirectoryName(files(id)) = folder Then
                    Dim entry = reply.CreateElement("file")
                    entry.SetAttribute("filename", Path.GetFileName(files(id)))
                    entry.SetAttribute("fileID", CStr(id + 1))
                    reply.SelectSingleNode("//referenceDataFiles").AppendChild(entry)
                End If
            Next
        End If
        Send(context, reply.OuterXml)
    End Sub

    Private Sub SendFile(ByVal context As HttpListenerContext, ByVal fileID As String)
        Dim files = ServedFiles()
        Dim id As Integer
        If Integer.TryParse(fileID, id) AndAlso id >= 1 AndAlso id <= files.Length Then
            Send(context, File.ReadAllText(files(id - 1)))
        Else
            context.Response.StatusCode = 404
        End If
    End Sub

    Private Sub Receive(ByVal context As HttpListenerContext, ByVal user As XmlElement, ByVal folderID As String, ByVal fileName As String, ByVal invoice As String)
        If user.SelectSingleNode("club[@ID='" & Val(folderID) & "']") Is Nothing Then
            Send(context, "<response><failure><code>" & NotApproved & "</code><description>Correspondent is not approved for this club</description></failure></response>")
            Return
        End If
        Dim document As New XmlDocument()
        document.LoadXml(invoice)
        Dim folder = Path.Combine(m_folder, "Received", CStr(Val(folderID)))
        Directory.CreateDirectory(folder)
        document.Save(Path.Combine(folder, Path.GetFileName(fileName)))
        Dim reply As New XmlDocument()
        reply.LoadXml("<response><success><file /></success></response>")
        CType(reply.SelectSingleNode("//file"), XmlElement).SetAttribute("name", Path.GetFileName(fileName))
        Send(context, reply.OuterXml)
    End Sub

    Private Shared Sub Send(ByVal context As HttpListenerContext, ByVal body As String)
        Dim bytes = Text.Encoding.UTF8.GetBytes(body)
        context.Response.ContentType = "text/xml; charset=utf-8"
        context.Response.ContentLength64 = bytes.Length
        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
    End Sub
End Class

Public Module Program
    ''' <summary>Portal.exe [folder] [prefix]: serves until Enter is pressed or the process ends.</summary>
    Public Sub Main(ByVal args As String())
        Dim folder = If(args.Length > 0, args(0), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PortalData"))
        Dim server As New PortalServer(folder, If(args.Length > 1, args(1), PortalServer.DefaultPrefix))
        server.Start()
        Console.WriteLine("Invoice portal stand-in serving " & folder)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Module
