<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmInvoiceList
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInvoiceList))
    Me.chkReceive = New System.Windows.Forms.CheckBox
    Me.chkSend = New System.Windows.Forms.CheckBox
    Me.lblClubList = New System.Windows.Forms.Label
    Me.cmbClubList = New System.Windows.Forms.ComboBox
    Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
    Me.lblInvoiceList = New System.Windows.Forms.Label
    Me.lblInvoice = New System.Windows.Forms.Label
    Me.lblCurrency = New System.Windows.Forms.Label
    Me.lblFeeAmount = New System.Windows.Forms.Label
    Me.lblStatus = New System.Windows.Forms.Label
    Me.btnCancel = New System.Windows.Forms.Button
    Me.btnOk = New System.Windows.Forms.Button
    Me.btnAll = New System.Windows.Forms.Button
    Me.lstInvoices = New System.Windows.Forms.ListView
    Me.txtStatus = New System.Windows.Forms.TextBox
    Me.SuspendLayout()
    '
    'chkReceive
    '
    Me.chkReceive.AutoSize = True
    Me.chkReceive.Checked = True
    Me.chkReceive.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkReceive.Enabled = False
    Me.chkReceive.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkReceive.Location = New System.Drawing.Point(21, 18)
    Me.chkReceive.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.chkReceive.Name = "chkReceive"
    Me.chkReceive.Size = New System.Drawing.Size(160, 21)
    Me.chkReceive.TabIndex = 1
    Me.chkReceive.Text = "Receive System Data"
    Me.chkReceive.UseVisualStyleBackColor = True
    '
    'chkSend
    '
    Me.chkSend.AutoSize = True
    Me.chkSend.Checked = True
    Me.chkSend.CheckState = System.Windows.Forms.CheckState.Checked
    Me.chkSend.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.chkSend.Location = New System.Drawing.Point(21, 59)
    Me.chkSend.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.chkSend.Name = "chkSend"
    Me.chkSend.Size = New System.Drawing.Size(115, 21)
    Me.chkSend.TabIndex = 2
    Me.chkSend.Text = "Send Invoices"
    Me.chkSend.UseVisualStyleBackColor = True
    '
    'lblClubList
    '
    Me.lblClubList.AutoSize = True
    Me.lblClubList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblClubList.Location = New System.Drawing.Point(17, 105)
    Me.lblClubList.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblClubList.Name = "lblClubList"
    Me.lblClubList.Size = New System.Drawing.Size(68, 17)
    Me.lblClubList.TabIndex = 2
    Me.lblClubList.Text = "Club List :"
    '
    'cmbClubList
    '
    Me.cmbClubList.ContextMenuStrip = Me.ContextMenuStrip1
    Me.cmbClubList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.cmbClubList.FormattingEnabled = True
    Me.cmbClubList.Location = New System.Drawing.Point(16, 124)
    Me.cmbClubList.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.cmbClubList.Name = "cmbClubList"
    Me.cmbClubList.Size = New System.Drawing.Size(404, 25)
    Me.cmbClubList.TabIndex = 3
    '
    'ContextMenuStrip1
    '
    Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
    Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
    '
    'lblInvoiceList
    '
    Me.lblInvoiceList.AutoSize = True
    Me.lblInvoiceList.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblInvoiceList.Location = New System.Drawing.Point(12, 175)
    Me.lblInvoiceList.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblInvoiceList.Name = "lblInvoiceList"
    Me.lblInvoiceList.Size = New System.Drawing.Size(209, 17)
    Me.lblInvoiceList.TabIndex = 4
    Me.lblInvoiceList.Text = "Select invoices you wish to send:"
    '
    'lblInvoice
    '
    Me.lblInvoice.AutoSize = True
    Me.lblInvoice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblInvoice.Location = New System.Drawing.Point(49, 220)
    Me.lblInvoice.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblInvoice.Name = "lblInvoice"
    Me.lblInvoice.Size = New System.Drawing.Size(52, 17)
    Me.lblInvoice.TabIndex = 5
    Me.lblInvoice.Text = "Invoice"
    '
    'lblCurrency
    '
    Me.lblCurrency.AutoSize = True
    Me.lblCurrency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblCurrency.Location = New System.Drawing.Point(141, 220)
    Me.lblCurrency.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblCurrency.Name = "lblCurrency"
    Me.lblCurrency.Size = New System.Drawing.Size(65, 17)
    Me.lblCurrency.TabIndex = 6
    Me.lblCurrency.Text = "Currency"
    '
    'lblFeeAmount
    '
    Me.lblFeeAmount.AutoSize = True
    Me.lblFeeAmount.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblFeeAmount.Location = New System.Drawing.Point(280, 220)
    Me.lblFeeAmount.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblFeeAmount.Name = "lblFeeAmount"
    Me.lblFeeAmount.Size = New System.Drawing.Size(82, 17)
    Me.lblFeeAmount.TabIndex = 7
    Me.lblFeeAmount.Text = "Fee Amount"
    '
    'lblStatus
    '
    Me.lblStatus.AutoSize = True
    Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblStatus.Location = New System.Drawing.Point(12, 446)
    Me.lblStatus.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
    Me.lblStatus.Name = "lblStatus"
    Me.lblStatus.Size = New System.Drawing.Size(0, 15)
    Me.lblStatus.TabIndex = 9
    Me.lblStatus.UseWaitCursor = True
    '
    'btnCancel
    '
    Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnCancel.Location = New System.Drawing.Point(355, 380)
    Me.btnCancel.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(67, 31)
    Me.btnCancel.TabIndex = 6
    Me.btnCancel.Text = "Cancel"
    Me.btnCancel.UseVisualStyleBackColor = True
    '
    'btnOk
    '
    Me.btnOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnOk.Location = New System.Drawing.Point(280, 380)
    Me.btnOk.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnOk.Name = "btnOk"
    Me.btnOk.Size = New System.Drawing.Size(67, 31)
    Me.btnOk.TabIndex = 5
    Me.btnOk.Text = "OK"
    Me.btnOk.UseVisualStyleBackColor = True
    '
    'btnAll
    '
    Me.btnAll.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.btnAll.Location = New System.Drawing.Point(205, 380)
    Me.btnAll.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.btnAll.Name = "btnAll"
    Me.btnAll.Size = New System.Drawing.Size(67, 31)
    Me.btnAll.TabIndex = 4
    Me.btnAll.Text = "All"
    Me.btnAll.UseVisualStyleBackColor = True
    '
    'lstInvoices
    '
    Me.lstInvoices.CheckBoxes = True
    Me.lstInvoices.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lstInvoices.FullRowSelect = True
    Me.lstInvoices.Location = New System.Drawing.Point(16, 240)
    Me.lstInvoices.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.lstInvoices.Name = "lstInvoices"
    Me.lstInvoices.Size = New System.Drawing.Size(404, 115)
    Me.lstInvoices.TabIndex = 10
    Me.lstInvoices.UseCompatibleStateImageBehavior = False
    Me.lstInvoices.View = System.Windows.Forms.View.Details
    '
    'txtStatus
    '
    Me.txtStatus.BackColor = System.Drawing.SystemColors.Control
    Me.txtStatus.BorderStyle = System.Windows.Forms.BorderStyle.None
    Me.txtStatus.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.txtStatus.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtStatus.Location = New System.Drawing.Point(9, 426)
    Me.txtStatus.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.txtStatus.Multiline = True
    Me.txtStatus.Name = "txtStatus"
    Me.txtStatus.Size = New System.Drawing.Size(412, 58)
    Me.txtStatus.TabIndex = 0
    Me.txtStatus.TabStop = False
    '
    'frmInvoiceList
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(437, 498)
    Me.Controls.Add(Me.txtStatus)
    Me.Controls.Add(Me.lstInvoices)
    Me.Controls.Add(Me.btnAll)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOk)
    Me.Controls.Add(Me.lblStatus)
    Me.Controls.Add(Me.lblFeeAmount)
    Me.Controls.Add(Me.lblCurrency)
    Me.Controls.Add(Me.lblInvoice)
    Me.Controls.Add(Me.lblInvoiceList)
    Me.Controls.Add(Me.cmbClubList)
    Me.Controls.Add(Me.lblClubList)
    Me.Controls.Add(Me.chkSend)
    Me.Controls.Add(Me.chkReceive)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmInvoiceList"
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "Invoices"
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents chkReceive As System.Windows.Forms.CheckBox
  Friend WithEvents chkSend As System.Windows.Forms.CheckBox
  Friend WithEvents lblClubList As System.Windows.Forms.Label
  Friend WithEvents cmbClubList As System.Windows.Forms.ComboBox
  Friend WithEvents lblInvoiceList As System.Windows.Forms.Label
  Friend WithEvents lblInvoice As System.Windows.Forms.Label
  Friend WithEvents lblCurrency As System.Windows.Forms.Label
  Friend WithEvents lblFeeAmount As System.Windows.Forms.Label
  Friend WithEvents lblStatus As System.Windows.Forms.Label
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnOk As System.Windows.Forms.Button
  Friend WithEvents btnAll As System.Windows.Forms.Button
  Friend WithEvents lstInvoices As System.Windows.Forms.ListView
  Friend WithEvents txtStatus As System.Windows.Forms.TextBox
  Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
End Class
