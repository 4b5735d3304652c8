<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMemberAddress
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMemberAddress))
        Me.lblVATNumber = New System.Windows.Forms.Label
        Me.cmbTo = New System.Windows.Forms.ComboBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.lblAddress = New System.Windows.Forms.Label
        Me.lblTo = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.txtAddress = New System.Windows.Forms.TextBox
        Me.txtAddressLineOne = New System.Windows.Forms.TextBox
        Me.txtAddressLineTwo = New System.Windows.Forms.TextBox
        Me.txtAddressLineThree = New System.Windows.Forms.TextBox
        Me.txtVatNumber = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblVATNumber
        '
        Me.lblVATNumber.AutoSize = True
        Me.lblVATNumber.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVATNumber.Location = New System.Drawing.Point(4, 156)
        Me.lblVATNumber.Name = "lblVATNumber"
        Me.lblVATNumber.Size = New System.Drawing.Size(73, 13)
        Me.lblVATNumber.TabIndex = 16
        Me.lblVATNumber.Text = "VAT Number :"
        '
        'cmbTo
        '
        Me.cmbTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbTo.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cmbTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTo.FormattingEnabled = True
        Me.cmbTo.ItemHeight = 13
        Me.cmbTo.Location = New System.Drawing.Point(84, 12)
        Me.cmbTo.Name = "cmbTo"
        Me.cmbTo.Size = New System.Drawing.Size(203, 21)
        Me.cmbTo.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'lblAddress
        '
        Me.lblAddress.AutoSize = True
        Me.lblAddress.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAddress.Location = New System.Drawing.Point(27, 44)
        Me.lblAddress.Name = "lblAddress"
        Me.lblAddress.Size = New System.Drawing.Size(53, 13)
        Me.lblAddress.TabIndex = 18
        Me.lblAddress.Text = "Address :"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.Location = New System.Drawing.Point(52, 15)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(26, 13)
        Me.lblTo.TabIndex = 19
        Me.lblTo.Text = "To :"
        '
        'btnCancel
        '
        Me.btnCancel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(207, 185)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 25)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOk.Location = New System.Drawing.Point(123, 185)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 25)
        Me.btnOk.TabIndex = 7
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'txtAddress
        '
        Me.txtAddress.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAddress.Location = New System.Drawing.Point(84, 39)
        Me.txtAddress.MaxLength = 50
        Me.txtAddress.Name = "txtAddress"
        Me.txtAddress.Size = New System.Drawing.Size(201, 21)
        Me.txtAddress.TabIndex = 2
        '
        'txtAddressLineOne
        '
        Me.txtAddressLineOne.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAddressLineOne.Location = New System.Drawing.Point(84, 68)
        Me.txtAddressLineOne.MaxLength = 50
        Me.txtAddressLineOne.Name = "txtAddressLineOne"
        Me.txtAddressLineOne.Size = New System.Drawing.Size(201, 21)
        Me.txtAddressLineOne.TabIndex = 3
        '
        'txtAddressLineTwo
        '
        Me.txtAddressLineTwo.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAddressLineTwo.Location = New System.Drawing.Point(84, 97)
        Me.txtAddressLineTwo.MaxLength = 50
        Me.txtAddressLineTwo.Name = "txtAddressLineTwo"
        Me.txtAddressLineTwo.Size = New System.Drawing.Size(201, 21)
        Me.txtAddressLineTwo.TabIndex = 4
        '
        'txtAddressLineThree
        '
        Me.txtAddressLineThree.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtAddressLineThree.Location = New System.Drawing.Point(84, 126)
        Me.txtAddressLineThree.MaxLength = 50
        Me.txtAddressLineThree.Name = "txtAddressLineThree"
        Me.txtAddressLineThree.Size = New System.Drawing.Size(201, 21)
        Me.txtAddressLineThree.TabIndex = 5
        '
        'txtVatNumber
        '
        Me.txtVatNumber.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtVatNumber.Location = New System.Drawing.Point(84, 153)
        Me.txtVatNumber.MaxLength = 50
        Me.txtVatNumber.Name = "txtVatNumber"
        Me.txtVatNumber.Size = New System.Drawing.Size(201, 21)
        Me.txtVatNumber.TabIndex = 6
        '
        'frmMemberAddress
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(295, 213)
        Me.Controls.Add(Me.txtVatNumber)
        Me.Controls.Add(Me.txtAddressLineThree)
        Me.Controls.Add(Me.txtAddressLineTwo)
        Me.Controls.Add(Me.txtAddressLineOne)
        Me.Controls.Add(Me.txtAddress)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblTo)
        Me.Controls.Add(Me.lblAddress)
        Me.Controls.Add(Me.cmbTo)
        Me.Controls.Add(Me.lblVATNumber)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMemberAddress"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Invoice To"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblVATNumber As System.Windows.Forms.Label
    Friend WithEvents cmbTo As System.Windows.Forms.ComboBox
    Friend WithEvents lblAddress As System.Windows.Forms.Label
    Friend WithEvents lblTo As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtAddress As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressLineOne As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressLineTwo As System.Windows.Forms.TextBox
    Friend WithEvents txtAddressLineThree As System.Windows.Forms.TextBox
    Friend WithEvents txtVatNumber As System.Windows.Forms.TextBox
End Class
