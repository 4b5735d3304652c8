<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImport))
        Me.lblLedesFile = New System.Windows.Forms.Label
        Me.lblInvoiceCurrency = New System.Windows.Forms.Label
        Me.cmbInvoiceCurrency = New System.Windows.Forms.ComboBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnLedesFile = New System.Windows.Forms.Button
        Me.ofdgfile = New System.Windows.Forms.OpenFileDialog
        Me.ofdgfolder = New System.Windows.Forms.FolderBrowserDialog
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.rbtCsv = New System.Windows.Forms.RadioButton
        Me.rbtXml = New System.Windows.Forms.RadioButton
        Me.txtLedesFile = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'lblLedesFile
        '
        Me.lblLedesFile.AutoSize = True
        Me.lblLedesFile.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblLedesFile.Location = New System.Drawing.Point(10, 34)
        Me.lblLedesFile.Name = "lblLedesFile"
        Me.lblLedesFile.Size = New System.Drawing.Size(61, 13)
        Me.lblLedesFile.TabIndex = 0
        Me.lblLedesFile.Text = "Ledes File :"
        '
        'lblInvoiceCurrency
        '
        Me.lblInvoiceCurrency.AutoSize = True
        Me.lblInvoiceCurrency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceCurrency.Location = New System.Drawing.Point(10, 61)
        Me.lblInvoiceCurrency.Name = "lblInvoiceCurrency"
        Me.lblInvoiceCurrency.Size = New System.Drawing.Size(96, 13)
        Me.lblInvoiceCurrency.TabIndex = 4
        Me.lblInvoiceCurrency.Text = "Invoice Currency :"
        '
        'cmbInvoiceCurrency
        '
        Me.cmbInvoiceCurrency.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cmbInvoiceCurrency.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvoiceCurrency.ItemHeight = 13
        Me.cmbInvoiceCurrency.Location = New System.Drawing.Point(109, 56)
        Me.cmbInvoiceCurrency.Name = "cmbInvoiceCurrency"
        Me.cmbInvoiceCurrency.Size = New System.Drawing.Size(195, 21)
        Me.cmbInvoiceCurrency.TabIndex = 5
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'btnLedesFile
        '
        Me.btnLedesFile.Location = New System.Drawing.Point(406, 27)
        Me.btnLedesFile.Name = "btnLedesFile"
        Me.btnLedesFile.Size = New System.Drawing.Size(78, 25)
        Me.btnLedesFile.TabIndex = 4
        Me.btnLedesFile.Text = "Browse"
        Me.btnLedesFile.UseVisualStyleBackColor = True
        '
        'ofdgfile
        '
        Me.ofdgfile.FileName = "OpenFileDialog1"
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(337, 100)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(78, 25)
        Me.btnImport.TabIndex = 6
        Me.btnImport.Text = "Import"
        Me.btnImport.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(421, 100)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(78, 25)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'rbtCsv
        '
        Me.rbtCsv.AutoSize = True
        Me.rbtCsv.Checked = True
        Me.rbtCsv.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtCsv.Location = New System.Drawing.Point(109, 7)
        Me.rbtCsv.Name = "rbtCsv"
        Me.rbtCsv.Size = New System.Drawing.Size(114, 17)
        Me.rbtCsv.TabIndex = 1
        Me.rbtCsv.TabStop = True
        Me.rbtCsv.Text = "LEDES 98B or 98BI"
        Me.rbtCsv.UseVisualStyleBackColor = True
        '
        'rbtXml
        '
        Me.rbtXml.AutoSize = True
        Me.rbtXml.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbtXml.Location = New System.Drawing.Point(264, 7)
        Me.rbtXml.Name = "rbtXml"
        Me.rbtXml.Size = New System.Drawing.Size(82, 17)
        Me.rbtXml.TabIndex = 2
        Me.rbtXml.Text = "LEDES 2000"
        Me.rbtXml.UseVisualStyleBackColor = True
        '
        'txtLedesFile
        '
        Me.txtLedesFile.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.txtLedesFile.Location = New System.Drawing.Point(109, 30)
        Me.txtLedesFile.Name = "txtLedesFile"
        Me.txtLedesFile.Size = New System.Drawing.Size(285, 21)
        Me.txtLedesFile.TabIndex = 3
        '
        'frmImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(506, 133)
        Me.Controls.Add(Me.txtLedesFile)
        Me.Controls.Add(Me.rbtXml)
        Me.Controls.Add(Me.rbtCsv)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.btnLedesFile)
        Me.Controls.Add(Me.cmbInvoiceCurrency)
        Me.Controls.Add(Me.lblInvoiceCurrency)
        Me.Controls.Add(Me.lblLedesFile)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ledes Data Import"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblLedesFile As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceCurrency As System.Windows.Forms.Label
    Friend WithEvents cmbInvoiceCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents btnLedesFile As System.Windows.Forms.Button
    Friend WithEvents ofdgfile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ofdgfolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbtCsv As System.Windows.Forms.RadioButton
    Friend WithEvents rbtXml As System.Windows.Forms.RadioButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtLedesFile As System.Windows.Forms.TextBox
End Class
