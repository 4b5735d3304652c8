' Gathers shared helpers for the application: key filters that return a character code to keep a
' key or 0 to drop it, lazy loaders for the lookup object and the two reference XML documents
' under Data\Lookup, version checks that report through message boxes, and string helpers for
' escaping and replacing text. The lookup object and the XML documents are held on the instance,
' so they are shared by every caller that uses the same clsGeneral. The public XML fields stay
' Nothing until the matching Open method succeeds. Several methods catch an error and raise it
' again with "->::FunctionName" added to its source, which ReportError later shows as a trail of
' calls.
Option Explicit On

#Region "imports statements"
Imports System.IO
Imports System.Xml
Imports System.Data.SqlClient
Imports Common
#End Region

Public Class clsGeneral
#Region "variables"
    ''' <summary>
    ''' Created on the first GetLookUps call and returned on every later call. It is reset to
    ''' Nothing only when that call fails.
    ''' </summary>
    Private m_objLookUps As clsLookUp
    ''' <summary>
    ''' Replaced with a new instance on every AllowNumericOnly call, so it keeps no state between
    ''' keys.
    ''' </summary>
    Private m_objLocalSetting As clsLocalSetting

    Public g_url As String
    Public g_PasswordValid As Boolean
    Public g_Password As String
    Public g_UserName As String

    ''' <summary>
    ''' Stays Nothing until OpenRefData loads refdata.xml. A Nothing value is also the test
    ''' OpenRefData uses to decide whether to load again.
    ''' </summary>
    Public refdata As XmlDocument
    ''' <summary>
    ''' Filled by OpenSysRefData from SystemRefData.xml, with the same load-once rule as refdata.
    ''' </summary>
    Public SystemRefData As XmlDocument

    Public ps_VatNum As String
    Public ps_FullName As String
    Public ps_alias As String

    Private m_CurrentInvoicePath As String
#End Region

#Region "properties"
    Public Property CurrentInvoicePath As String
        Get
            Return m_CurrentInvoicePath
        End Get
        Set(ByVal value As String)
            m_CurrentInvoicePath = value
        End Set
    End Property
#End Region

#Region "clsGeneral Methods"
    ''' <summary>
    ''' Accepts codes 47 to 57 ('/' and the digits), 8 to 10, 45 ('-') and the decimal separator
    ''' given by the local settings. Any other key beeps and returns 0. For example, 46 ('.') is
    ''' kept only when GetDecimalSep returns "."; otherwise it beeps.
    ''' </summary>
    Public Function AllowNumericOnly(ByVal pKeyAscii As Integer) As Integer
        m_objLocalSetting = New clsLocalSetting
        AllowNumericOnly = 0
        Select Case pKeyAscii
            Case 47 To 57, 8 To 10, 45     'Slash,Numbers,BS,TAB,CRLF,Minus
                AllowNumericOnly = pKeyAscii
            ' This case is checked only after the fixed ranges, so a separator that already falls
            ' in them is accepted by the first case.
            Case Asc(m_objLocalSetting.GetDecimalSep())
                AllowNumericOnly = pKeyAscii
            Case Else
                Beep()
        End Select
    End Function
    ''' <summary>
    ''' Keeps digits, letters, '_', '-' and codes 8 to 10. Unlike AllowNumericOnly, '/' (47) is
    ''' rejected here, so 47 beeps and returns 0.
    ''' </summary>
    Public Function AllowInvoiceNumber(ByVal pKeyAscii As Integer) As Integer

        Select Case pKeyAscii
            Case 48 To 57, 8 To 10, 45, 65 To 90, 95, 97 To 122     'Numbers,BS,TAB,CRLF,Minus,Letters,Underscore
                AllowInvoiceNumber = pKeyAscii
            Case Else
                Beep()
                AllowInvoiceNumber = 0
        End Select
    End Function
    ''' <summary>
    ''' Takes a text length instead of a key. A length below 2500 is returned unchanged. Exactly
    ''' 2500 beeps and returns 0. A length above 2500 matches no case, so it returns the Integer
    ''' default of 0 without a beep.
    ''' </summary>
    Public Function CountChars(ByVal pLenText As Integer) As Integer
        Select Case pLenText

            Case Is < 2500
                CountChars = pLenText

            Case 2500
                Beep()
                CountChars = 0

        End Select

    End Function
    ''' <summary>
    ''' Rejects only the double quote (34), returning 0 with a beep. Every other code passes through
    ''' unchanged.
    ''' </summary>
    Public Function DontAllowQuotes(ByVal pKeyAscii As Integer) As Integer
        Select Case pKeyAscii

            Case 34
                Beep()
                DontAllowQuotes = 0
            Case Else
                DontAllowQuotes = pKeyAscii

        End Select
    End Function
    ''' <summary>
    ''' Returns 0 for every code, so no key is ever accepted. Codes 0 to 110 also beep; higher codes
    ''' are dropped silently.
    ''' </summary>
    Public Function DontAllowToEnter(ByVal pKeyAscii As Integer) As Integer
        Select Case pKeyAscii
            Case 0 To 110
                Beep()
                DontAllowToEnter = 0
            Case Else
                DontAllowToEnter = 0
        End Select
    End Function

    ''' <summary>
    ''' Rejects '&lt;' (60) and '&gt;' (62) with a beep, so markup brackets cannot be typed. All
    ''' other codes pass through.
    ''' </summary>
    Public Function DontAllowTags(ByVal pKeyAscii As Integer) As Integer
        Select Case pKeyAscii
            Case 60, 62
                Beep()
                DontAllowTags = 0
            Case Else
                DontAllowTags = pKeyAscii
        End Select

    End Function
    ''' <summary>
    ''' Returns False when the invoice cannot be loaded, or when it is version "1" and converting it
    ''' to the newer form fails. Any other version counts as current and returns True without a
    ''' transform.
    ''' </summary>
    Public Function CheckXMLVersion(ByVal inv As String, ByVal CurrentProjectFolder As String) As Boolean
        Const cstrFunctionName = "::CheckXMLVersion"
        Try
            Dim objInvoice As New clsInvoice
            If objInvoice.LoadInvoiceForTransform(inv) Then

                If objInvoice.version = "1" Then
                    If objInvoice.TransformOldTONew(inv, CurrentProjectFolder) = False Then
                        Return False
                    End If
                End If
            Else
                Return False
            End If
            Return True
        Catch ex As Exception
            CheckXMLVersion = False
            ' Assigning False first has no effect on the caller, because the raised error replaces
            ' the return value.
            Err.Raise(Err.Number, Err.Source & "->" & cstrFunctionName, Err.Description)

        End Try
    End Function

    ''' <summary>
    ''' Lazy singleton per instance. The first call builds clsLookUp and later calls reuse it. If
    ''' building it throws, Nothing is returned and the cache is cleared, so the next call tries
    ''' again.
    ''' </summary>
    Public Function GetLookUps() As clsLookUp
        Try

            If m_objLookUps Is Nothing Then
                m_objLookUps = New clsLookUp
            End If
            GetLookUps = m_objLookUps
        Catch ex As Exception
            GetLookUps = Nothing
            If Not m_objLookUps Is Nothing Then
                m_objLookUps = Nothing
            End If
        End Try
    End Function
    Public Function OpenRefData(ByVal CurrentProjectDirectory As String) As Boolean
        Const cstrFunctionName = "::OpenRefData"
        Try
            OpenRefData = True

            ' Loaded only once per instance. Later calls return True without rereading, even with
            ' a different directory. The document is kept only once it has loaded, so a call after
            ' a failed one tries again.
            If refdata Is Nothing Then
                Dim objDocument As New XmlDocument
                ' The path is the project directory joined with a backslash and a fixed relative
                ' path. A directory that already ends in "\" produces a doubled separator.
                If File.Exists(CurrentProjectDirectory & "\Data\Lookup\refdata.xml") Then
                    objDocument.Load(CurrentProjectDirectory & "\Data\Lookup\refdata.xml")
                    refdata = objDocument
                    OpenRefData = True
                    Exit Function
                Else
                    ' A missing file is reported to the user and returns False instead of raising,
                    ' while an XML parse failure in Load goes to the Catch block.
                    MsgBox("Sorry, your personal reference file does not exist. Contact administrator", vbCritical + vbOKOnly, "Error During load")
                    OpenRefData = False
                    Exit Function
                End If
            End If
            OpenRefData = True
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & cstrFunctionName, Err.Description)
        End Try
    End Function
    Public Function OpenSysRefData(ByVal CurrentProjectDirectory As String) As Boolean 'This is added for support Interface Provider and must be used in place of REFDATA
        Const cstrFunctionName = "::OpenSysRefData"
        Try
            OpenSysRefData = True

            ' Loaded only once per instance. Later calls return True without rereading, even with
            ' a different directory. The document is kept only once it has loaded, so a call after
            ' a failed one tries again.
            If SystemRefData Is Nothing Then
                Dim objDocument As New XmlDocument
                If File.Exists(CurrentProjectDirectory & "\Data\Lookup\SystemRefData.xml") Then
                    objDocument.Load(CurrentProjectDirectory & "\Data\Lookup\SystemRefData.xml")
                    SystemRefData = objDocument
                    OpenSysRefData = True
                    Exit Function
                Else
                    MsgBox("Sorry, your system reference file does not exist. Contact administrator", vbCritical + vbOKOnly, "Error During load")
                    OpenSysRefData = False
                    Exit Function
                End If
            End If
            OpenSysRefData = True
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & cstrFunctionName, Err.Description)
        End Try
    End Function
    ''' <summary>
    ''' Reads the local version data and returns True only when its Status is 0. In that case it
    ''' shows the stored message if Version.xml exists, or a fixed "not found" text if it does not.
    ''' </summary>
    Public Function IsDisabled(ByVal CurrentProjectDirectory As String) As Boolean
        Const cstrFunctionName = "::IsDisabled"
        Try
            Dim objVersion As New ClsVersion
            objVersion.LoadLocalVersionInfo(CurrentProjectDirectory)

            IsDisabled = False
            If objVersion.Status = 0 Then
                IsDisabled = True
                If File.Exists(CurrentProjectDirectory & "\Data\Lookup\Version.xml") = True Then
                    MsgBox(objVersion.Message, vbOKOnly, "Version")
                Else

                    MsgBox("version file not found", vbOKOnly, "Version")
                End If
            End If
        Catch ex As Exception
            Err.Raise(Err.Number, Err.Source & "->" & cstrFunctionName, Err.Description)
        End Try

    End Function
    ''' <summary>
    ''' Builds the message from the optional text followed by the current Err description, number
    ''' and source. When Err.Number is 0, only pMsg is shown, and with both empty an empty box
    ''' appears.
    ''' </summary>
    Public Sub ReportError(Optional ByVal pMsg As String = "")
        Dim strMsg As String = String.Empty

        If Len(pMsg) > 0 Then
            strMsg = pMsg & vbCr & vbCr
        End If

        If Err.Number Then
            strMsg = strMsg & "Description: " & Err.Description & vbCr
            strMsg = strMsg & "Number: " & CStr(Err.Number) & vbCr
            strMsg = strMsg & "Source: " & Err.Source
        End If

        MsgBox(strMsg, MsgBoxStyle.Information, "Daldavo - Offline")

    End Sub
    ''' <summary>
    ''' Accepts dates whose year is from 1920 to 2099 inclusive. A value that IsDate rejects returns
    ''' False. pDate is ByRef but is never assigned.
    ''' </summary>
    Public Function IsValidYear(ByRef pDate As Object) As Boolean

        If IsDate(pDate) Then
            Dim intYear As Integer = Year(CDate(pDate))
            Select Case intYear
                Case Is < 1920
                    IsValidYear = False
                Case Is > 2099
                    IsValidYear = False
                Case Else
                    IsValidYear = True
            End Select

        Else
            IsValidYear = False

        End If
    End Function
    ''' <summary>
    ''' URL-style escaping. A space becomes "+", digits and ASCII letters pass through, and every
    ''' other code becomes "%" plus its hex value. For example, "a b&amp;" traces to "a" then "+"
    ''' then "b" then "%26", giving "a+b%26".
    ''' </summary>
    Public Function EscapeChars(ByVal zpInput As String) As String
        Dim lngAsc As Long
        Dim lngSpace As Long = 32        '<Sp>
        Dim lngZero As Long = 48         '<0>
        Dim lng9 As Long = 58            '<9> + 1
        Dim lngQm As Long = 64           '<A> minus 1
        Dim lngLb As Long = 91           '<[>
        Dim lngQt As Long = 96           '<`>
        Dim lngZ As Long = 122           '<z>

        Dim lngIndex As Long
        Dim lngRepLen As Long

        Dim zpChar As String

        ' Each input character writes at most 3 output characters in these cases, so a buffer
        ' three times the input length is filled in place with Mid$ instead of being joined piece
        ' by piece.
        Dim zpWork As String = Space(Len(zpInput) * 3)   '<<<-Size to avoid multiple ReDims
        Dim lngWptr As Long = 1

        For lngIndex = 1 To Len(zpInput)                 '<<<-Precompute the length
            'Character and pointer
            zpChar = Mid(zpInput, lngIndex, 1)
            lngAsc = Asc(zpChar)

            'Now process the incoming character.
            'Use a lookup table (jump table) to
            'determine whether to convert the
            'character (convert to hex), pass it
            'through unchanged, or convert it to
            'some other character.
            Select Case lngAsc

                Case lngSpace
                    'Ready to add the escaped character
                    lngRepLen = Len("+")
                    Mid$(zpWork, lngWptr, lngRepLen) = "+"
                    'Update the working pointer and continue
                    lngWptr = lngWptr + lngRepLen

                Case Is < &HA
                    'Case Base 16(0-9) not handled below
                    lngRepLen = 3                                    ' Rep length is 3
                    Mid$(zpWork, lngWptr, lngRepLen) = "%" & Format(Hex(lngAsc), "00")
                    'Update the working pointer and continue
                    lngWptr = lngWptr + lngRepLen

                ' Codes 10 to 15 give a single hex digit, so a "0" is added to keep three
                ' characters, for example code 10 becomes "%0A".
                Case &HA To &HF
                    'Case base 16(10 - 15) not handled below
                    lngRepLen = 3                                  ' Rep length is 3
                    Mid$(zpWork, lngWptr, lngRepLen) = "%" & "0" & Hex(lngAsc)
                    'Update the working pointer and continue
                    lngWptr = lngWptr + lngRepLen

                Case Is < lngZero
                    lngRepLen = 3
                    Mid$(zpWork, lngWptr, lngRepLen) = "%" & Hex(lngAsc)
                    'and update the working pointer.
                    lngWptr = lngWptr + lngRepLen

                ' Covers 58 to 64 (':' through '@'). lngQm holds 64 itself, so '@' is escaped too,
                ' becoming "%40".
                Case lng9 To lngQm
                    lngRepLen = 3
                    Mid$(zpWork, lngWptr, lngRepLen) = "%" & Hex(lngAsc)
                    'and update the working pointer.
                    lngWptr = lngWptr + lngRepLen

                Case lngLb To lngQt
                    lngRepLen = 3
                    Mid$(zpWork, lngWptr, lngRepLen) = "%" & Hex(lngAsc)
                    'and update the working pointer.
                    lngWptr = lngWptr + lngRepLen

                ' Anything above 'z', such as '~' (126), becomes "%7E".
                Case Is > lngZ
                    lngRepLen = 3
                    Mid$(zpWork, lngWptr, lngRepLen) = "%" & Hex(lngAsc)
                    'and update the working pointer
                    lngWptr = lngWptr + lngRepLen

                Case Else
                    'default
                    lngRepLen = 1
                    Mid$(zpWork, lngWptr, lngRepLen) = zpChar
                    lngWptr = lngWptr + 1

            End Select
        Next

        ' lngWptr points one past the last character written, so this trims the unused padding of
        ' the buffer.
        Return Left$(zpWork, lngWptr - 1)

    End Function
    ''' <summary>
    ''' The parameter has no declared type, so it arrives as Object and is converted with CStr. Only
    ''' the major version IDs are compared, so a newer minor release is not reported.
    ''' </summary>
    Public Function NewerVersionExists(ByVal CurrentProjectDirectory) As Boolean
        Dim objVersion As New ClsVersion
        objVersion.LoadLocalVersionInfo(CStr(CurrentProjectDirectory))
        NewerVersionExists = False
        If objVersion.LatestMajorVersionID > objVersion.CurrentMajorVersionID Then
            NewerVersionExists = True
            MsgBox("Please note a newer version of the software is available in the download area. ", vbOKOnly, "Version")
        End If

    End Function

    ''' <summary>
    ''' Replaces every non-overlapping occurrence, scanning left to right. For example, "aXbXc" with
    ''' "X" and "-": the first match at position 2 adds "a-" and leaves "bXc", the next adds "b-"
    ''' and leaves "c", and the result is "a-b-c".
    ''' </summary>
    Public Function ReplaceText(ByVal MainString As String, ByVal FindText As String, ByVal ReplaceString As String) As String

        Dim lenReplaceText As Long, StartPosition As Long, strTempString As String

        lenReplaceText = Len(FindText)

        strTempString = MainString

        ' A find text equal to the whole string, or an empty one, leaves it unchanged instead of
        ' replacing it.
        If FindText = MainString Or FindText = "" Then Return MainString

        ReplaceText = ""

        StartPosition = InStr(strTempString, FindText)

        ' An empty MainString skips the loop and returns the "" set above.
        If strTempString <> "" Then

            While StartPosition <> 0

                ReplaceText = ReplaceText & Left(strTempString, CInt(StartPosition - 1)) & ReplaceString

                ' Keeps only the text after the match, so the search continues past the replaced
                ' part, and replacement text is never searched again.
                strTempString = Right(strTempString, CInt(Len(strTempString) - (StartPosition - 1 + lenReplaceText)))

                StartPosition = InStr(strTempString, FindText)

            End While

            ReplaceText = ReplaceText & strTempString

        End If
        Return ReplaceText

    End Function
#End Region

End Class
