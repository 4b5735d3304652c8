Public Class OptionsTests
    Private Shared Function OpenOptions(run As ProgramRun) As frmOptions
        run.Click(run.Main.btnOption)
        ' WaitFor polls for up to 20 seconds for a visible form of this type.
        Return run.WaitFor(Of frmOptions)()
    End Function

    Private Shared Sub SaveProxy(run As ProgramRun, options As frmOptions, useProxy As Boolean, address As String, port As String)
        run.OnUi(Sub()
                     ' The fields are set directly rather than through Click, so the tab holding
                     ' the proxy controls is selected here by hand.
                     options.tabOption.SelectedIndex = 3
                     options.chkProxy.Checked = useProxy
                     options.txtAddress.Text = address
                     options.txtport.Text = port
                 End Sub)
        run.Click(options.btnOk)
    End Sub

    ''' <summary>Runs the steps with the stand-in browser staying open, as a real one does.</summary>
    Private Shared Sub WithBrowserLeftOpen(steps As Action)
        ' This is a process environment variable, so it has to be set before the clicks that
        ' launch the browser; setting it to Nothing removes it again.
        Environment.SetEnvironmentVariable("IEXPLORE_OPEN_SECONDS", "30")
        Try
            steps()
        Finally
            Environment.SetEnvironmentVariable("IEXPLORE_OPEN_SECONDS", Nothing)
        End Try
    End Sub

    <Fact>
    Public Sub RefDataEntryRemovedIsGoneFromRefDataWhenTheProgramCloses()
        ' A comment among the lists is passed over.
        Using run As New ProgramRun(Sub()
                                        Dim refdata = LoadXml(ProgramRun.DataPath("Lookup", "refdata.xml"))
                                        ' A comment node placed before the lists checks that
                                        ' reading and rewriting refdata.xml passes over children
                                        ' that are not list elements.
                                        refdata.DocumentElement.PrependChild(refdata.CreateComment("the user's own lists"))
                                        refdata.Save(ProgramRun.DataPath("Lookup", "refdata.xml"))
                                    End Sub)
            Dim options = OpenOptions(run)
            Assert.Equal("2 -  2.03.01", run.OnUi(Function() options.lblVersion.Text))
            ' The names are sorted before comparing, so the order the combo box holds them in does
            ' not matter.
            Assert.Equal({"Bank", "Contractors", "Disbursements", "Invoice From Company", "Members", "Payee", "Third Party Contractors"},
                         run.OnUi(Function() options.cmbEditMyRef.Items.Cast(Of String)().OrderBy(Function(n) n).ToArray()))
            run.OnUi(Sub() options.cmbEditMyRef.SelectedItem = "Contractors")
            Assert.Equal({"Sam Carter"}, run.OnUi(Function() options.lstElements.Items.Cast(Of String)().ToArray()))
            run.OnUi(Sub() options.lstElements.SelectedIndex = 0)
            run.Click(options.btnRemoveFromList)
            ' Click does not wait for the removal, so the list is polled until it is empty.
            ProgramRun.WaitUntil(Function() run.OnUi(Function() options.lstElements.Items.Count) = 0)
            run.Click(options.btnClose)
            run.WaitClosed(options)
        End Using
        ' This runs after the Using block, so it sees refdata.xml as written once the program had
        ' closed, not while the dialog was open.
        Assert.Equal(0, LoadXml(ProgramRun.DataPath("Lookup", "refdata.xml")).SelectNodes("/invoicedefaults/Contractor_List/*").Count)
    End Sub

    <Fact>
    Public Sub ElementListKeepsItsOwnColoursAndDrawsAnyItem()
        Using run As New ProgramRun()
            Dim options = OpenOptions(run)
            Dim list = options.lstElements
            Dim parentChanged = 0
            Dim drawn As Color = Nothing
            run.OnUi(Sub()
                         ' Removing and re-adding the list raises ParentChanged twice; the colours
                         ' and border set just before must survive both moves.
                         AddHandler list.ParentChanged, Sub() parentChanged += 1
                         list.BackColor = Color.Beige
                         list.BorderStyle = BorderStyle.FixedSingle
                         list.ForeColor = Color.Navy
                         options.tabEditMyRef.Controls.Remove(list)
                         options.tabEditMyRef.Controls.Add(list)
                         ' Items that are no data rows, shown through DisplayMember.
                         list.Items.Clear()
                         ' A DictionaryEntry shown with DisplayMember "Key" displays its key text.
                         list.Items.Add(New DictionaryEntry("Sam Carter", 1))
                         list.DisplayMember = "Key"
                         Using page As New Bitmap(200, 20), g = Graphics.FromImage(page)
                             g.Clear(Color.White)
                             ' OnDrawItem is protected, so it is invoked through reflection to
                             ' draw item 0 into a 200 by 20 bitmap.
                             GetType(RadioListBox).GetMethod("OnDrawItem", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(list, {New DrawItemEventArgs(g, list.Font, New Rectangle(0, 0, 200, 20), 0, DrawItemState.None)})
                             ' Only pixel columns 20 to 199 are scanned; any pixel in the fore
                             ' colour shows the text was drawn with it. If none is found, drawn
                             ' stays an empty Color with ARGB 0 and the check below fails.
                             drawn = Enumerable.Range(20, 180).SelectMany(Function(x) Enumerable.Range(0, 20).Select(Function(y) page.GetPixel(x, y))).FirstOrDefault(Function(c) c.ToArgb() = Color.Navy.ToArgb())
                         End Using
                     End Sub)
            Assert.Equal(2, parentChanged)
            Assert.Equal(Color.Beige, run.OnUi(Function() list.BackColor))
            Assert.Equal(BorderStyle.FixedSingle, run.OnUi(Function() list.BorderStyle))
            Assert.Equal(Color.Navy.ToArgb(), drawn.ToArgb())
            run.Click(options.btnClose)
            run.WaitClosed(options)
        End Using
    End Sub

    <Fact>
    Public Sub AboutHelpAndProxySettings()
        Using run As New ProgramRun()
            Dim options = OpenOptions(run)
            WithBrowserLeftOpen(Sub()
                                    run.Click(options.btnOnlineHelp)
                                    run.Click(options.btnRepository)
                                    ' Both addresses must appear in the log; the bare one is
                                    ' matched with its trailing line feed so that the help
                                    ' address, which starts the same way, cannot satisfy it.
                                    ProgramRun.WaitUntil(Function() ProgramRun.BrowserLog().Contains("http://127.0.0.1:8765/help/") AndAlso ProgramRun.BrowserLog().Contains("http://127.0.0.1:8765" & vbLf))
                                End Sub)

            ' With the proxy ticked but no address, OK is refused with a message and the dialog
            ' stays open, so the same dialog is saved again.
            SaveProxy(run, options, True, "", "3128")
            Assert.Equal("Proxy Address required: Please enter an address for the proxy server.", run.Answer())
            SaveProxy(run, options, True, "proxy.example", "3128")
            run.WaitClosed(options)
            ' The dialog is reopened so that the values read back come from stored settings, not
            ' from the controls just typed into.
            options = OpenOptions(run)
            run.OnUi(Sub() options.tabOption.SelectedIndex = 3)
            Assert.True(run.OnUi(Function() options.chkProxy.Checked))
            Assert.Equal("proxy.example", run.OnUi(Function() options.txtAddress.Text))
            Assert.Equal("3128", run.OnUi(Function() options.txtport.Text))
            ' Back to a direct connection, which the portal tests use.
            SaveProxy(run, options, False, "", "")
            run.WaitClosed(options)
        End Using
    End Sub

    <Fact>
    Public Sub SplashShowsTheVersionOpensTheWebLinkAndClosesOnAClick()
        Using run As New ProgramRun()
            Dim options = OpenOptions(run)
            run.OnUi(Sub() options.tabOption.SelectedIndex = 1)
            run.Click(options.btnMore)
            Dim splash = run.WaitFor(Of frmSplash)()
            Assert.Equal("Version:2.03.01", run.OnUi(Function() splash.lblVersion.Text))
            WithBrowserLeftOpen(Sub()
                                    run.FollowLink(splash.lnkdaldavo)
                                    ProgramRun.WaitUntil(Function() ProgramRun.BrowserLog().Contains("www.daldavo.example"))
                                    ' Refresh runs through OnUi on a separate task with a
                                    ' five-second limit, so a UI thread blocked after following
                                    ' the link fails the test instead of hanging it.
                                    Assert.True(Task.Run(Sub() run.OnUi(Sub() splash.Refresh())).Wait(5000), "the welcome screen stopped responding")
                                    ' The label has no PerformClick, so its Click is raised
                                    ' through ClickOn, and either disposal or hiding counts as
                                    ' closed.
                                    run.ClickOn(splash.lblVersion)
                                    ProgramRun.WaitUntil(Function() run.OnUi(Function() splash.IsDisposed OrElse Not splash.Visible))
                                End Sub)
            run.Click(options.btnClose)
        End Using
    End Sub
End Class
