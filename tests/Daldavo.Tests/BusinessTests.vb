Imports BL

''' <summary>The business classes' own rules that the jobs rest on, called as the forms call them.</summary>
Public Class BusinessTests
    <Fact>
    Public Sub VersionFileGivesItsDownloadPath()
        ' A fresh folder per run keeps repeated or parallel runs apart; the shipped Lookup files
        ' go under Data/Lookup, and the root is what LoadLocalVersionInfo is given.
        Dim folder = Path.Combine(Path.GetTempPath(), "daldavo-version-" & Guid.NewGuid().ToString("N"))
        ProgramRun.CopyFolder(Path.Combine(ProgramRun.Folder, "Shipped"), Path.Combine(folder, "Data", "Lookup"))
        Dim version As New ClsVersion
        version.LoadLocalVersionInfo(folder)
        Assert.Equal("http://127.0.0.1:8765/download/", version.DownloadPath)
        Directory.Delete(folder, True)
    End Sub

    <Fact>
    Public Sub ReplacingAnEmptyTextLeavesTheTextAsItIs()
        ' ReplaceText runs on a task with a five-second limit, so a call that never returns fails
        ' the test instead of hanging it.
        Dim replaced = Task.Run(Function() New clsGeneral().ReplaceText("Survey<br/>report", "", vbLf))
        Assert.True(replaced.Wait(5000), "ReplaceText did not end")
        Assert.Equal("Survey<br/>report", replaced.Result)
    End Sub

    <Fact>
    Public Sub SavedPaymentsReportSuccess()
        Dim invoice = LoadXml(Path.Combine(ProgramRun.Folder, "TestData", "INV-1001.xml"))
        Dim payments As New clsPayments
        payments.LoadXML(invoice.SelectSingleNode("/invoice/payments"))
        ' The loaded node belongs to invoice, so the taxes total that Save writes shows up in that
        ' document: 20, as passed among the arguments.
        Assert.True(payments.Save(New DataTable(), New DataTable(), 5, 20, 15))
        Assert.Equal("20", invoice.SelectSingleNode("/invoice/payments/taxes/@total").Value)
    End Sub
End Class
