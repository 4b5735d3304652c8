<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddFees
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddFees))
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblDateFormat = New System.Windows.Forms.Label
        Me.cmbContractor = New System.Windows.Forms.ComboBox
        Me.lblContractor = New System.Windows.Forms.Label
        Me.cmbUnitOfMeasure = New System.Windows.Forms.ComboBox
        Me.lblUnitofMeasure = New System.Windows.Forms.Label
        Me.lblUnitCost = New System.Windows.Forms.Label
        Me.lblQuantity = New System.Windows.Forms.Label
        Me.txtFeeAmount = New System.Windows.Forms.TextBox
        Me.lblFeeAmount = New System.Windows.Forms.Label
        Me.lblWorkPerformed = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.lblChararcterLength = New System.Windows.Forms.Label
        Me.Characters = New System.Windows.Forms.Label
        Me.txtEdit = New System.Windows.Forms.TextBox
        Me.txtCurrentInvoiceFilePath = New System.Windows.Forms.TextBox
        Me.txtQuantity = New System.Windows.Forms.TextBox
        Me.txtUnitCost = New System.Windows.Forms.TextBox
        Me.txtDate = New System.Windows.Forms.TextBox
        Me.txtWorkPerformed = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblDate
        '
        Me.lblDate.AutoSize = True
        Me.lblDate.Location = New System.Drawing.Point(73, 27)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(36, 13)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Date :"
        '
        'lblDateFormat
        '
        Me.lblDateFormat.AutoSize = True
        Me.lblDateFormat.Location = New System.Drawing.Point(231, 26)
        Me.lblDateFormat.Name = "lblDateFormat"
        Me.lblDateFormat.Size = New System.Drawing.Size(0, 13)
        Me.lblDateFormat.TabIndex = 2
        '
        'cmbContractor
        '
        Me.cmbContractor.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbContractor.FormattingEnabled = True
        Me.cmbContractor.Location = New System.Drawing.Point(112, 49)
        Me.cmbContractor.Name = "cmbContractor"
        Me.cmbContractor.Size = New System.Drawing.Size(172, 21)
        Me.cmbContractor.TabIndex = 2
        '
        'lblContractor
        '
        Me.lblContractor.AutoSize = True
        Me.lblContractor.Location = New System.Drawing.Point(47, 54)
        Me.lblContractor.Name = "lblContractor"
        Me.lblContractor.Size = New System.Drawing.Size(62, 13)
        Me.lblContractor.TabIndex = 4
        Me.lblContractor.Text = "Contractor :"
        '
        'cmbUnitOfMeasure
        '
        Me.cmbUnitOfMeasure.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbUnitOfMeasure.FormattingEnabled = True
        Me.cmbUnitOfMeasure.Location = New System.Drawing.Point(112, 76)
        Me.cmbUnitOfMeasure.Name = "cmbUnitOfMeasure"
        Me.cmbUnitOfMeasure.Size = New System.Drawing.Size(113, 21)
        Me.cmbUnitOfMeasure.TabIndex = 3
        '
        'lblUnitofMeasure
        '
        Me.lblUnitofMeasure.AutoSize = True
        Me.lblUnitofMeasure.Location = New System.Drawing.Point(21, 82)
        Me.lblUnitofMeasure.Name = "lblUnitofMeasure"
        Me.lblUnitofMeasure.Size = New System.Drawing.Size(88, 13)
        Me.lblUnitofMeasure.TabIndex = 6
        Me.lblUnitofMeasure.Text = "Unit of Measure :"
        '
        'lblUnitCost
        '
        Me.lblUnitCost.AutoSize = True
        Me.lblUnitCost.Location = New System.Drawing.Point(53, 107)
        Me.lblUnitCost.Name = "lblUnitCost"
        Me.lblUnitCost.Size = New System.Drawing.Size(56, 13)
        Me.lblUnitCost.TabIndex = 8
        Me.lblUnitCost.Text = "Unit Cost :"
        '
        'lblQuantity
        '
        Me.lblQuantity.AutoSize = True
        Me.lblQuantity.Location = New System.Drawing.Point(57, 135)
        Me.lblQuantity.Name = "lblQuantity"
        Me.lblQuantity.Size = New System.Drawing.Size(52, 13)
        Me.lblQuantity.TabIndex = 10
        Me.lblQuantity.Text = "Quantity :"
        '
        'txtFeeAmount
        '
        Me.txtFeeAmount.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.txtFeeAmount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtFeeAmount.Location = New System.Drawing.Point(112, 158)
        Me.txtFeeAmount.MaxLength = 13
        Me.txtFeeAmount.Name = "txtFeeAmount"
        Me.txtFeeAmount.ReadOnly = True
        Me.txtFeeAmount.Size = New System.Drawing.Size(78, 20)
        Me.txtFeeAmount.TabIndex = 16
        Me.txtFeeAmount.TabStop = False
        Me.txtFeeAmount.Text = "0"
        Me.txtFeeAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFeeAmount
        '
        Me.lblFeeAmount.AutoSize = True
        Me.lblFeeAmount.Location = New System.Drawing.Point(39, 161)
        Me.lblFeeAmount.Name = "lblFeeAmount"
        Me.lblFeeAmount.Size = New System.Drawing.Size(70, 13)
        Me.lblFeeAmount.TabIndex = 12
        Me.lblFeeAmount.Text = "Fee Amount :"
        '
        'lblWorkPerformed
        '
        Me.lblWorkPerformed.AutoSize = True
        Me.lblWorkPerformed.Location = New System.Drawing.Point(19, 202)
        Me.lblWorkPerformed.Name = "lblWorkPerformed"
        Me.lblWorkPerformed.Size = New System.Drawing.Size(90, 13)
        Me.lblWorkPerformed.TabIndex = 14
        Me.lblWorkPerformed.Text = "Work Performed :"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(430, 257)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 25)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(346, 257)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 25)
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblChararcterLength
        '
        Me.lblChararcterLength.AutoSize = True
        Me.lblChararcterLength.Location = New System.Drawing.Point(109, 244)
        Me.lblChararcterLength.Name = "lblChararcterLength"
        Me.lblChararcterLength.Size = New System.Drawing.Size(0, 13)
        Me.lblChararcterLength.TabIndex = 27
        '
        'Characters
        '
        Me.Characters.AutoSize = True
        Me.Characters.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Characters.Location = New System.Drawing.Point(42, 244)
        Me.Characters.Name = "Characters"
        Me.Characters.Size = New System.Drawing.Size(67, 13)
        Me.Characters.TabIndex = 26
        Me.Characters.Text = "Characters :"
        '
        'txtEdit
        '
        Me.txtEdit.Location = New System.Drawing.Point(-6, 256)
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(41, 20)
        Me.txtEdit.TabIndex = 28
        Me.txtEdit.Visible = False
        '
        'txtCurrentInvoiceFilePath
        '
        Me.txtCurrentInvoiceFilePath.Location = New System.Drawing.Point(4, 236)
        Me.txtCurrentInvoiceFilePath.Name = "txtCurrentInvoiceFilePath"
        Me.txtCurrentInvoiceFilePath.Size = New System.Drawing.Size(15, 20)
        Me.txtCurrentInvoiceFilePath.TabIndex = 29
        Me.txtCurrentInvoiceFilePath.Visible = False
        '
        'txtQuantity
        '
        Me.txtQuantity.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtQuantity.Location = New System.Drawing.Point(112, 131)
        Me.txtQuantity.MaxLength = 14
        Me.txtQuantity.Name = "txtQuantity"
        Me.txtQuantity.Size = New System.Drawing.Size(78, 20)
        Me.txtQuantity.TabIndex = 5
        Me.txtQuantity.Text = "0"
        Me.txtQuantity.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtUnitCost
        '
        Me.txtUnitCost.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtUnitCost.Location = New System.Drawing.Point(112, 103)
        Me.txtUnitCost.MaxLength = 14
        Me.txtUnitCost.Name = "txtUnitCost"
        Me.txtUnitCost.Size = New System.Drawing.Size(78, 20)
        Me.txtUnitCost.TabIndex = 4
        Me.txtUnitCost.Text = "0"
        Me.txtUnitCost.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDate.Location = New System.Drawing.Point(112, 23)
        Me.txtDate.MaxLength = 10
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(113, 20)
        Me.txtDate.TabIndex = 1
        '
        'txtWorkPerformed
        '
        Me.txtWorkPerformed.Location = New System.Drawing.Point(112, 182)
        Me.txtWorkPerformed.MaxLength = 600
        Me.txtWorkPerformed.Multiline = True
        Me.txtWorkPerformed.Name = "txtWorkPerformed"
        Me.txtWorkPerformed.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtWorkPerformed.Size = New System.Drawing.Size(396, 56)
        Me.txtWorkPerformed.TabIndex = 6
        '
        'frmAddFees
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 290)
        Me.Controls.Add(Me.txtWorkPerformed)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtUnitCost)
        Me.Controls.Add(Me.txtQuantity)
        Me.Controls.Add(Me.txtCurrentInvoiceFilePath)
        Me.Controls.Add(Me.txtEdit)
        Me.Controls.Add(Me.lblChararcterLength)
        Me.Controls.Add(Me.Characters)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblWorkPerformed)
        Me.Controls.Add(Me.lblFeeAmount)
        Me.Controls.Add(Me.txtFeeAmount)
        Me.Controls.Add(Me.lblQuantity)
        Me.Controls.Add(Me.lblUnitCost)
        Me.Controls.Add(Me.lblUnitofMeasure)
        Me.Controls.Add(Me.cmbUnitOfMeasure)
        Me.Controls.Add(Me.lblContractor)
        Me.Controls.Add(Me.cmbContractor)
        Me.Controls.Add(Me.lblDateFormat)
        Me.Controls.Add(Me.lblDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAddFees"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Payments"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents lblDateFormat As System.Windows.Forms.Label
    Friend WithEvents cmbContractor As System.Windows.Forms.ComboBox
    Friend WithEvents lblContractor As System.Windows.Forms.Label
    Friend WithEvents cmbUnitOfMeasure As System.Windows.Forms.ComboBox
    Friend WithEvents lblUnitofMeasure As System.Windows.Forms.Label
    Friend WithEvents lblUnitCost As System.Windows.Forms.Label
    Friend WithEvents lblQuantity As System.Windows.Forms.Label
    Friend WithEvents txtFeeAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblFeeAmount As System.Windows.Forms.Label
    Friend WithEvents lblWorkPerformed As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblChararcterLength As System.Windows.Forms.Label
    Friend WithEvents Characters As System.Windows.Forms.Label
    Friend WithEvents txtEdit As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrentInvoiceFilePath As System.Windows.Forms.TextBox
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents txtUnitCost As System.Windows.Forms.TextBox
    Friend WithEvents txtDate As System.Windows.Forms.TextBox
    Friend WithEvents txtWorkPerformed As System.Windows.Forms.TextBox
End Class
