Imports System.Reflection
Imports System.Threading

''' <summary>
''' Starts the program through its own entry point on a UI thread, as a user starts it, and drives
''' its forms from the test thread. The program folder is this output folder (see the .vbproj), so
''' each run begins by laying Data\ out afresh.
''' </summary>
Public NotInheritable Class ProgramRun
    Implements IDisposable

    Public Shared ReadOnly Folder As String = AppDomain.CurrentDomain.BaseDirectory
    Private Shared ReadOnly Pristine As String = Path.Combine(Path.GetTempPath(), "daldavo-lookup-" & Process.GetCurrentProcess().Id)
    Private ReadOnly m_thread As Thread
    Public ReadOnly Main As frmMain

    Public Shared Function DataPath(ParamArray parts As String()) As String
        Return Path.Combine({Folder, "Data"}.Concat(parts).ToArray())
    End Function

    ''' <summary>Copies a file of TestData into a Data folder, e.g. ("INV-1001.xml", "Invoices").</summary>
    Public Shared Sub Place(testFile As String, dataFolder As String, Optional asName As String = Nothing)
        File.Copy(Path.Combine(Folder, "TestData", testFile), DataPath(dataFolder, If(asName, testFile)), True)
    End Sub

    Public Sub New(Optional setup As Action = Nothing)
        If Not Directory.Exists(Pristine) Then CopyFolder(DataPath("Lookup"), Pristine)
        For Each name In {"Invoices", "Imports", "Archive", "Reject", "Attached", "Lookup"}
            If Directory.Exists(DataPath(name)) Then Directory.Delete(DataPath(name), True)
            If name <> "Attached" Then Directory.CreateDirectory(DataPath(name))
        Next
        CopyFolder(Pristine, DataPath("Lookup"))
        If setup IsNot Nothing Then setup()
        Dim entry As MethodInfo = GetType(frmMain).Assembly.EntryPoint
        m_thread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
        m_thread.SetApartmentState(ApartmentState.STA)
        m_thread.IsBackground = True
        m_thread.Start()
        Main = CType(WaitFor(Function(f) TypeOf f Is frmMain), frmMain)
        WaitUntil(Function() Not OpenForms().Any(Function(f) TypeOf f Is frmSplash))
    End Sub

    Private Shared Sub CopyFolder(source As String, target As String)
        Directory.CreateDirectory(target)
        For Each f In Directory.GetFiles(source)
            File.Copy(f, Path.Combine(target, Path.GetFileName(f)), True)
        Next
    End Sub

    Public Function OnUi(Of T)(work As Func(Of T)) As T
        Return CType(Main.Invoke(work), T)
    End Function

    Public Sub OnUi(work As Action)
        Main.Invoke(work)
    End Sub

    ''' <summary>Presses a button without waiting for what it opens.</summary>
    Public Sub Click(button As Button)
        Main.BeginInvoke(New Action(Sub() button.PerformClick()))
    End Sub

    Public Function OpenForms() As Form()
        Return OnUi(Function() Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible).ToArray())
    End Function

    Public Shared Sub WaitUntil(condition As Func(Of Boolean), Optional seconds As Integer = 20)
        Dim limit = DateTime.Now.AddSeconds(seconds)
        Do Until condition()
            If DateTime.Now > limit Then Throw New TimeoutException("condition not met")
            Thread.Sleep(100)
        Loop
    End Sub

    Public Function WaitFor(match As Func(Of Form, Boolean), Optional seconds As Integer = 20) As Form
        Dim found As Form = Nothing
        Dim limit = DateTime.Now.AddSeconds(seconds)
        Do
            Try
                found = Application.OpenForms.Cast(Of Form)().FirstOrDefault(Function(f) f.Visible AndAlso f.IsHandleCreated AndAlso match(f))
            Catch ex As InvalidOperationException
            End Try
            If found IsNot Nothing Then Return found
            If DateTime.Now > limit Then Throw New TimeoutException("no such form: " & String.Join(", ", Application.OpenForms.Cast(Of Form)().Select(Function(f) f.GetType().Name)))
            Thread.Sleep(100)
        Loop
    End Function

    Public Function WaitFor(Of TForm As Form)() As TForm
        Return CType(WaitFor(Function(f) TypeOf f Is TForm), TForm)
    End Function

    ''' <summary>Waits for a message box, answers it and gives back its caption and text.</summary>
    Public Function Answer(Optional result As DialogResult = DialogResult.OK) As String
        Dim box = WaitFor(Function(f) f.GetType().Name = "MessageBoxForm")
        Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
        Dim caption = OnUi(Function() box.Text)
        OnUi(Sub() box.DialogResult = result)
        WaitUntil(Function() Not OnUi(Function() box.Visible))
        Return caption & ": " & text
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            For Each f In OpenForms().Reverse()
                OnUi(Sub() If f.Modal Then f.DialogResult = DialogResult.Cancel Else f.Close())
                Thread.Sleep(200)
            Next
        Catch ex As ObjectDisposedException
        Catch ex As InvalidOperationException
        End Try
        m_thread.Join(10000)
    End Sub
End Class
