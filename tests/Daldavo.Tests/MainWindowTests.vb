Public Class MainWindowTests
    <Fact>
    Public Sub StartListsTheInvoicesInTheOutbox()
        Using run As New ProgramRun(Sub() ProgramRun.Place("INV-1001.xml", "Invoices"))
            Dim rows = run.OnUi(Function() run.Main.dgvInvoice.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("Invoice #").Value) & "|" & CStr(r.Cells("Vessel Name").Value)).ToArray())
            Assert.Equal({"INV-1001|Ocean Star"}, rows)
        End Using
    End Sub
End Class
