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
    Private ReadOnly m_thread As Thread
    Public ReadOnly Main As frmMain

    Public Shared Function DataPath(ParamArray parts As String()) As String
        Return Path.Combine({Folder, "Data"}.Concat(parts).ToArray())
    End Function

    ''' <summary>Copies a file of TestData into a Data folder, e.g. ("INV-1001.xml", "Invoices").</summary>
    Public Shared Sub Place(testFile As String, dataFolder As String)
        File.Copy(Path.Combine(Folder, "TestData", testFile), DataPath(dataFolder, testFile), True)
    End Sub

    Public Sub New(Optional setup As Action = Nothing)
        For Each name In {"Invoices", "Imports", "Archive", "Reject", "Attached", "Lookup"}
            If Directory.Exists(DataPath(name)) Then Directory.Delete(DataPath(name), True)
            If name <> "Attached" Then Directory.CreateDirectory(DataPath(name))
        Next
        CopyFolder(Path.Combine(Folder, "Shipped"), DataPath("Lookup"))
        If setup IsNot Nothing Then setup()
        Dim entry As MethodInfo = GetType(frmMain).Assembly.EntryPoint
        m_thread = New Thread(Sub() entry.Invoke(Nothing, New Object() {New String() {}}))
        m_thread.SetApartmentState(ApartmentState.STA)
        m_thread.IsBackground = True
        m_thread.Start()
        Main = CType(WaitFor(Function(f) TypeOf f Is frmMain), frmMain)
        WaitUntil(Function() Not OpenForms().Any(Function(f) TypeOf f Is frmSplash))
    End Sub

    ''' <summary>Copies a folder with its subfolders, over whatever the target holds.</summary>
    Public Shared Sub CopyFolder(source As String, target As String)
        Directory.CreateDirectory(target)
        For Each f In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
            Dim copy = target & f.Substring(source.Length)
            Directory.CreateDirectory(Path.GetDirectoryName(copy))
            File.Copy(f, copy, True)
        Next
    End Sub

    Public Function OnUi(Of T)(work As Func(Of T)) As T
        Return CType(Main.Invoke(work), T)
    End Function

    Public Sub OnUi(work As Action)
        Main.Invoke(work)
    End Sub

    ''' <summary>Presses a button without waiting for what it opens, on the tab page it sits on.</summary>
    Public Sub Click(button As Button)
        Main.BeginInvoke(New Action(Sub()
                                        ShowTabOf(button)
                                        button.PerformClick()
                                    End Sub))
    End Sub

    ''' <summary>Types into a box and moves on to the next control, so its Leave handlers run; with
    ''' wait False it does not wait for them, for a handler that answers with a message.</summary>
    Public Sub TypeInto(box As Control, text As String, Optional wait As Boolean = True)
        Dim type As Action = Sub()
                                 ShowTabOf(box)
                                 box.Focus()
                                 box.Text = text
                                 box.FindForm().SelectNextControl(box, True, True, True, True)
                             End Sub
        If wait Then OnUi(type) Else Main.BeginInvoke(type)
    End Sub

    Private Shared Sub ShowTabOf(control As Control)
        Dim parent = control.Parent
        Do Until parent Is Nothing
            If TypeOf parent Is TabPage Then CType(parent.Parent, TabControl).SelectedTab = CType(parent, TabPage)
            parent = parent.Parent
        Loop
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
        Return WaitForForm(match, seconds)
    End Function

    ''' <summary>Waits for a shown form that matches; it needs no main window.</summary>
    Private Shared Function WaitForForm(match As Func(Of Form, Boolean), Optional seconds As Integer = 20) As Form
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

    ''' <summary>Clicks a control that has no PerformClick (a label, the form itself).</summary>
    Public Sub ClickOn(control As Control)
        Main.BeginInvoke(New Action(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(control, {EventArgs.Empty})))
    End Sub

    ''' <summary>Follows the first link of a link label.</summary>
    Public Sub FollowLink(link As LinkLabel)
        Main.BeginInvoke(New Action(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(link, {New LinkLabelLinkClickedEventArgs(link.Links(0))})))
    End Sub

    ''' <summary>The addresses the stand-in browser was given (stubs/iexplore.exe).</summary>
    Public Shared Function BrowserLog() As String
        Dim log = Path.Combine(Environment.GetEnvironmentVariable("HOME"), "iexplore.log")
        Return If(File.Exists(log), File.ReadAllText(log), "")
    End Function

    ''' <summary>Waits for the file dialog to show, types the file's full path and presses Open.</summary>
    Public Sub ChooseFile(dialog As FileDialog, file As String)
        Dim field = Function(name As String) GetType(FileDialog).GetField(name, BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(dialog)
        WaitUntil(Function() OnUi(Function() CType(field("form"), Form).Visible))
        OnUi(Sub()
                 CType(field("fileNameComboBox"), ComboBox).Text = file
                 CType(field("openSaveButton"), Button).PerformClick()
             End Sub)
        WaitClosed(CType(field("form"), Form))
    End Sub

    ''' <summary>Waits for a message box, answers it and gives back its caption and text.</summary>
    Public Function Answer(Optional result As DialogResult = DialogResult.OK) As String
        Dim box = WaitFor(AddressOf IsMessageBox)
        Dim said = AnswerBox(box, result)
        WaitClosed(box)
        Return said
    End Function

    ''' <summary>Answers the first message box that the start shows, before the main window is there,
    ''' and gives back its caption and text.</summary>
    Public Shared Function AnswerAtStart() As Task(Of String)
        Return Task.Run(Function() AnswerBox(WaitForForm(AddressOf IsMessageBox), DialogResult.OK))
    End Function

    Private Shared Function IsMessageBox(form As Form) As Boolean
        Return form.GetType().Name = "MessageBoxForm"
    End Function

    ''' <summary>Answers a message box on its own thread and gives back its caption and text.</summary>
    Private Shared Function AnswerBox(box As Form, result As DialogResult) As String
        Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(box))
        Dim caption = CStr(box.Invoke(New Func(Of String)(Function() box.Text)))
        box.Invoke(New Action(Sub() box.DialogResult = result))
        Return caption & ": " & text
    End Function

    ''' <summary>Waits until a window is gone and, for a dialog, until its ShowDialog has returned.</summary>
    Public Sub WaitClosed(form As Form)
        WaitUntil(Function() OnUi(Function() Not form.Visible AndAlso Not form.Modal))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The program keeps its closed dialogs in m_objForm. Mono would finalize them at process
        ' exit, after its graphics are gone, and crash; they are disposed here on the UI thread.
        OnUi(Sub()
                 For Each field In GetType(clsFormObjects).GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                     Dim dialog = TryCast(field.GetValue(m_objForm), Form)
                     If dialog IsNot Nothing AndAlso Not dialog.Visible Then dialog.Dispose()
                 Next
             End Sub)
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
