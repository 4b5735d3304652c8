<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmArchive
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmArchive))
        Me.lblArchivedInvoices = New System.Windows.Forms.Label()
        Me.lblInvoiceNumber = New System.Windows.Forms.Label()
        Me.lblClubRef = New System.Windows.Forms.Label()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.gpbxSearchBy = New System.Windows.Forms.GroupBox()
        Me.rbtClub = New System.Windows.Forms.RadioButton()
        Me.rbtReference = New System.Windows.Forms.RadioButton()
        Me.rbtVessel = New System.Windows.Forms.RadioButton()
        Me.rbtInvoiceNo = New System.Windows.Forms.RadioButton()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnPrintPreview = New System.Windows.Forms.Button()
        Me.btnRestore = New System.Windows.Forms.Button()
        Me.btnShowAll = New System.Windows.Forms.Button()
        Me.lvwArchivedInvoice = New System.Windows.Forms.ListView()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtInvoiceNo = New System.Windows.Forms.TextBox()
        Me.txtReferenceNo = New System.Windows.Forms.TextBox()
        Me.txtVesselName = New System.Windows.Forms.TextBox()
        Me.cmbClub = New System.Windows.Forms.ComboBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.btnFind = New System.Windows.Forms.Button()
        Me.lblSearch = New System.Windows.Forms.Label()
        Me.gpbxSearchBy.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblArchivedInvoices
        '
        Me.lblArchivedInvoices.AutoSize = True
        Me.lblArchivedInvoices.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblArchivedInvoices.Location = New System.Drawing.Point(12, 9)
        Me.lblArchivedInvoices.Name = "lblArchivedInvoices"
        Me.lblArchivedInvoices.Size = New System.Drawing.Size(124, 16)
        Me.lblArchivedInvoices.TabIndex = 0
        Me.lblArchivedInvoices.Text = "Archived Invoices"
        '
        'lblInvoiceNumber
        '
        Me.lblInvoiceNumber.AutoSize = True
        Me.lblInvoiceNumber.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvoiceNumber.Location = New System.Drawing.Point(41, 47)
        Me.lblInvoiceNumber.Name = "lblInvoiceNumber"
        Me.lblInvoiceNumber.Size = New System.Drawing.Size(93, 14)
        Me.lblInvoiceNumber.TabIndex = 1
        Me.lblInvoiceNumber.Text = "Invoice number"
        '
        'lblClubRef
        '
        Me.lblClubRef.AutoSize = True
        Me.lblClubRef.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClubRef.Location = New System.Drawing.Point(247, 47)
        Me.lblClubRef.Name = "lblClubRef"
        Me.lblClubRef.Size = New System.Drawing.Size(51, 14)
        Me.lblClubRef.TabIndex = 2
        Me.lblClubRef.Text = "Club ref"
        '
        'lblDescription
        '
        Me.lblDescription.AutoSize = True
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(457, 47)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(70, 14)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "Description"
        '
        'gpbxSearchBy
        '
        Me.gpbxSearchBy.Controls.Add(Me.rbtClub)
        Me.gpbxSearchBy.Controls.Add(Me.rbtReference)
        Me.gpbxSearchBy.Controls.Add(Me.rbtVessel)
        Me.gpbxSearchBy.Controls.Add(Me.rbtInvoiceNo)
        Me.gpbxSearchBy.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.gpbxSearchBy.Location = New System.Drawing.Point(664, 63)
        Me.gpbxSearchBy.Name = "gpbxSearchBy"
        Me.gpbxSearchBy.Size = New System.Drawing.Size(159, 132)
        Me.gpbxSearchBy.TabIndex = 5
        Me.gpbxSearchBy.TabStop = False
        Me.gpbxSearchBy.Text = "Search By :"
        '
        'rbtClub
        '
        Me.rbtClub.AutoSize = True
        Me.rbtClub.Location = New System.Drawing.Point(19, 98)
        Me.rbtClub.Name = "rbtClub"
        Me.rbtClub.Size = New System.Drawing.Size(55, 20)
        Me.rbtClub.TabIndex = 4
        Me.rbtClub.TabStop = True
        Me.rbtClub.Text = "Club"
        Me.rbtClub.UseVisualStyleBackColor = True
        '
        'rbtReference
        '
        Me.rbtReference.AutoSize = True
        Me.rbtReference.Location = New System.Drawing.Point(19, 75)
        Me.rbtReference.Name = "rbtReference"
        Me.rbtReference.Size = New System.Drawing.Size(91, 20)
        Me.rbtReference.TabIndex = 3
        Me.rbtReference.TabStop = True
        Me.rbtReference.Text = "Reference"
        Me.rbtReference.UseVisualStyleBackColor = True
        '
        'rbtVessel
        '
        Me.rbtVessel.AutoSize = True
        Me.rbtVessel.Location = New System.Drawing.Point(19, 52)
        Me.rbtVessel.Name = "rbtVessel"
        Me.rbtVessel.Size = New System.Drawing.Size(67, 20)
        Me.rbtVessel.TabIndex = 2
        Me.rbtVessel.TabStop = True
        Me.rbtVessel.Text = "Vessel"
        Me.rbtVessel.UseVisualStyleBackColor = True
        '
        'rbtInvoiceNo
        '
        Me.rbtInvoiceNo.AutoSize = True
        Me.rbtInvoiceNo.Location = New System.Drawing.Point(19, 29)
        Me.rbtInvoiceNo.Name = "rbtInvoiceNo"
        Me.rbtInvoiceNo.Size = New System.Drawing.Size(97, 20)
        Me.rbtInvoiceNo.TabIndex = 1
        Me.rbtInvoiceNo.TabStop = True
        Me.rbtInvoiceNo.Text = "Invoice No."
        Me.rbtInvoiceNo.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(741, 450)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(82, 22)
        Me.btnClose.TabIndex = 11
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnDelete
        '
        Me.btnDelete.Location = New System.Drawing.Point(653, 450)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(82, 22)
        Me.btnDelete.TabIndex = 10
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.UseVisualStyleBackColor = True
        '
        'btnPrintPreview
        '
        Me.btnPrintPreview.Location = New System.Drawing.Point(564, 450)
        Me.btnPrintPreview.Name = "btnPrintPreview"
        Me.btnPrintPreview.Size = New System.Drawing.Size(82, 22)
        Me.btnPrintPreview.TabIndex = 9
        Me.btnPrintPreview.Text = "Print Preview"
        Me.btnPrintPreview.UseVisualStyleBackColor = True
        '
        'btnRestore
        '
        Me.btnRestore.Location = New System.Drawing.Point(476, 450)
        Me.btnRestore.Name = "btnRestore"
        Me.btnRestore.Size = New System.Drawing.Size(82, 22)
        Me.btnRestore.TabIndex = 8
        Me.btnRestore.Text = "Restore"
        Me.btnRestore.UseVisualStyleBackColor = True
        '
        'btnShowAll
        '
        Me.btnShowAll.Location = New System.Drawing.Point(741, 322)
        Me.btnShowAll.Name = "btnShowAll"
        Me.btnShowAll.Size = New System.Drawing.Size(82, 22)
        Me.btnShowAll.TabIndex = 7
        Me.btnShowAll.Text = "Show all"
        Me.btnShowAll.UseVisualStyleBackColor = True
        '
        'lvwArchivedInvoice
        '
        Me.lvwArchivedInvoice.CheckBoxes = True
        Me.lvwArchivedInvoice.FullRowSelect = True
        Me.lvwArchivedInvoice.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.lvwArchivedInvoice.Location = New System.Drawing.Point(15, 63)
        Me.lvwArchivedInvoice.Name = "lvwArchivedInvoice"
        Me.lvwArchivedInvoice.Size = New System.Drawing.Size(643, 349)
        Me.lvwArchivedInvoice.TabIndex = 12
        Me.lvwArchivedInvoice.UseCompatibleStateImageBehavior = False
        Me.lvwArchivedInvoice.View = System.Windows.Forms.View.Details
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtInvoiceNo)
        Me.GroupBox1.Controls.Add(Me.txtReferenceNo)
        Me.GroupBox1.Controls.Add(Me.txtVesselName)
        Me.GroupBox1.Controls.Add(Me.cmbClub)
        Me.GroupBox1.Controls.Add(Me.btnFind)
        Me.GroupBox1.Controls.Add(Me.lblSearch)
        Me.GroupBox1.Location = New System.Drawing.Point(664, 201)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(159, 94)
        Me.GroupBox1.TabIndex = 13
        Me.GroupBox1.TabStop = False
        '
        'txtInvoiceNo
        '
        Me.txtInvoiceNo.Location = New System.Drawing.Point(4, 38)
        Me.txtInvoiceNo.MaxLength = 50
        Me.txtInvoiceNo.Name = "txtInvoiceNo"
        Me.txtInvoiceNo.Size = New System.Drawing.Size(151, 20)
        Me.txtInvoiceNo.TabIndex = 14
        '
        'txtReferenceNo
        '
        Me.txtReferenceNo.Location = New System.Drawing.Point(4, 38)
        Me.txtReferenceNo.MaxLength = 50
        Me.txtReferenceNo.Name = "txtReferenceNo"
        Me.txtReferenceNo.Size = New System.Drawing.Size(151, 20)
        Me.txtReferenceNo.TabIndex = 15
        '
        'txtVesselName
        '
        Me.txtVesselName.Location = New System.Drawing.Point(4, 38)
        Me.txtVesselName.MaxLength = 50
        Me.txtVesselName.Name = "txtVesselName"
        Me.txtVesselName.Size = New System.Drawing.Size(151, 20)
        Me.txtVesselName.TabIndex = 16
        '
        'cmbClub
        '
        Me.cmbClub.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cmbClub.FormattingEnabled = True
        Me.cmbClub.Location = New System.Drawing.Point(4, 37)
        Me.cmbClub.Name = "cmbClub"
        Me.cmbClub.Size = New System.Drawing.Size(151, 21)
        Me.cmbClub.TabIndex = 5
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'btnFind
        '
        Me.btnFind.BackColor = System.Drawing.SystemColors.Control
        Me.btnFind.Location = New System.Drawing.Point(83, 63)
        Me.btnFind.Name = "btnFind"
        Me.btnFind.Size = New System.Drawing.Size(65, 25)
        Me.btnFind.TabIndex = 6
        Me.btnFind.Text = "Find"
        Me.btnFind.UseVisualStyleBackColor = False
        '
        'lblSearch
        '
        Me.lblSearch.AutoSize = True
        Me.lblSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.Location = New System.Drawing.Point(6, 20)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.Size = New System.Drawing.Size(0, 13)
        Me.lblSearch.TabIndex = 7
        '
        'frmArchive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 484)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lvwArchivedInvoice)
        Me.Controls.Add(Me.btnShowAll)
        Me.Controls.Add(Me.btnPrintPreview)
        Me.Controls.Add(Me.btnRestore)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnDelete)
        Me.Controls.Add(Me.gpbxSearchBy)
        Me.Controls.Add(Me.lblDescription)
        Me.Controls.Add(Me.lblClubRef)
        Me.Controls.Add(Me.lblInvoiceNumber)
        Me.Controls.Add(Me.lblArchivedInvoices)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmArchive"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Archived Invoices"
        Me.gpbxSearchBy.ResumeLayout(False)
        Me.gpbxSearchBy.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblArchivedInvoices As System.Windows.Forms.Label
    Friend WithEvents lblInvoiceNumber As System.Windows.Forms.Label
    Friend WithEvents lblClubRef As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents gpbxSearchBy As System.Windows.Forms.GroupBox
    Friend WithEvents rbtClub As System.Windows.Forms.RadioButton
    Friend WithEvents rbtReference As System.Windows.Forms.RadioButton
    Friend WithEvents rbtVessel As System.Windows.Forms.RadioButton
    Friend WithEvents rbtInvoiceNo As System.Windows.Forms.RadioButton
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnPrintPreview As System.Windows.Forms.Button
    Friend WithEvents btnRestore As System.Windows.Forms.Button
    Friend WithEvents btnShowAll As System.Windows.Forms.Button
    Friend WithEvents lvwArchivedInvoice As System.Windows.Forms.ListView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblSearch As System.Windows.Forms.Label
    Friend WithEvents cmbClub As System.Windows.Forms.ComboBox
    Friend WithEvents btnFind As System.Windows.Forms.Button
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents txtInvoiceNo As System.Windows.Forms.TextBox
    Friend WithEvents txtReferenceNo As System.Windows.Forms.TextBox
    Friend WithEvents txtVesselName As System.Windows.Forms.TextBox
End Class
