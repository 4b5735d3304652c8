''' <summary>What a user does in the main window and the editor, step by step.</summary>
Friend Module Steps
    ''' <summary>A date as the forms take it, in the culture's short date pattern.</summary>
    Public Function Day(y As Integer, m As Integer, d As Integer) As String
        Return New Date(y, m, d).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
    End Function

    Public Function LoadXml(file As String) As XmlDocument
        Dim doc As New XmlDocument()
        doc.Load(file)
        Return doc
    End Function

    Public Function Attr(file As String, xpath As String) As String
        Dim node = LoadXml(file).SelectSingleNode(xpath)
        Return If(node Is Nothing, Nothing, node.Value)
    End Function

    Public Function GridColumn(run As ProgramRun, grid As DataGridView, column As String) As String()
        Return run.OnUi(Function() grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells(column).Value)).ToArray())
    End Function

    ''' <summary>Picks a row of a grid the way a click on it does.</summary>
    Public Sub PickRow(run As ProgramRun, grid As DataGridView, index As Integer)
        run.OnUi(Sub() grid.CurrentCell = grid.Rows(index).Cells(0))
    End Sub

    ''' <summary>Shows the Invoices (0) or Imported (1) tab, picks the invoice and presses Edit.</summary>
    Public Function EditInvoice(run As ProgramRun, tab As Integer, number As String) As frmFees
        Dim grid = If(tab = 0, run.Main.dgvInvoice, run.Main.dgvImport)
        run.OnUi(Sub() run.Main.tabCtrlDaldavo.SelectedIndex = tab)
        PickRow(run, grid, Array.IndexOf(GridColumn(run, grid, "Invoice #"), number))
        run.Click(run.Main.btnEdit)
        Return run.WaitFor(Of frmFees)()
    End Function

    ''' <summary>Presses Save, answers the program's notes and waits for the editor to close.</summary>
    Public Function Save(run As ProgramRun, fees As frmFees) As String
        run.Click(fees.btnSave)
        Dim said As String = ""
        Do
            said &= run.Answer() & vbLf
        Loop Until said.Contains("has been saved")
        run.WaitClosed(fees)
        Return said
    End Function

    ''' <summary>Fills every required field of a new invoice from the lists, as a user picks them.</summary>
    Public Sub FillNewInvoice(run As ProgramRun, fees As frmFees, number As String)
        run.OnUi(Sub()
                     fees.txtInvoiceNumber.Text = number
                     fees.txtPeriodCovered.Text = Day(2024, 2, 1)
                     fees.txtTo.Text = Day(2024, 2, 29)
                     fees.txtVesselName.Text = "Ocean Star"
                     fees.txtIncDate.Text = Day(2024, 1, 15)
                     fees.txtIncPlace.Text = "Rotterdam"
                     fees.txtDescription.Text = "Cargo damage survey"
                     fees.cmbInvToName.SelectedItem = "North Mutual"
                     fees.cmbInvToContactName.SelectedIndex = 0
                     fees.txtInvToEmail.Text = "anna.reid@northmutual.example"
                     fees.txtInvToClubRef.Text = "NM-77"
                     fees.cmbInvFromName.SelectedIndex = 0
                     fees.cmbInvFromContactName.SelectedIndex = 0
                     fees.txtInvFromEmail.Text = "sam.carter@correspondent.example"
                     fees.txtInvFromReference.Text = "CMS-5"
                     fees.cmbPayeeName.SelectedIndex = 0
                     fees.cmbRemitAccName.SelectedIndex = 0
                     fees.cmbInvCurrency.SelectedItem = "Sterling (GBP)"
                 End Sub)
    End Sub

    ''' <summary>Fills the fee dialog's fields as a user types them.</summary>
    Public Sub FillFee(run As ProgramRun, addFees As frmAddFees, day As String, contractor As String, unitCost As String, quantity As String, amount As String, work As String)
        run.OnUi(Sub()
                     addFees.txtDate.Text = day
                     addFees.cmbContractor.Text = contractor
                     addFees.txtUnitCost.Text = unitCost
                     addFees.txtQuantity.Text = quantity
                     addFees.txtFeeAmount.Text = amount
                     addFees.txtWorkPerformed.Text = work
                 End Sub)
    End Sub

    Public Function NewInvoice(run As ProgramRun) As frmFees
        run.Click(run.Main.btnNew)
        Return run.WaitFor(Of frmFees)()
    End Function

    Public Sub Cancel(run As ProgramRun, fees As frmFees)
        run.Click(fees.btnCancel)
        run.WaitClosed(fees)
    End Sub
End Module
