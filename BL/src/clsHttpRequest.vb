' Sends one HTTP GET or POST through WinINet and keeps the response body as text, with proxy and
' login details kept per user in the registry. Post and HTTPGet choose port 443 or 80 and pass
' control to SendReceive. SendReceive opens the internet, session and request handles in turn and
' sends Content with ContentType. When the server answers 407 or 401 it sets credentials and
' resends; on status 200 GetResponse reads the body into Response. The constructor loads the proxy
' fields from the registry, and SetValues writes them back with the password encrypted by
' ProtectSetting; failures inside SendReceive appear as message boxes rather than reaching the
' caller.
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Public Class clsHttpRequest
    ' ********************* Private Constants *********************
    Const INTERNET_OPEN_TYPE_PROXY As Integer = 3
    Const INTERNET_OPEN_TYPE_PRECONFIG As Integer = 0
    Const INTERNET_SERVICE_HTTP As Integer = 3
    ''' <summary>
    ''' Request flag that makes WinINet fetch from the server rather than its cache; it is combined
    ''' with keep-connection and, for secure requests, the secure flag.
    ''' </summary>
    Const INTERNET_FLAG_RELOAD As Integer = &H80000000
    Const INTERNET_FLAG_SECURE As Integer = &H800000
    ' Various InternetSetOption options.
    Const INTERNET_OPTION_CONNECT_TIMEOUT As Integer = 2
    Const INTERNET_OPTION_SEND_TIMEOUT As Integer = 5
    Const INTERNET_OPTION_RECEIVE_TIMEOUT As Integer = 6
    ' Query info level.
    Const HTTP_QUERY_STATUS_CODE As Integer = 19
    ''' <summary>
    ''' Used both as the user agent given to InternetOpen and as the application name under which
    ''' GetSetting and SaveSetting keep the proxy settings.
    ''' </summary>
    Const scAPP_NAME As String = "Daldavo - Offline"
    ''' <summary>
    ''' Registry section holding all six proxy and login values; the next two constants are the key
    ''' names for the proxy address and the proxy flag.
    ''' </summary>
    Const cINTERNET_SETTINGS As String = "Internet Settings"
    Const cPROXY_SERVER As String = "Proxy Server"
    Const cIsPROXY_SERVER As String = "Is Proxy Server"
    ''' <summary>
    ''' SendReceive answers this status, and 401, by setting credentials and resending. A 407 uses
    ''' the stored proxy UserName and Password, while a 401 uses the user ID and password passed to
    ''' Post or HTTPGet.
    ''' </summary>
    Const HTTP_STATUS_PROXY_AUTH_REQ As Integer = 407
    Const INTERNET_OPTION_PROXY_USERNAME As Integer = 43
    Const INTERNET_OPTION_PROXY_PASSWORD As Integer = 44
    Const INTERNET_OPTION_USERNAME As Integer = 28
    Const INTERNET_OPTION_PASSWORD As Integer = 29
    Const HTTP_STATUS_DENIED As Integer = 401

    ' Various request options.
    Const INTERNET_FLAG_KEEP_CONNECTION As Integer = &H400000
    ''' <summary>
    ''' Each added header uses this together with REPLACE, so WinINet replaces a header that is
    ''' already present and adds it otherwise.
    ''' </summary>
    Const HTTP_ADDREQ_FLAG_ADD As Integer = _
       &H20000000
    Const HTTP_ADDREQ_FLAG_REPLACE As Integer = &H80000000

    ' ******************* Private variables ***********************
	Private m_lTimeout As Long = 2000000000
	''' <summary>
	''' Cleared when a request starts and filled by GetResponse, so after a failed request it is
	''' empty.
	''' </summary>
	Private m_sResponse As String = ""
	''' <summary>
	''' Sent as the Content-Type header on every send, GET included.
	''' </summary>
	Private m_sContentType As String = "text/xml"
	''' <summary>
	''' Body passed as the optional data of HttpSendRequest on every send, GET included.
	''' </summary>
	Private m_sContent As String = ""

#Region "Proxy and login settings"
    ''' <summary>
    ''' Joined as ProxyServerAddress &amp; ":" &amp; PortNumber to name the proxy when IsProxy is
    ''' set, e.g. "proxy" and "8080" give "proxy:8080".
    ''' </summary>
    Private m_strPort As String
    Public Property PortNumber() As String
        Get
            Return m_strPort
        End Get
        Set(ByVal value As String)
            m_strPort = value
        End Set
    End Property

    Private m_strProxyServer As String
    Public Property ProxyServerAddress() As String
        Get
            Return m_strProxyServer
        End Get
        Set(ByVal value As String)
            m_strProxyServer = value
        End Set
    End Property

    ''' <summary>
    ''' Loaded from and saved to the "Password Required" key; a missing key reads as 0, which CBool
    ''' turns into False.
    ''' </summary>
    Private m_bolPasswordRequired As Boolean
    Public Property IsPwdRequired() As Boolean
        Get
            Return m_bolPasswordRequired
        End Get
        Set(ByVal value As Boolean)
            m_bolPasswordRequired = value
        End Set
    End Property

    ''' <summary>
    ''' Proxy login name, set on the request handle only after the proxy answers 407.
    ''' </summary>
    Private m_strUserName As String
    Public Property UserName() As String
        Get
            Return m_strUserName
        End Get
        Set(ByVal value As String)
            m_strUserName = value
        End Set
    End Property

    ''' <summary>
    ''' Held decrypted in memory; the registry holds the ProtectSetting form, and the constructor
    ''' decrypts it through UnprotectSetting.
    ''' </summary>
    Private m_strPassword As String
    Public Property Password() As String
        Get

            Return m_strPassword
        End Get
        Set(ByVal value As String)
            m_strPassword = value
        End Set
    End Property

    ''' <summary>
    ''' When True, InternetOpen uses the proxy named by ProxyServerAddress and PortNumber; when
    ''' False, it uses the system's preconfigured settings.
    ''' </summary>
    Private m_bolIsProxy As Boolean
    Public Property IsProxy() As Boolean
        Get
            Return m_bolIsProxy
        End Get
        Set(ByVal value As Boolean)
            m_bolIsProxy = value
        End Set
    End Property
