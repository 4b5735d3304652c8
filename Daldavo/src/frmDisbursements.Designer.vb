<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDisbursements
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDisbursements))
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.lblType = New System.Windows.Forms.Label()
        Me.lblGAmount = New System.Windows.Forms.Label()
        Me.txtGAmount = New System.Windows.Forms.TextBox()
        Me.lblComments = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.lblCharacters = New System.Windows.Forms.Label()
        Me.lblChararcterLength = New System.Windows.Forms.Label()
        Me.txtEdit = New System.Windows.Forms.TextBox()
        Me.txtCurrentInvoiceFilePath = New System.Windows.Forms.TextBox()
        Me.txtComments = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'cmbType
        '
        Me.cmbType.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbType.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cmbType.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Location = New System.Drawing.Point(138, 40)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(199, 21)
        Me.cmbType.TabIndex = 1
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'lblType
        '
        Me.lblType.AutoSize = True
        Me.lblType.Location = New System.Drawing.Point(95, 43)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(37, 13)
        Me.lblType.TabIndex = 1
        Me.lblType.Text = "Type :"
        '
        'lblGAmount
        '
        Me.lblGAmount.AutoSize = True
        Me.lblGAmount.Location = New System.Drawing.Point(53, 72)
        Me.lblGAmount.Name = "lblGAmount"
        Me.lblGAmount.Size = New System.Drawing.Size(79, 13)
        Me.lblGAmount.TabIndex = 2
        Me.lblGAmount.Text = "Gross Amount :"
        '
        'txtGAmount
        '
        Me.txtGAmount.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtGAmount.Location = New System.Drawing.Point(138, 69)
        Me.txtGAmount.MaxLength = 12
        Me.txtGAmount.Name = "txtGAmount"
        Me.txtGAmount.Size = New System.Drawing.Size(199, 20)
        Me.txtGAmount.TabIndex = 2
        Me.txtGAmount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblComments
        '
        Me.lblComments.AutoSize = True
        Me.lblComments.Location = New System.Drawing.Point(70, 101)
        Me.lblComments.Name = "lblComments"
        Me.lblComments.Size = New System.Drawing.Size(62, 13)
        Me.lblComments.TabIndex = 4
        Me.lblComments.Text = "Comments :"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(366, 217)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 25)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(282, 217)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(78, 25)
        Me.btnOk.TabIndex = 4
        Me.btnOk.Text = "OK"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'lblCharacters
        '
        Me.lblCharacters.AutoSize = True
        Me.lblCharacters.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCharacters.Location = New System.Drawing.Point(67, 206)
        Me.lblCharacters.Name = "lblCharacters"
        Me.lblCharacters.Size = New System.Drawing.Size(67, 13)
        Me.lblCharacters.TabIndex = 24
        Me.lblCharacters.Text = "Characters :"
        '
        'lblChararcterLength
        '
        Me.lblChararcterLength.AutoSize = True
        Me.lblChararcterLength.Location = New System.Drawing.Point(138, 206)
        Me.lblChararcterLength.Name = "lblChararcterLength"
        Me.lblChararcterLength.Size = New System.Drawing.Size(0, 13)
        Me.lblChararcterLength.TabIndex = 25
        '
        'txtEdit
        '
        Me.txtEdit.Location = New System.Drawing.Point(390, 36)
        Me.txtEdit.Name = "txtEdit"
        Me.txtEdit.Size = New System.Drawing.Size(42, 20)
        Me.txtEdit.TabIndex = 26
        Me.txtEdit.Visible = False
        '
        'txtCurrentInvoiceFilePath
        '
        Me.txtCurrentInvoiceFilePath.Location = New System.Drawing.Point(7, 174)
        Me.txtCurrentInvoiceFilePath.Name = "txtCurrentInvoiceFilePath"
        Me.txtCurrentInvoiceFilePath.Size = New System.Drawing.Size(16, 20)
        Me.txtCurrentInvoiceFilePath.TabIndex = 27
        Me.txtCurrentInvoiceFilePath.Visible = False
        '
        'txtComments
        '
        Me.txtComments.Location = New System.Drawing.Point(138, 98)
        Me.txtComments.MaxLength = 600
        Me.txtComments.Multiline = True
        Me.txtComments.Name = "txtComments"
        Me.txtComments.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtComments.Size = New System.Drawing.Size(306, 102)
        Me.txtComments.TabIndex = 3
        '
        'frmDisbursements
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 266)
        Me.Controls.Add(Me.txtComments)
        Me.Controls.Add(Me.txtCurrentInvoiceFilePath)
        Me.Controls.Add(Me.txtEdit)
        Me.Controls.Add(Me.lblChararcterLength)
        Me.Controls.Add(Me.lblCharacters)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblComments)
        Me.Controls.Add(Me.txtGAmount)
        Me.Controls.Add(Me.lblGAmount)
        Me.Controls.Add(Me.lblType)
        Me.Controls.Add(Me.cmbType)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDisbursements"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disbursements"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblGAmount As System.Windows.Forms.Label
    Friend WithEvents txtGAmount As System.Windows.Forms.TextBox
    Friend WithEvents lblComments As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents lblCharacters As System.Windows.Forms.Label
    Friend WithEvents lblChararcterLength As System.Windows.Forms.Label
    Friend WithEvents txtEdit As System.Windows.Forms.TextBox
    Friend WithEvents txtCurrentInvoiceFilePath As System.Windows.Forms.TextBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtComments As System.Windows.Forms.TextBox
End Class