#End Region

    ' ********************* Public properties: *********************
    ' Request content.
    Public Property Content() As String
        Get
            Return m_sContent
        End Get
        Set(ByVal Value As String)
            m_sContent = Value
        End Set
    End Property

    'Content-Type
    Public Property ContentType() As String
        Get
            Return m_sContentType
        End Get
        Set(ByVal Value As String)
            m_sContentType = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores only the assigned Value, which becomes the single value used for all three WinINet
    ''' timeouts on the next request.
    ''' </summary>
    Public WriteOnly Property Timeout(ByVal lTimeout As Long) As Long
        Set(ByVal Value As Long)
            m_lTimeout = Value
        End Set
    End Property

    ''' <summary>
    ''' Holds the body read by the last request that reached status 200; it is emptied when each
    ''' request starts.
    ''' </summary>
    Public ReadOnly Property Response() As String
        Get
            Return m_sResponse
        End Get
    End Property

    ''' <summary>
    ''' Secure requests go to port 443, others to 80. The user ID and password go to InternetConnect
    ''' and are set again if the server answers 401. Exceptions reaching here are raised again with
    ''' "::HTTPPost -&gt;" prefixed to the source.
    ''' </summary>
    Public Sub Post(ByVal sHost As String, ByVal bSecure As Boolean, ByVal sPage As String, Optional ByVal sUserID As String = "", Optional ByVal sPassword As String = "")
        Try
            SendReceive(sHost, IIf(bSecure, 443, 80), bSecure, sPage, True, sUserID, sPassword)
        Catch ex As System.Exception
            Err.Raise(Err.Number, TypeName(Me) & "::HTTPPost -> " & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Follows the same path as Post with the GET verb; any body in Content is still sent.
    ''' </summary>
    Public Sub HTTPGet(ByVal sHost As String, ByVal bSecure As Boolean, ByVal sPage As String, Optional ByVal sUserID As String = "", Optional ByVal sPassword As String = "")
        Try
            SendReceive(sHost, IIf(bSecure, 443, 80), bSecure, sPage, False, sUserID, sPassword)
        Catch ex As System.Exception
            Err.Raise(Err.Number, TypeName(Me) & "::HTTPGet -> " & Err.Source, Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Handles are opened in the order internet, session, request and closed in reverse. The labels
    ''' near the end fall through one another: a jump to ExitSub closes all three, ExitPost closes
    ''' the session and internet handles, and ExitOpen closes only the internet handle. Each GoTo
    ''' targets the label that matches the handles opened so far.
    ''' </summary>
    Private Sub SendReceive(ByVal sHost As String, ByVal lPort As Long, ByVal bSecure As Boolean, ByVal sPage As String, ByVal bolPost As Boolean, Optional ByVal sUserID As String = "", Optional ByVal sPassword As String = "")
        ' All three handles start at 0, so the Catch block can pass each one to
        ' InternetCloseHandle even when only some were opened.
        Dim hHttpSession, hHttpRequest, hInternet, lSecurity, lRetVal As Long
        Dim sStatus As String
        sStatus = String.Empty
        Dim sHeader As String
        Dim lStatus As Integer

        Try
            ' A failed request leaves no earlier response behind for the caller to read.
            m_sResponse = ""
            ' Raises when no connection can be made; the raise lands in this method's own Catch,
            ' which shows it in a message box.
            CheckConnection(bSecure, sHost)

            'If proxy server is valid
            If IsProxy Then
                hInternet = InternetOpen(scAPP_NAME, INTERNET_OPEN_TYPE_PROXY, ProxyServerAddress + ":" + PortNumber, vbNullString, 0)
            Else
                hInternet = InternetOpen(scAPP_NAME, INTERNET_OPEN_TYPE_PRECONFIG, vbNullString, vbNullString, 0)
            End If


            ' Nothing has been opened yet, so this exit closes no handle.
            If hInternet = 0 Then
                MsgBox("InternetOpen failed", , "Send")
                Exit Sub
            End If
            ' Sets all options.
            ' Each timeout is a DWORD in milliseconds, passed by reference with its size of 4.
            InternetSetOption(hInternet, INTERNET_OPTION_CONNECT_TIMEOUT, CInt(m_lTimeout), 4)
            InternetSetOption(hInternet, INTERNET_OPTION_RECEIVE_TIMEOUT, CInt(m_lTimeout), 4)
            InternetSetOption(hInternet, INTERNET_OPTION_SEND_TIMEOUT, CInt(m_lTimeout), 4)

            ' An empty user ID makes InternetConnect get null credentials.
            If Not sUserID = "" Then
                hHttpSession = InternetConnect(hInternet, sHost, lPort, sUserID, sPassword, INTERNET_SERVICE_HTTP, 0, 0)
            Else
                hHttpSession = InternetConnect(hInternet, sHost, lPort, vbNullString, vbNullString, INTERNET_SERVICE_HTTP, 0, 0)
            End If


            ' Only the internet handle is open here, so the jump skips closing the other two.
            If hHttpSession = 0 Then
                MsgBox("InternetConnect failed", , "Send")
                GoTo ExitOpen
            End If

            ' The secure flag makes WinINet use SSL/TLS on the connection; the caller has already
            ' chosen port 443 for this case.
            If bSecure = True Then lSecurity = INTERNET_FLAG_SECURE Else lSecurity = 0
            If (bolPost = True) Then
                hHttpRequest = HttpOpenRequest(hHttpSession, "POST", sPage, _
                 "HTTP/1.0", vbNullString, 0, INTERNET_FLAG_KEEP_CONNECTION Or INTERNET_FLAG_RELOAD Or lSecurity, 0)
            Else
                hHttpRequest = HttpOpenRequest(hHttpSession, "GET", sPage, _
    "HTTP/1.0", vbNullString, 0, INTERNET_FLAG_KEEP_CONNECTION Or INTERNET_FLAG_RELOAD Or lSecurity, 0)

            End If

            ' The session and internet handles are open, so ExitPost closes those two.
            If hHttpRequest = 0 Then
                MsgBox("HttpOpenRequest failed", , "Send")
                GoTo ExitPost
            End If

            ' Each header must end in CRLF, and its length in characters is passed with it.
            sHeader = "Accept-Language: en" & vbCrLf
            lRetVal = HttpAddRequestHeaders(hHttpRequest, sHeader, Len(sHeader), _
             HTTP_ADDREQ_FLAG_REPLACE Or HTTP_ADDREQ_FLAG_ADD)
            sHeader = "Connection: Keep-Alive" & vbCrLf
            lRetVal = HttpAddRequestHeaders(hHttpRequest, sHeader, Len(sHeader), _
             HTTP_ADDREQ_FLAG_REPLACE Or HTTP_ADDREQ_FLAG_ADD)
            ' One counter covers both the 407 and the 401 retries. Each retry checks it before
            ' adding one, so the counter climbs from 0 to 4 and the next such reply ends the
            ' request. That allows the first send plus up to four resends.
            Dim intPassWordAttempts As Integer = 0
            Do
                ' A header length of -1 lets WinINet measure the header string itself. Each pass
                ' resends on the same request handle, now carrying any credentials set further
                ' down.
                lRetVal = HttpSendRequest(hHttpRequest, "Content-Type: " + _
                        m_sContentType, -1, m_sContent, Len(m_sContent))

                If lRetVal = 0 Then
                    MsgBox("HttpSendRequest failed", , "Send")
                    GoTo ExitSub
                End If

                ' Pads the buffer to 255 spaces so HttpQueryInfo has room to write the status. It
                ' is padded again on each pass, since the status read below shortens it. Its
                ' length, 255, is passed as the buffer size.
                sStatus = String.Format("{0,-255}", String.Empty)
                lRetVal = HttpQueryInfo(hHttpRequest, HTTP_QUERY_STATUS_CODE, sStatus, Len(sStatus), 0)

                If lRetVal = 0 Then
                    MsgBox(" HttpQueryInfo failed", , "Send")
                    GoTo ExitSub
                End If
                ' WinINet writes the status followed by a null into the padded buffer; everything
                ' from the null on is dropped.
                sStatus = NullTerminatedToVB(sStatus)
                ' Val reads leading digits, so text without any gives 0, which falls to Case Else.
                lStatus = Val(sStatus)
                If lStatus = 200 Then GoTo RequestSucceeded
                Select Case lStatus
                Case HTTP_STATUS_PROXY_AUTH_REQ
                    ' proxy server requires a password
                    InternetSetOptionStr(hHttpRequest, INTERNET_OPTION_PROXY_USERNAME, _
                         UserName, Len(UserName))
                    ' Credentials are set on the request handle before the counter is checked, so
                    ' they are set even on the pass that then gives up.
                    InternetSetOptionStr(hHttpRequest, INTERNET_OPTION_PROXY_PASSWORD, _
                         Password, Len(Password))
                    If intPassWordAttempts > 3 Then
                        'only three attempst to the log in
                        MsgBox("Cannot Authenticate with proxy server.", , "Send")
                        GoTo ExitSub
                    Else
                        intPassWordAttempts = intPassWordAttempts + 1
                    End If
                Case HTTP_STATUS_DENIED
                    ' valid site but it requires a password
                    InternetSetOptionStr(hHttpRequest, INTERNET_OPTION_USERNAME, _
                           sUserID, Len(sUserID))
                    InternetSetOptionStr(hHttpRequest, INTERNET_OPTION_PASSWORD, _
                           sPassword, Len(sPassword))
                    If intPassWordAttempts <= 3 Then
                        intPassWordAttempts = intPassWordAttempts + 1
                    Else
                        MsgBox("HTTP Request failed. Access denied " & _
                               "Server authentication required.")
                        GoTo ExitSub

                    End If
                ' Any status other than 200, 401 or 407 ends the request and leaves Response
                ' empty.
                Case Else
                    ' unknown error
                    MsgBox("HTTP Request failed. The error number is the " & _
                             "returned HTTP status code.")
                    GoTo ExitSub
                End Select
            Loop


' Reached only from a 200 status.
RequestSucceeded:
            GetResponse(hHttpRequest)

' Also reached by falling through from RequestSucceeded once the body has been read.
ExitSub:
            InternetCloseHandle(hHttpRequest)

ExitPost:
            InternetCloseHandle(hHttpSession)

ExitOpen:
            InternetCloseHandle(hInternet)

        Catch ex As System.Exception
            ' The error is reported here and not passed on, so the Catch blocks in Post and
            ' HTTPGet do not see it.
            Dim lErrNumber As Long = Err.Number
            Dim sErrDescription As String = Err.Description

            InternetCloseHandle(hHttpRequest)
            InternetCloseHandle(hHttpSession)
            InternetCloseHandle(hInternet)

            MsgBox(lErrNumber & " - " & sErrDescription, , TypeName(Me) & "::SendReceive")
        End Try

    End Sub

    Private Sub CheckConnection(ByVal bolSecure As Boolean, ByVal strHost As String)
        ' InternetAttemptConnect returns 0 (ERROR_SUCCESS) when a connection can be made, so any
        ' other value raises vbObjectError + 1.
        If InternetAttemptConnect(0) Then
            Err.Raise(vbObjectError + 1, TypeName(Me) & "::CheckConnection", "Cannot connect to the Internet.")
        End If
    End Sub


    ''' <summary>
    ''' Reads the body in 4096-byte chunks and appends each chunk decoded with Encoding.Default. The
    ''' loop ends when a read returns 0 bytes, which marks the end of the data. A failed read raises
    ''' the Win32 error, and any text read before it stays in m_sResponse.
    ''' </summary>
    Private Sub GetResponse(ByVal lRequest As Long)
        Dim lBytesRead As Integer
        Dim abBuffer(4095) As Byte
        Dim bDoLoop, bRet As Boolean


        ' Cleared here as well, since the loop only appends.
        m_sResponse = ""
        Do While bDoLoop = False
            ' WinINet fills the buffer and writes the count of bytes it read into lBytesRead.
            bRet = InternetReadFile(lRequest, abBuffer, abBuffer.Length, lBytesRead)

            If bRet = False Then
                Err.Raise(Marshal.GetLastWin32Error(), , "InternetReadFile failed")

            Else
                ' Only the first lBytesRead bytes of the buffer are data.
                m_sResponse = m_sResponse & System.Text.Encoding.Default.GetString(abBuffer, 0, lBytesRead)
                bDoLoop = (lBytesRead = 0)
            End If
        Loop
    End Sub

    ' Strips null terminator from string passed back from WinInet.dll.
    Private Function NullTerminatedToVB(ByVal sz As String) As String
        Dim lPos As Integer

        ' InStr is 1-based: for "200" followed by a null, lPos is 4 and Left keeps 3 characters.
        ' With no null the string is returned whole, padding included, and Val then ignores the
        ' trailing spaces.
        lPos = InStr(sz, vbNullChar)
        If lPos Then
            NullTerminatedToVB = Left(sz, lPos - 1)
        Else
            NullTerminatedToVB = sz
        End If
    End Function

    Public Sub DisconnectFromInternet()
        ' Ends a dial-up connection that WinINet started through autodial; it does not touch the
        ' handles of SendReceive.
        InternetAutodialHangup(0)
    End Sub

    ''' <summary>
    ''' Loads the settings saved by SetValues, using empty or False defaults when a key is missing.
    ''' Each field is written directly and then again through its property with the same value.
    ''' </summary>
    Sub New()
        m_strProxyServer = GetSetting(scAPP_NAME, cINTERNET_SETTINGS, cPROXY_SERVER, "")
        ProxyServerAddress = GetSetting(scAPP_NAME, cINTERNET_SETTINGS, cPROXY_SERVER, "")
        ' CBool parses the stored text "True" or "False"; the default "False" gives False.
        m_bolIsProxy = CBool(GetSetting(scAPP_NAME, cINTERNET_SETTINGS, cIsPROXY_SERVER, "False"))
        IsProxy = CBool(GetSetting(scAPP_NAME, cINTERNET_SETTINGS, cIsPROXY_SERVER, "False"))
        m_bolPasswordRequired = CBool(GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "Password Required", 0))
        IsPwdRequired = CBool(GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "Password Required", 0))
        m_strUserName = GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "UserName", "")
        UserName = GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "UserName", "")
        ' The stored password is Base64 DPAPI data, which UnprotectSetting turns back into text.
        m_strPassword = UnprotectSetting(GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "Password", ""))
        Password = UnprotectSetting(GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "Password", ""))
        m_strPort = GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "Port", "")
        PortNumber = GetSetting(scAPP_NAME, cINTERNET_SETTINGS, "Port", "")
    End Sub

    ''' <summary>
    ''' Writes all six values to the registry under the same keys the constructor reads. The
    ''' properties of this instance are not changed, so the new values take effect only when a later
    ''' instance is constructed.
    ''' </summary>
    Public Sub SetValues(ByVal strProxyServer As String, ByVal bolIsProxy As Boolean, ByVal bolPasswordRequired As Boolean, ByVal strUserName As String, ByVal strPassword As String, ByVal strPort As String)
        SaveSetting(scAPP_NAME, cINTERNET_SETTINGS, cPROXY_SERVER, strProxyServer)
        ' The Boolean is saved as its text, "True" or "False", which the constructor reads back
        ' with CBool.
        SaveSetting(scAPP_NAME, cINTERNET_SETTINGS, cIsPROXY_SERVER, bolIsProxy)

        SaveSetting(scAPP_NAME, cINTERNET_SETTINGS, "Password Required", bolPasswordRequired)
        SaveSetting(scAPP_NAME, cINTERNET_SETTINGS, "UserName", strUserName)
        ' Only the password is encrypted; the other values are saved as plain text.
        SaveSetting(scAPP_NAME, cINTERNET_SETTINGS, "Password", ProtectSetting(strPassword))
        SaveSetting(scAPP_NAME, cINTERNET_SETTINGS, "Port", strPort)

    End Sub

    ''' <summary>
    ''' Encrypts with the Windows data protection API in the current-user scope, so decryption works
    ''' only under that Windows account. The result is returned as Base64 so it can be kept as a
    ''' string setting. Empty or Nothing input is returned as given.
    ''' </summary>
    Private Shared Function ProtectSetting(ByVal strValue As String) As String
        If String.IsNullOrEmpty(strValue) Then Return strValue
        Dim abData As Byte() = ProtectedData.Protect(System.Text.Encoding.UTF8.GetBytes(strValue), Nothing, DataProtectionScope.CurrentUser)
        Return Convert.ToBase64String(abData)
    End Function

    ''' <summary>
    ''' Reverses ProtectSetting. A value that is not Base64, or that cannot be decrypted for this
    ''' user, is returned unchanged, so a password saved as plain text still loads.
    ''' </summary>
    Private Shared Function UnprotectSetting(ByVal strValue As String) As String
        If String.IsNullOrEmpty(strValue) Then Return strValue
        Try
            Dim abData As Byte() = ProtectedData.Unprotect(Convert.FromBase64String(strValue), Nothing, DataProtectionScope.CurrentUser)
            Return System.Text.Encoding.UTF8.GetString(abData)
        Catch ex As FormatException
            Return strValue
        Catch ex As CryptographicException
            Return strValue
        End Try
    End Function
    ''' <summary>
    ''' Maps WinINet error numbers 12001 to 12036 to text; numbers without a Case, such as 12032,
    ''' fall to "Error details not available."
    ''' </summary>
    Public Function GetErr(ByVal lErrorCode As Long) As String
        ' Return a description for an Err.Number value

        Select Case lErrorCode
        Case 12001
            GetErr = "No more handles could be generated at this time"
        Case 12002
            GetErr = "The request has timed out."
        ' This code means the server sent extended error text, so the text is fetched from WinINet
        ' instead of being fixed here.
        Case 12003
            Dim sMsg As System.Text.StringBuilder
            Dim lLen As Integer
            Dim lError As Integer
            ' A 256-character buffer for the server's extended error text. Its length is passed as
            ' the size; WinINet writes the error code and the text's length back by reference.
            sMsg = New System.Text.StringBuilder(256)
            lLen = sMsg.Capacity
            If InternetGetLastResponseInfo(lError, sMsg, lLen) Then
                GetErr = NullTerminatedToVB(sMsg.ToString())
            Else
                ' Used when WinINet cannot return the server's text.
                GetErr = "Extended error returned from server."
            End If
        Case 12004
            GetErr = "An internal error has occurred."
        Case 12005
            GetErr = "URL is invalid."
        Case 12006
            GetErr = "URL scheme could not be recognized, or is not supported."
        Case 12007
            GetErr = "Server name could not be resolved."
        Case 12008
            GetErr = "Requested protocol could not be located."
        Case 12009
            GetErr = "Request to InternetQueryOption or InternetSetOption " _
            & "specified an invalid option value."
        Case 12010
            GetErr = "Length of an option supplied to InternetQueryOption " _
            & "or InternetSetOption is incorrect for the type of option " _
            & "specified."
        Case 12011
            GetErr = "Request option can not be set, only queried. "
        Case 12012
            GetErr = "Win32 Internet support is being shutdown or " _
            & "unloaded."
        Case 12013
            GetErr = "Request to connect and login to an FTP server " _
            & "could not be completed because the supplied user name " _
            & "is incorrect."
        Case 12014
            GetErr = "Request to connect and login to an FTP server " _
            & "could not be completed because the supplied password " _
            & "is incorrect. "
        Case 12015
            GetErr = "Request to connect to and login to an FTP server " _
            & "failed."
        Case 12016
            GetErr = "Requested operation is invalid. "
        Case 12017
            GetErr = "Operation was canceled, usually because the " _
            & "handle on which the request was operating was closed " _
            & "before the operation completed."
        Case 12018
            GetErr = "Type of handle supplied is incorrect for this " _
            & "operation."
        Case 12019
            GetErr = "Requested operation can not be carried out because " _
            & "the handle supplied is not in the correct state."
        Case 12020
            GetErr = "Request can not be made via a proxy."
        Case 12021
            GetErr = "Required registry value could not be located. "
        Case 12022
            GetErr = "Required registry value was located but is an " _
            & "incorrect type or has an invalid value."
        Case 12023
            GetErr = "Direct network access cannot be made at this time. "
        Case 12024
            GetErr = "Asynchronous request could not be made because " _
            & "a zero context value was supplied."
        Case 12025
            GetErr = "Asynchronous request could not be made because " _
            & "a callback function has not been set."
        Case 12026
            GetErr = "Required operation could not be completed because " _
            & "one or more requests are pending."
        Case 12027
            GetErr = "Format of the request is invalid."
        Case 12028
            GetErr = "Requested item could not be located."
        Case 12029
            GetErr = "Attempt to connect to the server failed."
        Case 12030
            GetErr = "Connection with the server has been terminated."
        Case 12031
            GetErr = "Connection with the server has been reset."
        Case 12036
            GetErr = "Request failed because the handle already exists."
        Case Else
            GetErr = "Error details not available."
        End Select
    End Function

#Region "API Declarations"

    '***********************************************************************
    ' API: Uses Attempt
    '***********************************************************************

    <DllImport("wininet.dll", EntryPoint:="InternetAttemptConnect", SetLastError:=True)> _
    Private Shared Function InternetAttemptConnect(ByVal reserved As Integer) As Integer
    End Function
    ''' <summary>
    ''' The only API declaration here marked Public; the rest are Private.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetOpen")> _
    Public Shared Function InternetOpen(ByVal sAgent As String, _
    ByVal lAccessType As Integer, ByVal sProxyName As String, ByVal sProxyBypass As String, ByVal lFlags As Integer) As Integer
    End Function
    <DllImport("wininet.dll", EntryPoint:="InternetSetOption")> _
    Private Shared Function InternetSetOption(ByVal hInternet As Integer, ByVal dwOption As Integer, ByRef lpBuffer As Integer, ByVal dwBufferLength As Integer) As Integer
    End Function
    <DllImport("wininet.dll", EntryPoint:="InternetConnect")> _
    Private Shared Function InternetConnect(ByVal hInternetSession As Integer, ByVal sServerName As String, ByVal nServerPort As Integer, ByVal sUsername As String, ByVal sPassword As String, ByVal lService As Integer, ByVal lFlags As Integer, ByVal lContext As Integer) As Integer
    End Function
    <DllImport("wininet.dll", EntryPoint:="HttpOpenRequest")> _
    Private Shared Function HttpOpenRequest(ByVal hHttpSession As Integer, ByVal sVerb As String, ByVal sObjectName As String, ByVal sVersion As String, ByVal sReferer As String, ByVal sAcceptTypes As Integer, ByVal lFlags As Integer, ByVal lContext As Integer) As Integer
    End Function
    <DllImport("wininet.dll", EntryPoint:="HttpSendRequest")> _
    Private Shared Function HttpSendRequest(ByVal hHttpRequest As Integer, ByVal sHeaders As String, ByVal lHeadersLength As Integer, ByVal sOptional As String, ByVal lOptionalLength As Integer) As Integer
    End Function
    ''' <summary>
    ''' The buffer and its length are both passed by reference, so WinINet writes the status text
    ''' into the buffer and updates the length.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="HttpQueryInfo")> _
    Private Shared Function HttpQueryInfo(ByVal hHttpRequest As Integer, ByVal lInfoLevel As Integer, ByRef sBuffer As String, ByRef lBufferLength As Integer, ByRef lIndex As Integer) As Integer
    End Function
    <DllImport("wininet.dll", EntryPoint:="HttpAddRequestHeaders")> _
    Private Shared Function HttpAddRequestHeaders(ByVal hHttpRequest As Integer, ByVal sHeaders As String, ByVal lHeadersLength As Integer, ByVal lModifiers As Integer) As Integer
    End Function
    ''' <summary>
    ''' Same WinINet entry point as InternetSetOption, declared again so that a string buffer can be
    ''' passed for user names and passwords.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetSetOption")> _
    Private Shared Function InternetSetOptionStr(ByVal hInternet As Integer, ByVal lOption As Integer, ByVal sBuffer As String, ByVal lBufferLength As Integer) As Integer
    End Function
    ''' <summary>
    ''' lpdwBufferLength goes in as the StringBuilder capacity and comes back as the length of the
    ''' text written.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetGetLastResponseInfo")> _
    Private Shared Function InternetGetLastResponseInfo(ByRef lpdwError As Integer, ByVal lpszBuffer As System.Text.StringBuilder, ByRef lpdwBufferLength As Integer) As Integer
    End Function
    ''' <summary>
    ''' SetLastError is set so that GetResponse can read the failure code through
    ''' Marshal.GetLastWin32Error.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetReadFile", SetLastError:=True)> _
    Private Shared Function InternetReadFile(ByVal hFile As Integer, <Out()> ByVal sBuffer As Byte(), ByVal lNumBytesToRead As Integer, ByRef lNumberOfBytesRead As Integer) As Integer
    End Function
    ''' <summary>
    ''' SendReceive calls this on each of its three handles, request first and internet last.
    ''' </summary>
    <DllImport("wininet.dll", EntryPoint:="InternetCloseHandle")> _
    Private Shared Sub InternetCloseHandle(ByVal hInet As Integer)
    End Sub
    <DllImport("wininet.dll", EntryPoint:="InternetAutodialHangup")> _
    Private Shared Function InternetAutodialHangup(ByVal dwReserved As Integer) As Integer
    End Function
#End Region


End Class
