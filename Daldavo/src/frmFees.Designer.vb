Partial Class frmFees
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFees))
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.TabFee = New System.Windows.Forms.TabControl
        Me.tabGeneralInfo = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtDescription = New System.Windows.Forms.TextBox
        Me.txtIncPlace = New System.Windows.Forms.TextBox
        Me.txtVoyageNumber = New System.Windows.Forms.TextBox
        Me.txtIncDate = New System.Windows.Forms.TextBox
        Me.txtVesselName = New System.Windows.Forms.TextBox
        Me.lblDescription = New System.Windows.Forms.Label
        Me.lblIncidentDate = New System.Windows.Forms.Label
        Me.lblPlaceOfIncident = New System.Windows.Forms.Label
        Me.lblVoyageNumber = New System.Windows.Forms.Label
        Me.lblAnd = New System.Windows.Forms.Label
        Me.lblVesselName = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtTo = New System.Windows.Forms.TextBox
        Me.txtPeriodCovered = New System.Windows.Forms.TextBox
        Me.txtInvoiceNumber = New System.Windows.Forms.TextBox
        Me.txtDate = New System.Windows.Forms.TextBox
        Me.lblPeriodCovered = New System.Windows.Forms.Label
        Me.lblDate = New System.Windows.Forms.Label
        Me.lblInvNumber = New System.Windows.Forms.Label
        Me.lblTo = New System.Windows.Forms.Label
        Me.GbxInvoiceFrom = New System.Windows.Forms.GroupBox
        Me.txtInvFromReference = New System.Windows.Forms.TextBox
        Me.txtInvFromEmail = New System.Windows.Forms.TextBox
        Me.txtInvFromFax = New System.Windows.Forms.TextBox
        Me.txtInvFromTel = New System.Windows.Forms.TextBox
        Me.txtInvFromAddressLine4 = New System.Windows.Forms.TextBox
        Me.txtInvFromAddressLine3 = New System.Windows.Forms.TextBox
        Me.txtInvFromAddressLine2 = New System.Windows.Forms.TextBox
        Me.txtInvFromAddressLine1 = New System.Windows.Forms.TextBox
        Me.lblInvFromReference = New System.Windows.Forms.Label
        Me.lblInvFromEmail = New System.Windows.Forms.Label
        Me.lblInvFromContact = New System.Windows.Forms.Label
        Me.lblInvFromFax = New System.Windows.Forms.Label
        Me.lblInvFromTel = New System.Windows.Forms.Label
        Me.lblInvFromAddress = New System.Windows.Forms.Label
        Me.lblInvFromName = New System.Windows.Forms.Label
        Me.cmbInvFromContactName = New System.Windows.Forms.ComboBox
        Me.cmbInvFromName = New System.Windows.Forms.ComboBox
        Me.GbxInvoiceTo = New System.Windows.Forms.GroupBox
        Me.txtInvToClubRef = New System.Windows.Forms.TextBox
        Me.txtInvToEmail = New System.Windows.Forms.TextBox
        Me.txtInvToAddressLine4 = New System.Windows.Forms.TextBox
        Me.txtInvToAddressLine3 = New System.Windows.Forms.TextBox
        Me.txtInvToAddressLine2 = New System.Windows.Forms.TextBox
        Me.txtInvToAddressLine1 = New System.Windows.Forms.TextBox
        Me.txtIDHidden = New System.Windows.Forms.TextBox
        Me.btnAddress = New System.Windows.Forms.Button
        Me.chkFinalInvoice = New System.Windows.Forms.CheckBox
        Me.chkName = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblInvToAddress = New System.Windows.Forms.Label
        Me.lblInvToName = New System.Windows.Forms.Label
        Me.lblInvTo = New System.Windows.Forms.Label
        Me.cmbInvToContactName = New System.Windows.Forms.ComboBox
        Me.cmbInvToName = New System.Windows.Forms.ComboBox
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.cmbInvTo = New System.Windows.Forms.ComboBox
        Me.tabPayeeDetails = New System.Windows.Forms.TabPage
        Me.Label15 = New System.Windows.Forms.Label
        Me.cmbInvCurrency = New System.Windows.Forms.ComboBox
        Me.GbxRemittIns = New System.Windows.Forms.GroupBox
        Me.txtRemitSwift = New System.Windows.Forms.TextBox
        Me.txtRemitSortCode = New System.Windows.Forms.TextBox
        Me.txtRemitAccNumber = New System.Windows.Forms.TextBox
        Me.txtRemitAddressLine4 = New System.Windows.Forms.TextBox
        Me.txtRemitAddressLine3 = New System.Windows.Forms.TextBox
        Me.txtRemitAddressLine2 = New System.Windows.Forms.TextBox
        Me.txtRemitAddressLine1 = New System.Windows.Forms.TextBox
        Me.txtRemitBank = New System.Windows.Forms.TextBox
        Me.lblAccNumber = New System.Windows.Forms.Label
        Me.lblSwift = New System.Windows.Forms.Label
        Me.lblSortCode = New System.Windows.Forms.Label
        Me.lblRemitAddress = New System.Windows.Forms.Label
        Me.lblBankName = New System.Windows.Forms.Label
        Me.lblAccName = New System.Windows.Forms.Label
        Me.cmbRemitAccName = New System.Windows.Forms.ComboBox
        Me.GbxPayee = New System.Windows.Forms.GroupBox
        Me.txtPayeeVATNumber = New System.Windows.Forms.TextBox
        Me.txtPayeeRegistration = New System.Windows.Forms.TextBox
        Me.txtPayeeAddressLine5 = New System.Windows.Forms.TextBox
        Me.txtPayeeAddressLine4 = New System.Windows.Forms.TextBox
        Me.txtPayeeAddressLine3 = New System.Windows.Forms.TextBox
        Me.txtPayeeAddressLine2 = New System.Windows.Forms.TextBox
        Me.txtPayeeAddressLine1 = New System.Windows.Forms.TextBox
        Me.lblVATNumber = New System.Windows.Forms.Label
        Me.lblPayeeRegistration = New System.Windows.Forms.Label
        Me.lblPayeeAddress = New System.Windows.Forms.Label
        Me.lblPayeeName = New System.Windows.Forms.Label
        Me.cmbPayeeName = New System.Windows.Forms.ComboBox
        Me.tabBreakdownFees = New System.Windows.Forms.TabPage
        Me.GbxTaxes = New System.Windows.Forms.GroupBox
        Me.lblCorresTotalTaxes = New System.Windows.Forms.Label
        Me.txtCorresTotalTaxes = New System.Windows.Forms.TextBox
        Me.txtCorresTotalVAT = New System.Windows.Forms.TextBox
        Me.txtCorresLocalTax = New System.Windows.Forms.TextBox
        Me.lblCorresTotalVAT = New System.Windows.Forms.Label
        Me.lblCorresLocalTax = New System.Windows.Forms.Label
        Me.GbxDisbursements = New System.Windows.Forms.GroupBox
        Me.dgvCorresDisburse = New System.Windows.Forms.DataGridView
        Me.txtCorresTotalDisuburse = New System.Windows.Forms.TextBox
        Me.lblCorresTotalDisuburse = New System.Windows.Forms.Label
        Me.btnCorresDisbDelete = New System.Windows.Forms.Button
        Me.btnCorresDisbEdit = New System.Windows.Forms.Button
        Me.btnCorresDisbAdd = New System.Windows.Forms.Button
        Me.GbxFees = New System.Windows.Forms.GroupBox
        Me.dgvCorresFees = New System.Windows.Forms.DataGridView
        Me.txtCorresTotalPay = New System.Windows.Forms.TextBox
        Me.lblCorresTotalPay = New System.Windows.Forms.Label
        Me.btnCorresFeesDelete = New System.Windows.Forms.Button
        Me.btnCorresFeesEdit = New System.Windows.Forms.Button
        Me.btnCorresFeesAdd = New System.Windows.Forms.Button
        Me.tabThirdParties = New System.Windows.Forms.TabPage
        Me.GbxThirdPartyTaxes = New System.Windows.Forms.GroupBox
        Me.lblThirdPartyTotalTaxes = New System.Windows.Forms.Label
        Me.txtThirdPartyTotalTaxes = New System.Windows.Forms.TextBox
        Me.txtThirdPartyVATNumber = New System.Windows.Forms.TextBox
        Me.txtThirdPartyLocalTaxes = New System.Windows.Forms.TextBox
        Me.lblThirdPartyVATNumber = New System.Windows.Forms.Label
        Me.lblThirdPartyLocalTaxes = New System.Windows.Forms.Label
        Me.GbxThirdPartyDisburse = New System.Windows.Forms.GroupBox
        Me.txtThirdPartyTotalDisburse = New System.Windows.Forms.TextBox
        Me.lblThirdPartyTotalDisburse = New System.Windows.Forms.Label
        Me.btnThirdPartyDisburseDelete = New System.Windows.Forms.Button
        Me.btnThirdPartyDisburseEdit = New System.Windows.Forms.Button
        Me.btnThirdPartyDisburseAdd = New System.Windows.Forms.Button
        Me.dgvThirdPartyDisburse = New System.Windows.Forms.DataGridView
        Me.GbxPayThirdPArties = New System.Windows.Forms.GroupBox
        Me.dgvThirdPartyPayments = New System.Windows.Forms.DataGridView
        Me.txtThirdPartyTotalPay = New System.Windows.Forms.TextBox
        Me.lblThirdPartyTotalPay = New System.Windows.Forms.Label
        Me.btnThirdPartyDelete = New System.Windows.Forms.Button
        Me.btnThirdPartyEdit = New System.Windows.Forms.Button
        Me.btnThirdPartyAdd = New System.Windows.Forms.Button
        Me.tabOtherInfo = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtOtherInfoOptional = New System.Windows.Forms.TextBox
        Me.lblOtherInfoInvoice = New System.Windows.Forms.Label
        Me.lblCharacterLength = New System.Windows.Forms.Label
        Me.lblCharacters = New System.Windows.Forms.Label
        Me.GbxAttachments = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.lblFileLenght = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblFileSize = New System.Windows.Forms.Label
        Me.lstAttached = New System.Windows.Forms.ListBox
        Me.btnOtherInfoView = New System.Windows.Forms.Button
        Me.btnOtherInfoRemove = New System.Windows.Forms.Button
        Me.btnOtherInfoAdd = New System.Windows.Forms.Button
        Me.tabSummary = New System.Windows.Forms.TabPage
        Me.txtAmtPayable = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtSummaryTotalThirdPartyTaxes = New System.Windows.Forms.TextBox
        Me.txtSummaryTotalThirdPartyDisburse = New System.Windows.Forms.TextBox
        Me.txtSummaryTotalThirdPartyFees = New System.Windows.Forms.TextBox
        Me.txtSummaryTotalTaxes = New System.Windows.Forms.TextBox
        Me.txtSummaryTotalDisburse = New System.Windows.Forms.TextBox
        Me.txtSummaryTotalFees = New System.Windows.Forms.TextBox
        Me.lblSummaryTotalThirdPartyTaxes = New System.Windows.Forms.Label
        Me.lblSummaryTotalThirdPartyDisburse = New System.Windows.Forms.Label
        Me.lblSummaryTotalThirdPartyFees = New System.Windows.Forms.Label
        Me.lblSummaryTotalTaxes = New System.Windows.Forms.Label
        Me.lblSummaryTotalDisburse = New System.Windows.Forms.Label
        Me.lblSummaryTotalFees = New System.Windows.Forms.Label
        Me.lblAmtPayable = New System.Windows.Forms.Label
        Me.txtAmtPayable1 = New System.Windows.Forms.TextBox
        Me.txtAmountPayable = New System.Windows.Forms.TextBox
        Me.pnlButtonGroup = New System.Windows.Forms.Panel
        Me.btnAdjustTotal = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnPrevious = New System.Windows.Forms.Button
        Me.FileDiagAttached = New System.Windows.Forms.OpenFileDialog
        Me.tooltip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabFee.SuspendLayout()
        Me.tabGeneralInfo.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GbxInvoiceFrom.SuspendLayout()
        Me.GbxInvoiceTo.SuspendLayout()
        Me.tabPayeeDetails.SuspendLayout()
        Me.GbxRemittIns.SuspendLayout()
        Me.GbxPayee.SuspendLayout()
        Me.tabBreakdownFees.SuspendLayout()
        Me.GbxTaxes.SuspendLayout()
        Me.GbxDisbursements.SuspendLayout()
        CType(Me.dgvCorresDisburse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbxFees.SuspendLayout()
        CType(Me.dgvCorresFees, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabThirdParties.SuspendLayout()
        Me.GbxThirdPartyTaxes.SuspendLayout()
        Me.GbxThirdPartyDisburse.SuspendLayout()
        CType(Me.dgvThirdPartyDisburse, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GbxPayThirdPArties.SuspendLayout()
        CType(Me.dgvThirdPartyPayments, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOtherInfo.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GbxAttachments.SuspendLayout()
        Me.tabSummary.SuspendLayout()
        Me.pnlButtonGroup.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabFee
        '
        Me.TabFee.Controls.Add(Me.tabGeneralInfo)
        Me.TabFee.Controls.Add(Me.tabPayeeDetails)
        Me.TabFee.Controls.Add(Me.tabBreakdownFees)
        Me.TabFee.Controls.Add(Me.tabThirdParties)
        Me.TabFee.Controls.Add(Me.tabOtherInfo)
        Me.TabFee.Controls.Add(Me.tabSummary)
        Me.TabFee.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabFee.Location = New System.Drawing.Point(14, 9)
        Me.TabFee.Name = "TabFee"
        Me.TabFee.SelectedIndex = 0
        Me.TabFee.Size = New System.Drawing.Size(640, 487)
        Me.TabFee.TabIndex = 100
        '
        'tabGeneralInfo
        '
        Me.tabGeneralInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tabGeneralInfo.Controls.Add(Me.GroupBox2)
        Me.tabGeneralInfo.Controls.Add(Me.GroupBox1)
        Me.tabGeneralInfo.Controls.Add(Me.GbxInvoiceFrom)
        Me.tabGeneralInfo.Controls.Add(Me.GbxInvoiceTo)
        Me.tabGeneralInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneralInfo.Name = "tabGeneralInfo"
        Me.tabGeneralInfo.Padding = New System.Windows.Forms.Padding(3)
        Me.tabGeneralInfo.Size = New System.Drawing.Size(632, 461)
        Me.tabGeneralInfo.TabIndex = 0
        Me.tabGeneralInfo.Text = "General Information"
        Me.tooltip.SetToolTip(Me.tabGeneralInfo, "General Information")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtDescription)
        Me.GroupBox2.Controls.Add(Me.txtIncPlace)
        Me.GroupBox2.Controls.Add(Me.txtVoyageNumber)
        Me.GroupBox2.Controls.Add(Me.txtIncDate)
        Me.GroupBox2.Controls.Add(Me.txtVesselName)
        Me.GroupBox2.Controls.Add(Me.lblDescription)
        Me.GroupBox2.Controls.Add(Me.lblIncidentDate)
        Me.GroupBox2.Controls.Add(Me.lblPlaceOfIncident)
        Me.GroupBox2.Controls.Add(Me.lblVoyageNumber)
        Me.GroupBox2.Controls.Add(Me.lblAnd)
        Me.GroupBox2.Controls.Add(Me.lblVesselName)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 343)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(616, 111)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'txtDescription
        '
        Me.txtDescription.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDescription.Location = New System.Drawing.Point(89, 73)
        Me.txtDescription.MaxLength = 300
        Me.txtDescription.Name = "txtDescription"
        Me.txtDescription.Size = New System.Drawing.Size(490, 20)
        Me.txtDescription.TabIndex = 31
        '
        'txtIncPlace
        '
        Me.txtIncPlace.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtIncPlace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncPlace.Location = New System.Drawing.Point(420, 41)
        Me.txtIncPlace.MaxLength = 50
        Me.txtIncPlace.Name = "txtIncPlace"
        Me.txtIncPlace.Size = New System.Drawing.Size(177, 20)
        Me.txtIncPlace.TabIndex = 30
        '
        'txtVoyageNumber
        '
        Me.txtVoyageNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtVoyageNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVoyageNumber.Location = New System.Drawing.Point(420, 15)
        Me.txtVoyageNumber.MaxLength = 50
        Me.txtVoyageNumber.Name = "txtVoyageNumber"
        Me.txtVoyageNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtVoyageNumber.TabIndex = 28
        '
        'txtIncDate
        '
        Me.txtIncDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtIncDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIncDate.Location = New System.Drawing.Point(89, 41)
        Me.txtIncDate.MaxLength = 10
        Me.txtIncDate.Name = "txtIncDate"
        Me.txtIncDate.Size = New System.Drawing.Size(122, 20)
        Me.txtIncDate.TabIndex = 29
        '
        'txtVesselName
        '
        Me.txtVesselName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtVesselName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtVesselName.Location = New System.Drawing.Point(89, 15)
        Me.txtVesselName.MaxLength = 50
        Me.txtVesselName.Name = "txtVesselName"
        Me.txtVesselName.Size = New System.Drawing.Size(177, 20)
        Me.txtVesselName.TabIndex = 27
        '
        'lblDescription
        '
        Me.lblDescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.Location = New System.Drawing.Point(6, 80)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(80, 13)
        Me.lblDescription.TabIndex = 40
        Me.lblDescription.Text = "Description :"
        Me.lblDescription.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblIncidentDate
        '
        Me.lblIncidentDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblIncidentDate.Location = New System.Drawing.Point(6, 43)
        Me.lblIncidentDate.Name = "lblIncidentDate"
        Me.lblIncidentDate.Size = New System.Drawing.Size(80, 13)
        Me.lblIncidentDate.TabIndex = 39
        Me.lblIncidentDate.Text = "Incident Date :"
        Me.lblIncidentDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPlaceOfIncident
        '
        Me.lblPlaceOfIncident.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPlaceOfIncident.Location = New System.Drawing.Point(302, 46)
        Me.lblPlaceOfIncident.Name = "lblPlaceOfIncident"
        Me.lblPlaceOfIncident.Size = New System.Drawing.Size(112, 13)
        Me.lblPlaceOfIncident.TabIndex = 34
        Me.lblPlaceOfIncident.Text = "Place of Incident :"
        Me.lblPlaceOfIncident.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblVoyageNumber
        '
        Me.lblVoyageNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVoyageNumber.Location = New System.Drawing.Point(316, 20)
        Me.lblVoyageNumber.Name = "lblVoyageNumber"
        Me.lblVoyageNumber.Size = New System.Drawing.Size(99, 26)
        Me.lblVoyageNumber.TabIndex = 33
        Me.lblVoyageNumber.Text = "Voyage Number :"
        Me.lblVoyageNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAnd
        '
        Me.lblAnd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAnd.Location = New System.Drawing.Point(275, 20)
        Me.lblAnd.Name = "lblAnd"
        Me.lblAnd.Size = New System.Drawing.Size(80, 13)
        Me.lblAnd.TabIndex = 32
        Me.lblAnd.Text = "and/or"
        '
        'lblVesselName
        '
        Me.lblVesselName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVesselName.Location = New System.Drawing.Point(6, 18)
        Me.lblVesselName.Name = "lblVesselName"
        Me.lblVesselName.Size = New System.Drawing.Size(80, 19)
        Me.lblVesselName.TabIndex = 31
        Me.lblVesselName.Text = "Vessel Name :"
        Me.lblVesselName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtTo)
        Me.GroupBox1.Controls.Add(Me.txtPeriodCovered)
        Me.GroupBox1.Controls.Add(Me.txtInvoiceNumber)
        Me.GroupBox1.Controls.Add(Me.txtDate)
        Me.GroupBox1.Controls.Add(Me.lblPeriodCovered)
        Me.GroupBox1.Controls.Add(Me.lblDate)
        Me.GroupBox1.Controls.Add(Me.lblInvNumber)
        Me.GroupBox1.Controls.Add(Me.lblTo)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(617, 58)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        '
        'txtTo
        '
        Me.txtTo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTo.Location = New System.Drawing.Point(515, 19)
        Me.txtTo.MaxLength = 10
        Me.txtTo.Name = "txtTo"
        Me.txtTo.Size = New System.Drawing.Size(81, 20)
        Me.txtTo.TabIndex = 4
        '
        'txtPeriodCovered
        '
        Me.txtPeriodCovered.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPeriodCovered.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPeriodCovered.Location = New System.Drawing.Point(398, 19)
        Me.txtPeriodCovered.MaxLength = 10
        Me.txtPeriodCovered.Name = "txtPeriodCovered"
        Me.txtPeriodCovered.Size = New System.Drawing.Size(81, 20)
        Me.txtPeriodCovered.TabIndex = 3
        '
        'txtInvoiceNumber
        '
        Me.txtInvoiceNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvoiceNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvoiceNumber.Location = New System.Drawing.Point(241, 19)
        Me.txtInvoiceNumber.MaxLength = 50
        Me.txtInvoiceNumber.Name = "txtInvoiceNumber"
        Me.txtInvoiceNumber.Size = New System.Drawing.Size(81, 20)
        Me.txtInvoiceNumber.TabIndex = 2
        '
        'txtDate
        '
        Me.txtDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.Location = New System.Drawing.Point(90, 19)
        Me.txtDate.MaxLength = 10
        Me.txtDate.Name = "txtDate"
        Me.txtDate.Size = New System.Drawing.Size(81, 20)
        Me.txtDate.TabIndex = 1
        '
        'lblPeriodCovered
        '
        Me.lblPeriodCovered.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblPeriodCovered.Location = New System.Drawing.Point(339, 18)
        Me.lblPeriodCovered.Name = "lblPeriodCovered"
        Me.lblPeriodCovered.Size = New System.Drawing.Size(52, 27)
        Me.lblPeriodCovered.TabIndex = 2
        Me.lblPeriodCovered.Text = "Period Covered"
        '
        'lblDate
        '
        Me.lblDate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.lblDate.Location = New System.Drawing.Point(10, 16)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(80, 30)
        Me.lblDate.TabIndex = 0
        Me.lblDate.Text = "Date              (dd/mm/yyyy)"
        Me.lblDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInvNumber
        '
        Me.lblInvNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvNumber.Location = New System.Drawing.Point(185, 15)
        Me.lblInvNumber.Name = "lblInvNumber"
        Me.lblInvNumber.Size = New System.Drawing.Size(46, 30)
        Me.lblInvNumber.TabIndex = 1
        Me.lblInvNumber.Text = "Invoice Number"
        '
        'lblTo
        '
        Me.lblTo.AutoSize = True
        Me.lblTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.lblTo.Location = New System.Drawing.Point(487, 23)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.Size = New System.Drawing.Size(16, 13)
        Me.lblTo.TabIndex = 3
        Me.lblTo.Text = "to"
        '
        'GbxInvoiceFrom
        '
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromReference)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromEmail)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromFax)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromTel)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromAddressLine4)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromAddressLine3)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromAddressLine2)
        Me.GbxInvoiceFrom.Controls.Add(Me.txtInvFromAddressLine1)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromReference)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromEmail)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromContact)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromFax)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromTel)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromAddress)
        Me.GbxInvoiceFrom.Controls.Add(Me.lblInvFromName)
        Me.GbxInvoiceFrom.Controls.Add(Me.cmbInvFromContactName)
        Me.GbxInvoiceFrom.Controls.Add(Me.cmbInvFromName)
        Me.GbxInvoiceFrom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxInvoiceFrom.Location = New System.Drawing.Point(335, 63)
        Me.GbxInvoiceFrom.Name = "GbxInvoiceFrom"
        Me.GbxInvoiceFrom.Size = New System.Drawing.Size(290, 278)
        Me.GbxInvoiceFrom.TabIndex = 4
        Me.GbxInvoiceFrom.TabStop = False
        Me.GbxInvoiceFrom.Text = "Invoice From"
        '
        'txtInvFromReference
        '
        Me.txtInvFromReference.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvFromReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromReference.Location = New System.Drawing.Point(92, 250)
        Me.txtInvFromReference.MaxLength = 50
        Me.txtInvFromReference.Name = "txtInvFromReference"
        Me.txtInvFromReference.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromReference.TabIndex = 26
        '
        'txtInvFromEmail
        '
        Me.txtInvFromEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvFromEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromEmail.Location = New System.Drawing.Point(92, 226)
        Me.txtInvFromEmail.MaxLength = 50
        Me.txtInvFromEmail.Name = "txtInvFromEmail"
        Me.txtInvFromEmail.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromEmail.TabIndex = 25
        '
        'txtInvFromFax
        '
        Me.txtInvFromFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromFax.Location = New System.Drawing.Point(92, 177)
        Me.txtInvFromFax.MaxLength = 50
        Me.txtInvFromFax.Name = "txtInvFromFax"
        Me.txtInvFromFax.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromFax.TabIndex = 23
        '
        'txtInvFromTel
        '
        Me.txtInvFromTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromTel.Location = New System.Drawing.Point(92, 151)
        Me.txtInvFromTel.MaxLength = 50
        Me.txtInvFromTel.Name = "txtInvFromTel"
        Me.txtInvFromTel.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromTel.TabIndex = 22
        '
        'txtInvFromAddressLine4
        '
        Me.txtInvFromAddressLine4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromAddressLine4.Location = New System.Drawing.Point(92, 125)
        Me.txtInvFromAddressLine4.MaxLength = 50
        Me.txtInvFromAddressLine4.Name = "txtInvFromAddressLine4"
        Me.txtInvFromAddressLine4.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromAddressLine4.TabIndex = 21
        '
        'txtInvFromAddressLine3
        '
        Me.txtInvFromAddressLine3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromAddressLine3.Location = New System.Drawing.Point(92, 100)
        Me.txtInvFromAddressLine3.MaxLength = 50
        Me.txtInvFromAddressLine3.Name = "txtInvFromAddressLine3"
        Me.txtInvFromAddressLine3.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromAddressLine3.TabIndex = 20
        '
        'txtInvFromAddressLine2
        '
        Me.txtInvFromAddressLine2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromAddressLine2.Location = New System.Drawing.Point(92, 74)
        Me.txtInvFromAddressLine2.MaxLength = 50
        Me.txtInvFromAddressLine2.Name = "txtInvFromAddressLine2"
        Me.txtInvFromAddressLine2.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromAddressLine2.TabIndex = 19
        '
        'txtInvFromAddressLine1
        '
        Me.txtInvFromAddressLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvFromAddressLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvFromAddressLine1.Location = New System.Drawing.Point(92, 48)
        Me.txtInvFromAddressLine1.MaxLength = 50
        Me.txtInvFromAddressLine1.Name = "txtInvFromAddressLine1"
        Me.txtInvFromAddressLine1.Size = New System.Drawing.Size(177, 20)
        Me.txtInvFromAddressLine1.TabIndex = 18
        '
        'lblInvFromReference
        '
        Me.lblInvFromReference.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromReference.Location = New System.Drawing.Point(16, 254)
        Me.lblInvFromReference.Name = "lblInvFromReference"
        Me.lblInvFromReference.Size = New System.Drawing.Size(73, 13)
        Me.lblInvFromReference.TabIndex = 16
        Me.lblInvFromReference.Text = "Reference :"
        Me.lblInvFromReference.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvFromEmail
        '
        Me.lblInvFromEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromEmail.Location = New System.Drawing.Point(16, 232)
        Me.lblInvFromEmail.Name = "lblInvFromEmail"
        Me.lblInvFromEmail.Size = New System.Drawing.Size(73, 13)
        Me.lblInvFromEmail.TabIndex = 15
        Me.lblInvFromEmail.Text = "Email :"
        Me.lblInvFromEmail.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvFromContact
        '
        Me.lblInvFromContact.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromContact.Location = New System.Drawing.Point(7, 209)
        Me.lblInvFromContact.Name = "lblInvFromContact"
        Me.lblInvFromContact.Size = New System.Drawing.Size(82, 13)
        Me.lblInvFromContact.TabIndex = 14
        Me.lblInvFromContact.Text = "Contact Name :"
        Me.lblInvFromContact.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvFromFax
        '
        Me.lblInvFromFax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromFax.Location = New System.Drawing.Point(16, 185)
        Me.lblInvFromFax.Name = "lblInvFromFax"
        Me.lblInvFromFax.Size = New System.Drawing.Size(73, 13)
        Me.lblInvFromFax.TabIndex = 13
        Me.lblInvFromFax.Text = "Fax :"
        Me.lblInvFromFax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvFromTel
        '
        Me.lblInvFromTel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromTel.Location = New System.Drawing.Point(16, 155)
        Me.lblInvFromTel.Name = "lblInvFromTel"
        Me.lblInvFromTel.Size = New System.Drawing.Size(73, 13)
        Me.lblInvFromTel.TabIndex = 12
        Me.lblInvFromTel.Text = "Tel :"
        Me.lblInvFromTel.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvFromAddress
        '
        Me.lblInvFromAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromAddress.Location = New System.Drawing.Point(16, 53)
        Me.lblInvFromAddress.Name = "lblInvFromAddress"
        Me.lblInvFromAddress.Size = New System.Drawing.Size(73, 13)
        Me.lblInvFromAddress.TabIndex = 11
        Me.lblInvFromAddress.Text = "Address :"
        Me.lblInvFromAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvFromName
        '
        Me.lblInvFromName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvFromName.Location = New System.Drawing.Point(16, 26)
        Me.lblInvFromName.Name = "lblInvFromName"
        Me.lblInvFromName.Size = New System.Drawing.Size(73, 13)
        Me.lblInvFromName.TabIndex = 10
        Me.lblInvFromName.Text = "Name :"
        Me.lblInvFromName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbInvFromContactName
        '
        Me.cmbInvFromContactName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvFromContactName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvFromContactName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbInvFromContactName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvFromContactName.FormattingEnabled = True
        Me.cmbInvFromContactName.Location = New System.Drawing.Point(92, 202)
        Me.cmbInvFromContactName.Name = "cmbInvFromContactName"
        Me.cmbInvFromContactName.Size = New System.Drawing.Size(177, 21)
        Me.cmbInvFromContactName.TabIndex = 24
        '
        'cmbInvFromName
        '
        Me.cmbInvFromName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvFromName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvFromName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbInvFromName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvFromName.FormattingEnabled = True
        Me.cmbInvFromName.Location = New System.Drawing.Point(92, 22)
        Me.cmbInvFromName.Name = "cmbInvFromName"
        Me.cmbInvFromName.Size = New System.Drawing.Size(177, 21)
        Me.cmbInvFromName.TabIndex = 17
        '
        'GbxInvoiceTo
        '
        Me.GbxInvoiceTo.Controls.Add(Me.txtInvToClubRef)
        Me.GbxInvoiceTo.Controls.Add(Me.txtInvToEmail)
        Me.GbxInvoiceTo.Controls.Add(Me.txtInvToAddressLine4)
        Me.GbxInvoiceTo.Controls.Add(Me.txtInvToAddressLine3)
        Me.GbxInvoiceTo.Controls.Add(Me.txtInvToAddressLine2)
        Me.GbxInvoiceTo.Controls.Add(Me.txtInvToAddressLine1)
        Me.GbxInvoiceTo.Controls.Add(Me.txtIDHidden)
        Me.GbxInvoiceTo.Controls.Add(Me.btnAddress)
        Me.GbxInvoiceTo.Controls.Add(Me.chkFinalInvoice)
        Me.GbxInvoiceTo.Controls.Add(Me.chkName)
        Me.GbxInvoiceTo.Controls.Add(Me.Label6)
        Me.GbxInvoiceTo.Controls.Add(Me.Label5)
        Me.GbxInvoiceTo.Controls.Add(Me.Label4)
        Me.GbxInvoiceTo.Controls.Add(Me.lblInvToAddress)
        Me.GbxInvoiceTo.Controls.Add(Me.lblInvToName)
        Me.GbxInvoiceTo.Controls.Add(Me.lblInvTo)
        Me.GbxInvoiceTo.Controls.Add(Me.cmbInvToContactName)
        Me.GbxInvoiceTo.Controls.Add(Me.cmbInvToName)
        Me.GbxInvoiceTo.Controls.Add(Me.cmbInvTo)
        Me.GbxInvoiceTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxInvoiceTo.Location = New System.Drawing.Point(7, 63)
        Me.GbxInvoiceTo.Name = "GbxInvoiceTo"
        Me.GbxInvoiceTo.Size = New System.Drawing.Size(324, 278)
        Me.GbxInvoiceTo.TabIndex = 3
        Me.GbxInvoiceTo.TabStop = False
        Me.GbxInvoiceTo.Text = "Invoice To"
        '
        'txtInvToClubRef
        '
        Me.txtInvToClubRef.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvToClubRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvToClubRef.Location = New System.Drawing.Point(91, 225)
        Me.txtInvToClubRef.MaxLength = 50
        Me.txtInvToClubRef.Name = "txtInvToClubRef"
        Me.txtInvToClubRef.Size = New System.Drawing.Size(177, 20)
        Me.txtInvToClubRef.TabIndex = 15
        '
        'txtInvToEmail
        '
        Me.txtInvToEmail.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvToEmail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvToEmail.Location = New System.Drawing.Point(91, 201)
        Me.txtInvToEmail.MaxLength = 50
        Me.txtInvToEmail.Name = "txtInvToEmail"
        Me.txtInvToEmail.Size = New System.Drawing.Size(177, 20)
        Me.txtInvToEmail.TabIndex = 14
        '
        'txtInvToAddressLine4
        '
        Me.txtInvToAddressLine4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvToAddressLine4.Location = New System.Drawing.Point(91, 150)
        Me.txtInvToAddressLine4.MaxLength = 50
        Me.txtInvToAddressLine4.Name = "txtInvToAddressLine4"
        Me.txtInvToAddressLine4.Size = New System.Drawing.Size(177, 20)
        Me.txtInvToAddressLine4.TabIndex = 12
        '
        'txtInvToAddressLine3
        '
        Me.txtInvToAddressLine3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvToAddressLine3.Location = New System.Drawing.Point(91, 125)
        Me.txtInvToAddressLine3.MaxLength = 50
        Me.txtInvToAddressLine3.Name = "txtInvToAddressLine3"
        Me.txtInvToAddressLine3.Size = New System.Drawing.Size(177, 20)
        Me.txtInvToAddressLine3.TabIndex = 11
        '
        'txtInvToAddressLine2
        '
        Me.txtInvToAddressLine2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvToAddressLine2.Location = New System.Drawing.Point(91, 100)
        Me.txtInvToAddressLine2.MaxLength = 50
        Me.txtInvToAddressLine2.Name = "txtInvToAddressLine2"
        Me.txtInvToAddressLine2.Size = New System.Drawing.Size(177, 20)
        Me.txtInvToAddressLine2.TabIndex = 10
        '
        'txtInvToAddressLine1
        '
        Me.txtInvToAddressLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtInvToAddressLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtInvToAddressLine1.Location = New System.Drawing.Point(91, 74)
        Me.txtInvToAddressLine1.MaxLength = 50
        Me.txtInvToAddressLine1.Name = "txtInvToAddressLine1"
        Me.txtInvToAddressLine1.Size = New System.Drawing.Size(177, 20)
        Me.txtInvToAddressLine1.TabIndex = 9
        '
        'txtIDHidden
        '
        Me.txtIDHidden.Location = New System.Drawing.Point(18, 105)
        Me.txtIDHidden.Name = "txtIDHidden"
        Me.txtIDHidden.Size = New System.Drawing.Size(37, 22)
        Me.txtIDHidden.TabIndex = 18
        Me.txtIDHidden.Visible = False
        '
        'btnAddress
        '
        Me.btnAddress.Image = CType(resources.GetObject("btnAddress.Image"), System.Drawing.Image)
        Me.btnAddress.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAddress.Location = New System.Drawing.Point(278, 21)
        Me.btnAddress.Name = "btnAddress"
        Me.btnAddress.Size = New System.Drawing.Size(33, 21)
        Me.btnAddress.TabIndex = 6
        Me.btnAddress.UseVisualStyleBackColor = True
        Me.btnAddress.Visible = False
        '
        'chkFinalInvoice
        '
        Me.chkFinalInvoice.AutoSize = True
        Me.chkFinalInvoice.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkFinalInvoice.Location = New System.Drawing.Point(94, 257)
        Me.chkFinalInvoice.Name = "chkFinalInvoice"
        Me.chkFinalInvoice.Size = New System.Drawing.Size(99, 17)
        Me.chkFinalInvoice.TabIndex = 16
        Me.chkFinalInvoice.Text = "Final Invoice"
        Me.chkFinalInvoice.UseVisualStyleBackColor = True
        '
        'chkName
        '
        Me.chkName.AutoSize = True
        Me.chkName.Location = New System.Drawing.Point(281, 51)
        Me.chkName.Name = "chkName"
        Me.chkName.Size = New System.Drawing.Size(15, 14)
        Me.chkName.TabIndex = 8
        Me.chkName.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(2, 232)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 13)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "Club Reference :"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(15, 209)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(73, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Email :"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(8, 185)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(81, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Contact Name :"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvToAddress
        '
        Me.lblInvToAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvToAddress.Location = New System.Drawing.Point(15, 81)
        Me.lblInvToAddress.Name = "lblInvToAddress"
        Me.lblInvToAddress.Size = New System.Drawing.Size(73, 13)
        Me.lblInvToAddress.TabIndex = 11
        Me.lblInvToAddress.Text = "Address :"
        Me.lblInvToAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvToName
        '
        Me.lblInvToName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvToName.Location = New System.Drawing.Point(15, 53)
        Me.lblInvToName.Name = "lblInvToName"
        Me.lblInvToName.Size = New System.Drawing.Size(73, 13)
        Me.lblInvToName.TabIndex = 10
        Me.lblInvToName.Text = "Name :"
        Me.lblInvToName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInvTo
        '
        Me.lblInvTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInvTo.Location = New System.Drawing.Point(15, 30)
        Me.lblInvTo.Name = "lblInvTo"
        Me.lblInvTo.Size = New System.Drawing.Size(73, 13)
        Me.lblInvTo.TabIndex = 9
        Me.lblInvTo.Text = "To  :"
        Me.lblInvTo.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbInvToContactName
        '
        Me.cmbInvToContactName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvToContactName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvToContactName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbInvToContactName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvToContactName.FormattingEnabled = True
        Me.cmbInvToContactName.Location = New System.Drawing.Point(91, 176)
        Me.cmbInvToContactName.Name = "cmbInvToContactName"
        Me.cmbInvToContactName.Size = New System.Drawing.Size(177, 21)
        Me.cmbInvToContactName.TabIndex = 13
        '
        'cmbInvToName
        '
        Me.cmbInvToName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvToName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvToName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbInvToName.ContextMenuStrip = Me.ContextMenuStrip1
        Me.cmbInvToName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvToName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvToName.Location = New System.Drawing.Point(91, 48)
        Me.cmbInvToName.Name = "cmbInvToName"
        Me.cmbInvToName.Size = New System.Drawing.Size(177, 21)
        Me.cmbInvToName.Sorted = True
        Me.cmbInvToName.TabIndex = 7
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'cmbInvTo
        '
        Me.cmbInvTo.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvTo.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvTo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvTo.FormattingEnabled = True
        Me.cmbInvTo.Location = New System.Drawing.Point(91, 22)
        Me.cmbInvTo.Name = "cmbInvTo"
        Me.cmbInvTo.Size = New System.Drawing.Size(177, 21)
        Me.cmbInvTo.Sorted = True
        Me.cmbInvTo.TabIndex = 5
        '
        'tabPayeeDetails
        '
        Me.tabPayeeDetails.BackColor = System.Drawing.SystemColors.Control
        Me.tabPayeeDetails.Controls.Add(Me.Label15)
        Me.tabPayeeDetails.Controls.Add(Me.cmbInvCurrency)
        Me.tabPayeeDetails.Controls.Add(Me.GbxRemittIns)
        Me.tabPayeeDetails.Controls.Add(Me.GbxPayee)
        Me.tabPayeeDetails.Location = New System.Drawing.Point(4, 22)
        Me.tabPayeeDetails.Name = "tabPayeeDetails"
        Me.tabPayeeDetails.Padding = New System.Windows.Forms.Padding(3)
        Me.tabPayeeDetails.Size = New System.Drawing.Size(632, 461)
        Me.tabPayeeDetails.TabIndex = 1
        Me.tabPayeeDetails.Text = "Payee Details"
        Me.tooltip.SetToolTip(Me.tabPayeeDetails, "Payee Details")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(6, 313)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 21)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = "Invoice Currency :"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbInvCurrency
        '
        Me.cmbInvCurrency.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbInvCurrency.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbInvCurrency.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbInvCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbInvCurrency.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbInvCurrency.FormattingEnabled = True
        Me.cmbInvCurrency.Location = New System.Drawing.Point(105, 313)
        Me.cmbInvCurrency.Name = "cmbInvCurrency"
        Me.cmbInvCurrency.Size = New System.Drawing.Size(177, 21)
        Me.cmbInvCurrency.TabIndex = 18
        '
        'GbxRemittIns
        '
        Me.GbxRemittIns.Controls.Add(Me.txtRemitSwift)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitSortCode)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitAccNumber)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitAddressLine4)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitAddressLine3)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitAddressLine2)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitAddressLine1)
        Me.GbxRemittIns.Controls.Add(Me.txtRemitBank)
        Me.GbxRemittIns.Controls.Add(Me.lblAccNumber)
        Me.GbxRemittIns.Controls.Add(Me.lblSwift)
        Me.GbxRemittIns.Controls.Add(Me.lblSortCode)
        Me.GbxRemittIns.Controls.Add(Me.lblRemitAddress)
        Me.GbxRemittIns.Controls.Add(Me.lblBankName)
        Me.GbxRemittIns.Controls.Add(Me.lblAccName)
        Me.GbxRemittIns.Controls.Add(Me.cmbRemitAccName)
        Me.GbxRemittIns.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxRemittIns.Location = New System.Drawing.Point(303, 16)
        Me.GbxRemittIns.Name = "GbxRemittIns"
        Me.GbxRemittIns.Size = New System.Drawing.Size(321, 278)
        Me.GbxRemittIns.TabIndex = 1
        Me.GbxRemittIns.TabStop = False
        Me.GbxRemittIns.Text = "Remittance Instructions"
        '
        'txtRemitSwift
        '
        Me.txtRemitSwift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitSwift.Location = New System.Drawing.Point(137, 236)
        Me.txtRemitSwift.MaxLength = 50
        Me.txtRemitSwift.Name = "txtRemitSwift"
        Me.txtRemitSwift.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitSwift.TabIndex = 17
        '
        'txtRemitSortCode
        '
        Me.txtRemitSortCode.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRemitSortCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitSortCode.Location = New System.Drawing.Point(137, 209)
        Me.txtRemitSortCode.MaxLength = 50
        Me.txtRemitSortCode.Name = "txtRemitSortCode"
        Me.txtRemitSortCode.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitSortCode.TabIndex = 16
        '
        'txtRemitAccNumber
        '
        Me.txtRemitAccNumber.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRemitAccNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitAccNumber.Location = New System.Drawing.Point(137, 183)
        Me.txtRemitAccNumber.MaxLength = 50
        Me.txtRemitAccNumber.Name = "txtRemitAccNumber"
        Me.txtRemitAccNumber.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitAccNumber.TabIndex = 15
        '
        'txtRemitAddressLine4
        '
        Me.txtRemitAddressLine4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitAddressLine4.Location = New System.Drawing.Point(137, 155)
        Me.txtRemitAddressLine4.MaxLength = 50
        Me.txtRemitAddressLine4.Name = "txtRemitAddressLine4"
        Me.txtRemitAddressLine4.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitAddressLine4.TabIndex = 14
        '
        'txtRemitAddressLine3
        '
        Me.txtRemitAddressLine3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitAddressLine3.Location = New System.Drawing.Point(137, 128)
        Me.txtRemitAddressLine3.MaxLength = 50
        Me.txtRemitAddressLine3.Name = "txtRemitAddressLine3"
        Me.txtRemitAddressLine3.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitAddressLine3.TabIndex = 13
        '
        'txtRemitAddressLine2
        '
        Me.txtRemitAddressLine2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitAddressLine2.Location = New System.Drawing.Point(137, 102)
        Me.txtRemitAddressLine2.MaxLength = 50
        Me.txtRemitAddressLine2.Name = "txtRemitAddressLine2"
        Me.txtRemitAddressLine2.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitAddressLine2.TabIndex = 12
        '
        'txtRemitAddressLine1
        '
        Me.txtRemitAddressLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRemitAddressLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitAddressLine1.Location = New System.Drawing.Point(137, 74)
        Me.txtRemitAddressLine1.MaxLength = 50
        Me.txtRemitAddressLine1.Name = "txtRemitAddressLine1"
        Me.txtRemitAddressLine1.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitAddressLine1.TabIndex = 11
        '
        'txtRemitBank
        '
        Me.txtRemitBank.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtRemitBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemitBank.Location = New System.Drawing.Point(137, 47)
        Me.txtRemitBank.MaxLength = 50
        Me.txtRemitBank.Name = "txtRemitBank"
        Me.txtRemitBank.Size = New System.Drawing.Size(177, 20)
        Me.txtRemitBank.TabIndex = 10
        '
        'lblAccNumber
        '
        Me.lblAccNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccNumber.Location = New System.Drawing.Point(6, 188)
        Me.lblAccNumber.Name = "lblAccNumber"
        Me.lblAccNumber.Size = New System.Drawing.Size(130, 13)
        Me.lblAccNumber.TabIndex = 13
        Me.lblAccNumber.Text = "Account / IBAN Number :"
        Me.lblAccNumber.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSwift
        '
        Me.lblSwift.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSwift.Location = New System.Drawing.Point(91, 238)
        Me.lblSwift.Name = "lblSwift"
        Me.lblSwift.Size = New System.Drawing.Size(45, 13)
        Me.lblSwift.TabIndex = 14
        Me.lblSwift.Text = "Swift :"
        Me.lblSwift.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSortCode
        '
        Me.lblSortCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSortCode.Location = New System.Drawing.Point(66, 212)
        Me.lblSortCode.Name = "lblSortCode"
        Me.lblSortCode.Size = New System.Drawing.Size(70, 13)
        Me.lblSortCode.TabIndex = 13
        Me.lblSortCode.Text = "Sort Code :"
        Me.lblSortCode.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblRemitAddress
        '
        Me.lblRemitAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRemitAddress.Location = New System.Drawing.Point(66, 82)
        Me.lblRemitAddress.Name = "lblRemitAddress"
        Me.lblRemitAddress.Size = New System.Drawing.Size(70, 13)
        Me.lblRemitAddress.TabIndex = 11
        Me.lblRemitAddress.Text = "Address :"
        Me.lblRemitAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblBankName
        '
        Me.lblBankName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblBankName.Location = New System.Drawing.Point(66, 51)
        Me.lblBankName.Name = "lblBankName"
        Me.lblBankName.Size = New System.Drawing.Size(70, 13)
        Me.lblBankName.TabIndex = 10
        Me.lblBankName.Text = "Bank Name :"
        Me.lblBankName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAccName
        '
        Me.lblAccName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAccName.Location = New System.Drawing.Point(45, 24)
        Me.lblAccName.Name = "lblAccName"
        Me.lblAccName.Size = New System.Drawing.Size(91, 13)
        Me.lblAccName.TabIndex = 9
        Me.lblAccName.Text = "Account Name :"
        Me.lblAccName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbRemitAccName
        '
        Me.cmbRemitAccName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbRemitAccName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbRemitAccName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbRemitAccName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbRemitAccName.FormattingEnabled = True
        Me.cmbRemitAccName.Location = New System.Drawing.Point(137, 21)
        Me.cmbRemitAccName.Name = "cmbRemitAccName"
        Me.cmbRemitAccName.Size = New System.Drawing.Size(177, 21)
        Me.cmbRemitAccName.TabIndex = 9
        '
        'GbxPayee
        '
        Me.GbxPayee.Controls.Add(Me.txtPayeeVATNumber)
        Me.GbxPayee.Controls.Add(Me.txtPayeeRegistration)
        Me.GbxPayee.Controls.Add(Me.txtPayeeAddressLine5)
        Me.GbxPayee.Controls.Add(Me.txtPayeeAddressLine4)
        Me.GbxPayee.Controls.Add(Me.txtPayeeAddressLine3)
        Me.GbxPayee.Controls.Add(Me.txtPayeeAddressLine2)
        Me.GbxPayee.Controls.Add(Me.txtPayeeAddressLine1)
        Me.GbxPayee.Controls.Add(Me.lblVATNumber)
        Me.GbxPayee.Controls.Add(Me.lblPayeeRegistration)
        Me.GbxPayee.Controls.Add(Me.lblPayeeAddress)
        Me.GbxPayee.Controls.Add(Me.lblPayeeName)
        Me.GbxPayee.Controls.Add(Me.cmbPayeeName)
        Me.GbxPayee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxPayee.Location = New System.Drawing.Point(11, 16)
        Me.GbxPayee.Name = "GbxPayee"
        Me.GbxPayee.Size = New System.Drawing.Size(286, 278)
        Me.GbxPayee.TabIndex = 0
        Me.GbxPayee.TabStop = False
        Me.GbxPayee.Text = "Payee"
        '
        'txtPayeeVATNumber
        '
        Me.txtPayeeVATNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeVATNumber.Location = New System.Drawing.Point(94, 235)
        Me.txtPayeeVATNumber.MaxLength = 50
        Me.txtPayeeVATNumber.Name = "txtPayeeVATNumber"
        Me.txtPayeeVATNumber.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeVATNumber.TabIndex = 8
        '
        'txtPayeeRegistration
        '
        Me.txtPayeeRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeRegistration.Location = New System.Drawing.Point(94, 209)
        Me.txtPayeeRegistration.MaxLength = 50
        Me.txtPayeeRegistration.Name = "txtPayeeRegistration"
        Me.txtPayeeRegistration.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeRegistration.TabIndex = 7
        '
        'txtPayeeAddressLine5
        '
        Me.txtPayeeAddressLine5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeAddressLine5.Location = New System.Drawing.Point(94, 155)
        Me.txtPayeeAddressLine5.MaxLength = 50
        Me.txtPayeeAddressLine5.Name = "txtPayeeAddressLine5"
        Me.txtPayeeAddressLine5.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeAddressLine5.TabIndex = 6
        Me.txtPayeeAddressLine5.Visible = False
        '
        'txtPayeeAddressLine4
        '
        Me.txtPayeeAddressLine4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeAddressLine4.Location = New System.Drawing.Point(94, 127)
        Me.txtPayeeAddressLine4.MaxLength = 50
        Me.txtPayeeAddressLine4.Name = "txtPayeeAddressLine4"
        Me.txtPayeeAddressLine4.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeAddressLine4.TabIndex = 5
        '
        'txtPayeeAddressLine3
        '
        Me.txtPayeeAddressLine3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeAddressLine3.Location = New System.Drawing.Point(94, 100)
        Me.txtPayeeAddressLine3.MaxLength = 50
        Me.txtPayeeAddressLine3.Name = "txtPayeeAddressLine3"
        Me.txtPayeeAddressLine3.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeAddressLine3.TabIndex = 4
        '
        'txtPayeeAddressLine2
        '
        Me.txtPayeeAddressLine2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeAddressLine2.Location = New System.Drawing.Point(94, 73)
        Me.txtPayeeAddressLine2.MaxLength = 50
        Me.txtPayeeAddressLine2.Name = "txtPayeeAddressLine2"
        Me.txtPayeeAddressLine2.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeAddressLine2.TabIndex = 3
        '
        'txtPayeeAddressLine1
        '
        Me.txtPayeeAddressLine1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.txtPayeeAddressLine1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPayeeAddressLine1.Location = New System.Drawing.Point(94, 46)
        Me.txtPayeeAddressLine1.MaxLength = 50
        Me.txtPayeeAddressLine1.Name = "txtPayeeAddressLine1"
        Me.txtPayeeAddressLine1.Size = New System.Drawing.Size(177, 20)
        Me.txtPayeeAddressLine1.TabIndex = 2
        '
        'lblVATNumber
        '
        Me.lblVATNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblVATNumber.Location = New System.Drawing.Point(1, 242)
        Me.lblVATNumber.Name = "lblVATNumber"
        Me.lblVATNumber.Size = New System.Drawing.Size(93, 17)
        Me.lblVATNumber.TabIndex = 10
        Me.lblVATNumber.Text = "VAT Number :"
        Me.lblVATNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPayeeRegistration
        '
        Me.lblPayeeRegistration.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayeeRegistration.Location = New System.Drawing.Point(1, 212)
        Me.lblPayeeRegistration.Name = "lblPayeeRegistration"
        Me.lblPayeeRegistration.Size = New System.Drawing.Size(92, 19)
        Me.lblPayeeRegistration.TabIndex = 9
        Me.lblPayeeRegistration.Text = "Registration :"
        Me.lblPayeeRegistration.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPayeeAddress
        '
        Me.lblPayeeAddress.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayeeAddress.Location = New System.Drawing.Point(27, 51)
        Me.lblPayeeAddress.Name = "lblPayeeAddress"
        Me.lblPayeeAddress.Size = New System.Drawing.Size(66, 13)
        Me.lblPayeeAddress.TabIndex = 8
        Me.lblPayeeAddress.Text = "Address :"
        Me.lblPayeeAddress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblPayeeName
        '
        Me.lblPayeeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPayeeName.Location = New System.Drawing.Point(11, 23)
        Me.lblPayeeName.Name = "lblPayeeName"
        Me.lblPayeeName.Size = New System.Drawing.Size(82, 18)
        Me.lblPayeeName.TabIndex = 7
        Me.lblPayeeName.Text = "Payee Name :"
        Me.lblPayeeName.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbPayeeName
        '
        Me.cmbPayeeName.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.Suggest
        Me.cmbPayeeName.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.cmbPayeeName.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.cmbPayeeName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPayeeName.FormattingEnabled = True
        Me.cmbPayeeName.Location = New System.Drawing.Point(94, 20)
        Me.cmbPayeeName.Name = "cmbPayeeName"
        Me.cmbPayeeName.Size = New System.Drawing.Size(177, 21)
        Me.cmbPayeeName.TabIndex = 1
        '
        'tabBreakdownFees
        '
        Me.tabBreakdownFees.BackColor = System.Drawing.SystemColors.Control
        Me.tabBreakdownFees.Controls.Add(Me.GbxTaxes)
        Me.tabBreakdownFees.Controls.Add(Me.GbxDisbursements)
        Me.tabBreakdownFees.Controls.Add(Me.GbxFees)
        Me.tabBreakdownFees.Location = New System.Drawing.Point(4, 22)
        Me.tabBreakdownFees.Name = "tabBreakdownFees"
        Me.tabBreakdownFees.Size = New System.Drawing.Size(632, 461)
        Me.tabBreakdownFees.TabIndex = 2
        Me.tabBreakdownFees.Text = "Breakdown of Correspondents Fees"
        Me.tooltip.SetToolTip(Me.tabBreakdownFees, "Breakdown of Correspondents Fees")
        '
        'GbxTaxes
        '
        Me.GbxTaxes.Controls.Add(Me.lblCorresTotalTaxes)
        Me.GbxTaxes.Controls.Add(Me.txtCorresTotalTaxes)
        Me.GbxTaxes.Controls.Add(Me.txtCorresTotalVAT)
        Me.GbxTaxes.Controls.Add(Me.txtCorresLocalTax)
        Me.GbxTaxes.Controls.Add(Me.lblCorresTotalVAT)
        Me.GbxTaxes.Controls.Add(Me.lblCorresLocalTax)
        Me.GbxTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxTaxes.Location = New System.Drawing.Point(12, 367)
        Me.GbxTaxes.Name = "GbxTaxes"
        Me.GbxTaxes.Size = New System.Drawing.Size(610, 80)
        Me.GbxTaxes.TabIndex = 3
        Me.GbxTaxes.TabStop = False
        Me.GbxTaxes.Text = "Taxes"
        '
        'lblCorresTotalTaxes
        '
        Me.lblCorresTotalTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorresTotalTaxes.Location = New System.Drawing.Point(386, 59)
        Me.lblCorresTotalTaxes.Name = "lblCorresTotalTaxes"
        Me.lblCorresTotalTaxes.Size = New System.Drawing.Size(100, 17)
        Me.lblCorresTotalTaxes.TabIndex = 5
        Me.lblCorresTotalTaxes.Text = "Total Taxes :"
        Me.lblCorresTotalTaxes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtCorresTotalTaxes
        '
        Me.txtCorresTotalTaxes.BackColor = System.Drawing.Color.DarkGray
        Me.txtCorresTotalTaxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCorresTotalTaxes.Location = New System.Drawing.Point(493, 54)
        Me.txtCorresTotalTaxes.Name = "txtCorresTotalTaxes"
        Me.txtCorresTotalTaxes.ReadOnly = True
        Me.txtCorresTotalTaxes.Size = New System.Drawing.Size(100, 22)
        Me.txtCorresTotalTaxes.TabIndex = 4
        Me.txtCorresTotalTaxes.TabStop = False
        Me.txtCorresTotalTaxes.Text = "0"
        Me.txtCorresTotalTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCorresTotalVAT
        '
        Me.txtCorresTotalVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorresTotalVAT.Location = New System.Drawing.Point(120, 52)
        Me.txtCorresTotalVAT.MaxLength = 14
        Me.txtCorresTotalVAT.Name = "txtCorresTotalVAT"
        Me.txtCorresTotalVAT.Size = New System.Drawing.Size(100, 20)
        Me.txtCorresTotalVAT.TabIndex = 8
        Me.txtCorresTotalVAT.Text = "0"
        Me.txtCorresTotalVAT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCorresLocalTax
        '
        Me.txtCorresLocalTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCorresLocalTax.Location = New System.Drawing.Point(120, 20)
        Me.txtCorresLocalTax.MaxLength = 14
        Me.txtCorresLocalTax.Name = "txtCorresLocalTax"
        Me.txtCorresLocalTax.Size = New System.Drawing.Size(100, 20)
        Me.txtCorresLocalTax.TabIndex = 7
        Me.txtCorresLocalTax.Text = "0"
        Me.txtCorresLocalTax.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCorresTotalVAT
        '
        Me.lblCorresTotalVAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorresTotalVAT.Location = New System.Drawing.Point(41, 54)
        Me.lblCorresTotalVAT.Name = "lblCorresTotalVAT"
        Me.lblCorresTotalVAT.Size = New System.Drawing.Size(79, 17)
        Me.lblCorresTotalVAT.TabIndex = 1
        Me.lblCorresTotalVAT.Text = "Total VAT : "
        Me.lblCorresTotalVAT.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblCorresLocalTax
        '
        Me.lblCorresLocalTax.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorresLocalTax.Location = New System.Drawing.Point(17, 22)
        Me.lblCorresLocalTax.Name = "lblCorresLocalTax"
        Me.lblCorresLocalTax.Size = New System.Drawing.Size(100, 18)
        Me.lblCorresLocalTax.TabIndex = 0
        Me.lblCorresLocalTax.Text = "Total Local Taxes : "
        Me.lblCorresLocalTax.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'GbxDisbursements
        '
        Me.GbxDisbursements.Controls.Add(Me.dgvCorresDisburse)
        Me.GbxDisbursements.Controls.Add(Me.txtCorresTotalDisuburse)
        Me.GbxDisbursements.Controls.Add(Me.lblCorresTotalDisuburse)
        Me.GbxDisbursements.Controls.Add(Me.btnCorresDisbDelete)
        Me.GbxDisbursements.Controls.Add(Me.btnCorresDisbEdit)
        Me.GbxDisbursements.Controls.Add(Me.btnCorresDisbAdd)
        Me.GbxDisbursements.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxDisbursements.Location = New System.Drawing.Point(12, 193)
        Me.GbxDisbursements.Name = "GbxDisbursements"
        Me.GbxDisbursements.Size = New System.Drawing.Size(610, 155)
        Me.GbxDisbursements.TabIndex = 2
        Me.GbxDisbursements.TabStop = False
        Me.GbxDisbursements.Text = "Disbursements"
        '
        'dgvCorresDisburse
        '
        Me.dgvCorresDisburse.AllowUserToAddRows = False
        Me.dgvCorresDisburse.AllowUserToDeleteRows = False
        Me.dgvCorresDisburse.AllowUserToResizeRows = False
        Me.dgvCorresDisburse.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvCorresDisburse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle20.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle20.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle20.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle20.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle20.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle20.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCorresDisburse.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle20
        Me.dgvCorresDisburse.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle41.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle41.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle41.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCorresDisburse.DefaultCellStyle = DataGridViewCellStyle41
        Me.dgvCorresDisburse.EnableHeadersVisualStyles = False
        Me.dgvCorresDisburse.Location = New System.Drawing.Point(10, 20)
        Me.dgvCorresDisburse.Name = "dgvCorresDisburse"
        Me.dgvCorresDisburse.ReadOnly = True
        Me.dgvCorresDisburse.RowHeadersVisible = False
        Me.dgvCorresDisburse.RowTemplate.Height = 22
        Me.dgvCorresDisburse.Size = New System.Drawing.Size(590, 90)
        Me.dgvCorresDisburse.TabIndex = 0
        Me.dgvCorresDisburse.TabStop = False
        '
        'txtCorresTotalDisuburse
        '
        Me.txtCorresTotalDisuburse.BackColor = System.Drawing.Color.DarkGray
        Me.txtCorresTotalDisuburse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCorresTotalDisuburse.Location = New System.Drawing.Point(493, 125)
        Me.txtCorresTotalDisuburse.Name = "txtCorresTotalDisuburse"
        Me.txtCorresTotalDisuburse.ReadOnly = True
        Me.txtCorresTotalDisuburse.Size = New System.Drawing.Size(100, 22)
        Me.txtCorresTotalDisuburse.TabIndex = 0
        Me.txtCorresTotalDisuburse.TabStop = False
        Me.txtCorresTotalDisuburse.Text = "0"
        Me.txtCorresTotalDisuburse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCorresTotalDisuburse
        '
        Me.lblCorresTotalDisuburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorresTotalDisuburse.Location = New System.Drawing.Point(320, 130)
        Me.lblCorresTotalDisuburse.Name = "lblCorresTotalDisuburse"
        Me.lblCorresTotalDisuburse.Size = New System.Drawing.Size(171, 14)
        Me.lblCorresTotalDisuburse.TabIndex = 4
        Me.lblCorresTotalDisuburse.Text = "Total Disbursements : "
        Me.lblCorresTotalDisuburse.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCorresDisbDelete
        '
        Me.btnCorresDisbDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorresDisbDelete.Location = New System.Drawing.Point(176, 124)
        Me.btnCorresDisbDelete.Name = "btnCorresDisbDelete"
        Me.btnCorresDisbDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnCorresDisbDelete.TabIndex = 6
        Me.btnCorresDisbDelete.Text = "Delete"
        Me.btnCorresDisbDelete.UseVisualStyleBackColor = True
        '
        'btnCorresDisbEdit
        '
        Me.btnCorresDisbEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorresDisbEdit.Location = New System.Drawing.Point(95, 124)
        Me.btnCorresDisbEdit.Name = "btnCorresDisbEdit"
        Me.btnCorresDisbEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnCorresDisbEdit.TabIndex = 5
        Me.btnCorresDisbEdit.Text = "Edit"
        Me.btnCorresDisbEdit.UseVisualStyleBackColor = True
        '
        'btnCorresDisbAdd
        '
        Me.btnCorresDisbAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorresDisbAdd.Location = New System.Drawing.Point(14, 124)
        Me.btnCorresDisbAdd.Name = "btnCorresDisbAdd"
        Me.btnCorresDisbAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnCorresDisbAdd.TabIndex = 4
        Me.btnCorresDisbAdd.Text = "Add"
        Me.btnCorresDisbAdd.UseVisualStyleBackColor = True
        '
        'GbxFees
        '
        Me.GbxFees.Controls.Add(Me.dgvCorresFees)
        Me.GbxFees.Controls.Add(Me.txtCorresTotalPay)
        Me.GbxFees.Controls.Add(Me.lblCorresTotalPay)
        Me.GbxFees.Controls.Add(Me.btnCorresFeesDelete)
        Me.GbxFees.Controls.Add(Me.btnCorresFeesEdit)
        Me.GbxFees.Controls.Add(Me.btnCorresFeesAdd)
        Me.GbxFees.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxFees.Location = New System.Drawing.Point(12, 17)
        Me.GbxFees.Name = "GbxFees"
        Me.GbxFees.Size = New System.Drawing.Size(610, 155)
        Me.GbxFees.TabIndex = 1
        Me.GbxFees.TabStop = False
        Me.GbxFees.Text = "Fees"
        '
        'dgvCorresFees
        '
        Me.dgvCorresFees.AllowUserToAddRows = False
        Me.dgvCorresFees.AllowUserToDeleteRows = False
        Me.dgvCorresFees.AllowUserToResizeRows = False
        Me.dgvCorresFees.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvCorresFees.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle42.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle42.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle42.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle42.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle42.SelectionForeColor = System.Drawing.Color.White
        DataGridViewCellStyle42.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCorresFees.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle42
        Me.dgvCorresFees.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle21.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvCorresFees.DefaultCellStyle = DataGridViewCellStyle21
        Me.dgvCorresFees.EnableHeadersVisualStyles = False
        Me.dgvCorresFees.Location = New System.Drawing.Point(10, 20)
        Me.dgvCorresFees.Name = "dgvCorresFees"
        Me.dgvCorresFees.ReadOnly = True
        Me.dgvCorresFees.RowHeadersVisible = False
        Me.dgvCorresFees.RowTemplate.Height = 22
        Me.dgvCorresFees.Size = New System.Drawing.Size(590, 90)
        Me.dgvCorresFees.TabIndex = 0
        Me.dgvCorresFees.TabStop = False
        '
        'txtCorresTotalPay
        '
        Me.txtCorresTotalPay.BackColor = System.Drawing.Color.DarkGray
        Me.txtCorresTotalPay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtCorresTotalPay.Location = New System.Drawing.Point(493, 125)
        Me.txtCorresTotalPay.Name = "txtCorresTotalPay"
        Me.txtCorresTotalPay.ReadOnly = True
        Me.txtCorresTotalPay.Size = New System.Drawing.Size(100, 22)
        Me.txtCorresTotalPay.TabIndex = 5
        Me.txtCorresTotalPay.TabStop = False
        Me.txtCorresTotalPay.Text = "0"
        Me.txtCorresTotalPay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblCorresTotalPay
        '
        Me.lblCorresTotalPay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCorresTotalPay.Location = New System.Drawing.Point(362, 130)
        Me.lblCorresTotalPay.Name = "lblCorresTotalPay"
        Me.lblCorresTotalPay.Size = New System.Drawing.Size(124, 20)
        Me.lblCorresTotalPay.TabIndex = 4
        Me.lblCorresTotalPay.Text = "Total Payments :"
        Me.lblCorresTotalPay.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnCorresFeesDelete
        '
        Me.btnCorresFeesDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorresFeesDelete.Location = New System.Drawing.Point(176, 125)
        Me.btnCorresFeesDelete.Name = "btnCorresFeesDelete"
        Me.btnCorresFeesDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnCorresFeesDelete.TabIndex = 3
        Me.btnCorresFeesDelete.Text = "Delete"
        Me.btnCorresFeesDelete.UseVisualStyleBackColor = True
        '
        'btnCorresFeesEdit
        '
        Me.btnCorresFeesEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorresFeesEdit.Location = New System.Drawing.Point(95, 125)
        Me.btnCorresFeesEdit.Name = "btnCorresFeesEdit"
        Me.btnCorresFeesEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnCorresFeesEdit.TabIndex = 2
        Me.btnCorresFeesEdit.Text = "Edit"
        Me.btnCorresFeesEdit.UseVisualStyleBackColor = True
        '
        'btnCorresFeesAdd
        '
        Me.btnCorresFeesAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCorresFeesAdd.Location = New System.Drawing.Point(14, 125)
        Me.btnCorresFeesAdd.Name = "btnCorresFeesAdd"
        Me.btnCorresFeesAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnCorresFeesAdd.TabIndex = 1
        Me.btnCorresFeesAdd.Text = "Add"
        Me.btnCorresFeesAdd.UseVisualStyleBackColor = True
        '
        'tabThirdParties
        '
        Me.tabThirdParties.BackColor = System.Drawing.SystemColors.Control
        Me.tabThirdParties.Controls.Add(Me.GbxThirdPartyTaxes)
        Me.tabThirdParties.Controls.Add(Me.GbxThirdPartyDisburse)
        Me.tabThirdParties.Controls.Add(Me.GbxPayThirdPArties)
        Me.tabThirdParties.Location = New System.Drawing.Point(4, 22)
        Me.tabThirdParties.Name = "tabThirdParties"
        Me.tabThirdParties.Size = New System.Drawing.Size(632, 461)
        Me.tabThirdParties.TabIndex = 3
        Me.tabThirdParties.Text = "Payments To Third Parties"
        Me.tooltip.SetToolTip(Me.tabThirdParties, "Payments To Third Parties")
        '
        'GbxThirdPartyTaxes
        '
        Me.GbxThirdPartyTaxes.Controls.Add(Me.lblThirdPartyTotalTaxes)
        Me.GbxThirdPartyTaxes.Controls.Add(Me.txtThirdPartyTotalTaxes)
        Me.GbxThirdPartyTaxes.Controls.Add(Me.txtThirdPartyVATNumber)
        Me.GbxThirdPartyTaxes.Controls.Add(Me.txtThirdPartyLocalTaxes)
        Me.GbxThirdPartyTaxes.Controls.Add(Me.lblThirdPartyVATNumber)
        Me.GbxThirdPartyTaxes.Controls.Add(Me.lblThirdPartyLocalTaxes)
        Me.GbxThirdPartyTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxThirdPartyTaxes.Location = New System.Drawing.Point(12, 367)
        Me.GbxThirdPartyTaxes.Name = "GbxThirdPartyTaxes"
        Me.GbxThirdPartyTaxes.Size = New System.Drawing.Size(610, 80)
        Me.GbxThirdPartyTaxes.TabIndex = 3
        Me.GbxThirdPartyTaxes.TabStop = False
        Me.GbxThirdPartyTaxes.Text = "Taxes"
        '
        'lblThirdPartyTotalTaxes
        '
        Me.lblThirdPartyTotalTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThirdPartyTotalTaxes.Location = New System.Drawing.Point(386, 59)
        Me.lblThirdPartyTotalTaxes.Name = "lblThirdPartyTotalTaxes"
        Me.lblThirdPartyTotalTaxes.Size = New System.Drawing.Size(100, 17)
        Me.lblThirdPartyTotalTaxes.TabIndex = 5
        Me.lblThirdPartyTotalTaxes.Text = "Total Taxes :"
        Me.lblThirdPartyTotalTaxes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtThirdPartyTotalTaxes
        '
        Me.txtThirdPartyTotalTaxes.BackColor = System.Drawing.Color.DarkGray
        Me.txtThirdPartyTotalTaxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtThirdPartyTotalTaxes.Location = New System.Drawing.Point(493, 54)
        Me.txtThirdPartyTotalTaxes.Name = "txtThirdPartyTotalTaxes"
        Me.txtThirdPartyTotalTaxes.ReadOnly = True
        Me.txtThirdPartyTotalTaxes.Size = New System.Drawing.Size(100, 22)
        Me.txtThirdPartyTotalTaxes.TabIndex = 4
        Me.txtThirdPartyTotalTaxes.TabStop = False
        Me.txtThirdPartyTotalTaxes.Text = "0"
        Me.txtThirdPartyTotalTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtThirdPartyVATNumber
        '
        Me.txtThirdPartyVATNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThirdPartyVATNumber.Location = New System.Drawing.Point(120, 52)
        Me.txtThirdPartyVATNumber.MaxLength = 14
        Me.txtThirdPartyVATNumber.Name = "txtThirdPartyVATNumber"
        Me.txtThirdPartyVATNumber.Size = New System.Drawing.Size(100, 20)
        Me.txtThirdPartyVATNumber.TabIndex = 7
        Me.txtThirdPartyVATNumber.Text = "0"
        Me.txtThirdPartyVATNumber.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtThirdPartyLocalTaxes
        '
        Me.txtThirdPartyLocalTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtThirdPartyLocalTaxes.Location = New System.Drawing.Point(120, 20)
        Me.txtThirdPartyLocalTaxes.MaxLength = 14
        Me.txtThirdPartyLocalTaxes.Name = "txtThirdPartyLocalTaxes"
        Me.txtThirdPartyLocalTaxes.Size = New System.Drawing.Size(100, 20)
        Me.txtThirdPartyLocalTaxes.TabIndex = 6
        Me.txtThirdPartyLocalTaxes.Text = "0"
        Me.txtThirdPartyLocalTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThirdPartyVATNumber
        '
        Me.lblThirdPartyVATNumber.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThirdPartyVATNumber.Location = New System.Drawing.Point(43, 54)
        Me.lblThirdPartyVATNumber.Name = "lblThirdPartyVATNumber"
        Me.lblThirdPartyVATNumber.Size = New System.Drawing.Size(74, 17)
        Me.lblThirdPartyVATNumber.TabIndex = 1
        Me.lblThirdPartyVATNumber.Text = "Total VAT :"
        Me.lblThirdPartyVATNumber.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblThirdPartyLocalTaxes
        '
        Me.lblThirdPartyLocalTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThirdPartyLocalTaxes.Location = New System.Drawing.Point(19, 22)
        Me.lblThirdPartyLocalTaxes.Name = "lblThirdPartyLocalTaxes"
        Me.lblThirdPartyLocalTaxes.Size = New System.Drawing.Size(100, 18)
        Me.lblThirdPartyLocalTaxes.TabIndex = 0
        Me.lblThirdPartyLocalTaxes.Text = "Total Local Taxes :"
        '
        'GbxThirdPartyDisburse
        '
        Me.GbxThirdPartyDisburse.Controls.Add(Me.txtThirdPartyTotalDisburse)
        Me.GbxThirdPartyDisburse.Controls.Add(Me.lblThirdPartyTotalDisburse)
        Me.GbxThirdPartyDisburse.Controls.Add(Me.btnThirdPartyDisburseDelete)
        Me.GbxThirdPartyDisburse.Controls.Add(Me.btnThirdPartyDisburseEdit)
        Me.GbxThirdPartyDisburse.Controls.Add(Me.btnThirdPartyDisburseAdd)
        Me.GbxThirdPartyDisburse.Controls.Add(Me.dgvThirdPartyDisburse)
        Me.GbxThirdPartyDisburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxThirdPartyDisburse.Location = New System.Drawing.Point(12, 193)
        Me.GbxThirdPartyDisburse.Name = "GbxThirdPartyDisburse"
        Me.GbxThirdPartyDisburse.Size = New System.Drawing.Size(610, 155)
        Me.GbxThirdPartyDisburse.TabIndex = 2
        Me.GbxThirdPartyDisburse.TabStop = False
        Me.GbxThirdPartyDisburse.Text = "Disbursements"
        '
        'txtThirdPartyTotalDisburse
        '
        Me.txtThirdPartyTotalDisburse.BackColor = System.Drawing.Color.DarkGray
        Me.txtThirdPartyTotalDisburse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtThirdPartyTotalDisburse.Location = New System.Drawing.Point(493, 125)
        Me.txtThirdPartyTotalDisburse.Name = "txtThirdPartyTotalDisburse"
        Me.txtThirdPartyTotalDisburse.ReadOnly = True
        Me.txtThirdPartyTotalDisburse.Size = New System.Drawing.Size(100, 22)
        Me.txtThirdPartyTotalDisburse.TabIndex = 5
        Me.txtThirdPartyTotalDisburse.TabStop = False
        Me.txtThirdPartyTotalDisburse.Text = "0"
        Me.txtThirdPartyTotalDisburse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThirdPartyTotalDisburse
        '
        Me.lblThirdPartyTotalDisburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThirdPartyTotalDisburse.Location = New System.Drawing.Point(321, 130)
        Me.lblThirdPartyTotalDisburse.Name = "lblThirdPartyTotalDisburse"
        Me.lblThirdPartyTotalDisburse.Size = New System.Drawing.Size(166, 14)
        Me.lblThirdPartyTotalDisburse.TabIndex = 4
        Me.lblThirdPartyTotalDisburse.Text = "Total Disbursements :"
        Me.lblThirdPartyTotalDisburse.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnThirdPartyDisburseDelete
        '
        Me.btnThirdPartyDisburseDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThirdPartyDisburseDelete.Location = New System.Drawing.Point(176, 124)
        Me.btnThirdPartyDisburseDelete.Name = "btnThirdPartyDisburseDelete"
        Me.btnThirdPartyDisburseDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnThirdPartyDisburseDelete.TabIndex = 6
        Me.btnThirdPartyDisburseDelete.Text = "Delete"
        Me.btnThirdPartyDisburseDelete.UseVisualStyleBackColor = True
        '
        'btnThirdPartyDisburseEdit
        '
        Me.btnThirdPartyDisburseEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThirdPartyDisburseEdit.Location = New System.Drawing.Point(95, 124)
        Me.btnThirdPartyDisburseEdit.Name = "btnThirdPartyDisburseEdit"
        Me.btnThirdPartyDisburseEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnThirdPartyDisburseEdit.TabIndex = 5
        Me.btnThirdPartyDisburseEdit.Text = "Edit"
        Me.btnThirdPartyDisburseEdit.UseVisualStyleBackColor = True
        '
        'btnThirdPartyDisburseAdd
        '
        Me.btnThirdPartyDisburseAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThirdPartyDisburseAdd.Location = New System.Drawing.Point(14, 124)
        Me.btnThirdPartyDisburseAdd.Name = "btnThirdPartyDisburseAdd"
        Me.btnThirdPartyDisburseAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnThirdPartyDisburseAdd.TabIndex = 4
        Me.btnThirdPartyDisburseAdd.Text = "Add"
        Me.btnThirdPartyDisburseAdd.UseVisualStyleBackColor = True
        '
        'dgvThirdPartyDisburse
        '
        Me.dgvThirdPartyDisburse.AllowUserToAddRows = False
        Me.dgvThirdPartyDisburse.AllowUserToDeleteRows = False
        Me.dgvThirdPartyDisburse.AllowUserToResizeRows = False
        Me.dgvThirdPartyDisburse.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvThirdPartyDisburse.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvThirdPartyDisburse.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvThirdPartyDisburse.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle38.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle38.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle38.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle38.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle38.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle38.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvThirdPartyDisburse.DefaultCellStyle = DataGridViewCellStyle38
        Me.dgvThirdPartyDisburse.EnableHeadersVisualStyles = False
        Me.dgvThirdPartyDisburse.Location = New System.Drawing.Point(10, 20)
        Me.dgvThirdPartyDisburse.Name = "dgvThirdPartyDisburse"
        Me.dgvThirdPartyDisburse.ReadOnly = True
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvThirdPartyDisburse.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvThirdPartyDisburse.RowHeadersVisible = False
        Me.dgvThirdPartyDisburse.RowTemplate.Height = 22
        Me.dgvThirdPartyDisburse.Size = New System.Drawing.Size(590, 90)
        Me.dgvThirdPartyDisburse.TabIndex = 0
        '
        'GbxPayThirdPArties
        '
        Me.GbxPayThirdPArties.Controls.Add(Me.dgvThirdPartyPayments)
        Me.GbxPayThirdPArties.Controls.Add(Me.txtThirdPartyTotalPay)
        Me.GbxPayThirdPArties.Controls.Add(Me.lblThirdPartyTotalPay)
        Me.GbxPayThirdPArties.Controls.Add(Me.btnThirdPartyDelete)
        Me.GbxPayThirdPArties.Controls.Add(Me.btnThirdPartyEdit)
        Me.GbxPayThirdPArties.Controls.Add(Me.btnThirdPartyAdd)
        Me.GbxPayThirdPArties.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxPayThirdPArties.Location = New System.Drawing.Point(12, 17)
        Me.GbxPayThirdPArties.Name = "GbxPayThirdPArties"
        Me.GbxPayThirdPArties.Size = New System.Drawing.Size(610, 155)
        Me.GbxPayThirdPArties.TabIndex = 1
        Me.GbxPayThirdPArties.TabStop = False
        Me.GbxPayThirdPArties.Text = "Payment  To Third Parties"
        '
        'dgvThirdPartyPayments
        '
        Me.dgvThirdPartyPayments.AllowUserToAddRows = False
        Me.dgvThirdPartyPayments.AllowUserToDeleteRows = False
        Me.dgvThirdPartyPayments.AllowUserToResizeRows = False
        Me.dgvThirdPartyPayments.BackgroundColor = System.Drawing.Color.LightGray
        Me.dgvThirdPartyPayments.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle22.BackColor = System.Drawing.Color.DarkGray
        DataGridViewCellStyle22.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle22.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle22.SelectionBackColor = System.Drawing.SystemColors.ControlLightLight
        DataGridViewCellStyle22.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle22.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvThirdPartyPayments.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle22
        Me.dgvThirdPartyPayments.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle19.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvThirdPartyPayments.DefaultCellStyle = DataGridViewCellStyle19
        Me.dgvThirdPartyPayments.EnableHeadersVisualStyles = False
        Me.dgvThirdPartyPayments.Location = New System.Drawing.Point(10, 20)
        Me.dgvThirdPartyPayments.Name = "dgvThirdPartyPayments"
        Me.dgvThirdPartyPayments.ReadOnly = True
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle39.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle39.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle39.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle39.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle39.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle39.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvThirdPartyPayments.RowHeadersDefaultCellStyle = DataGridViewCellStyle39
        Me.dgvThirdPartyPayments.RowHeadersVisible = False
        Me.dgvThirdPartyPayments.RowTemplate.Height = 22
        Me.dgvThirdPartyPayments.Size = New System.Drawing.Size(590, 90)
        Me.dgvThirdPartyPayments.TabIndex = 0
        Me.dgvThirdPartyPayments.TabStop = False
        '
        'txtThirdPartyTotalPay
        '
        Me.txtThirdPartyTotalPay.BackColor = System.Drawing.Color.DarkGray
        Me.txtThirdPartyTotalPay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtThirdPartyTotalPay.Location = New System.Drawing.Point(493, 125)
        Me.txtThirdPartyTotalPay.Name = "txtThirdPartyTotalPay"
        Me.txtThirdPartyTotalPay.ReadOnly = True
        Me.txtThirdPartyTotalPay.Size = New System.Drawing.Size(100, 22)
        Me.txtThirdPartyTotalPay.TabIndex = 5
        Me.txtThirdPartyTotalPay.TabStop = False
        Me.txtThirdPartyTotalPay.Text = "0"
        Me.txtThirdPartyTotalPay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblThirdPartyTotalPay
        '
        Me.lblThirdPartyTotalPay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblThirdPartyTotalPay.Location = New System.Drawing.Point(362, 130)
        Me.lblThirdPartyTotalPay.Name = "lblThirdPartyTotalPay"
        Me.lblThirdPartyTotalPay.Size = New System.Drawing.Size(124, 16)
        Me.lblThirdPartyTotalPay.TabIndex = 4
        Me.lblThirdPartyTotalPay.Text = "Total Payments :"
        Me.lblThirdPartyTotalPay.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnThirdPartyDelete
        '
        Me.btnThirdPartyDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThirdPartyDelete.Location = New System.Drawing.Point(176, 125)
        Me.btnThirdPartyDelete.Name = "btnThirdPartyDelete"
        Me.btnThirdPartyDelete.Size = New System.Drawing.Size(75, 23)
        Me.btnThirdPartyDelete.TabIndex = 3
        Me.btnThirdPartyDelete.Text = "Delete"
        Me.btnThirdPartyDelete.UseVisualStyleBackColor = True
        '
        'btnThirdPartyEdit
        '
        Me.btnThirdPartyEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThirdPartyEdit.Location = New System.Drawing.Point(95, 125)
        Me.btnThirdPartyEdit.Name = "btnThirdPartyEdit"
        Me.btnThirdPartyEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnThirdPartyEdit.TabIndex = 2
        Me.btnThirdPartyEdit.Text = "Edit"
        Me.btnThirdPartyEdit.UseVisualStyleBackColor = True
        '
        'btnThirdPartyAdd
        '
        Me.btnThirdPartyAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnThirdPartyAdd.Location = New System.Drawing.Point(14, 125)
        Me.btnThirdPartyAdd.Name = "btnThirdPartyAdd"
        Me.btnThirdPartyAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnThirdPartyAdd.TabIndex = 1
        Me.btnThirdPartyAdd.Text = "Add"
        Me.btnThirdPartyAdd.UseVisualStyleBackColor = True
        '
        'tabOtherInfo
        '
        Me.tabOtherInfo.BackColor = System.Drawing.SystemColors.Control
        Me.tabOtherInfo.Controls.Add(Me.GroupBox3)
        Me.tabOtherInfo.Controls.Add(Me.GbxAttachments)
        Me.tabOtherInfo.Location = New System.Drawing.Point(4, 22)
        Me.tabOtherInfo.Name = "tabOtherInfo"
        Me.tabOtherInfo.Size = New System.Drawing.Size(632, 461)
        Me.tabOtherInfo.TabIndex = 4
        Me.tabOtherInfo.Text = "Other Information"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtOtherInfoOptional)
        Me.GroupBox3.Controls.Add(Me.lblOtherInfoInvoice)
        Me.GroupBox3.Controls.Add(Me.lblCharacterLength)
        Me.GroupBox3.Controls.Add(Me.lblCharacters)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold)
        Me.GroupBox3.Location = New System.Drawing.Point(18, 11)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(587, 221)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Other Information (optional)"
        '
        'txtOtherInfoOptional
        '
        Me.txtOtherInfoOptional.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOtherInfoOptional.Location = New System.Drawing.Point(13, 40)
        Me.txtOtherInfoOptional.MaxLength = 2500
        Me.txtOtherInfoOptional.Multiline = True
        Me.txtOtherInfoOptional.Name = "txtOtherInfoOptional"
        Me.txtOtherInfoOptional.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtOtherInfoOptional.Size = New System.Drawing.Size(554, 152)
        Me.txtOtherInfoOptional.TabIndex = 1
        '
        'lblOtherInfoInvoice
        '
        Me.lblOtherInfoInvoice.AutoSize = True
        Me.lblOtherInfoInvoice.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOtherInfoInvoice.Location = New System.Drawing.Point(10, 24)
        Me.lblOtherInfoInvoice.Name = "lblOtherInfoInvoice"
        Me.lblOtherInfoInvoice.Size = New System.Drawing.Size(265, 13)
        Me.lblOtherInfoInvoice.TabIndex = 4
        Me.lblOtherInfoInvoice.Text = "Please only include information relating to the invoice."
        '
        'lblCharacterLength
        '
        Me.lblCharacterLength.AutoSize = True
        Me.lblCharacterLength.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCharacterLength.Location = New System.Drawing.Point(126, 199)
        Me.lblCharacterLength.Name = "lblCharacterLength"
        Me.lblCharacterLength.Size = New System.Drawing.Size(0, 13)
        Me.lblCharacterLength.TabIndex = 5
        '
        'lblCharacters
        '
        Me.lblCharacters.AutoSize = True
        Me.lblCharacters.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCharacters.Location = New System.Drawing.Point(10, 198)
        Me.lblCharacters.Name = "lblCharacters"
        Me.lblCharacters.Size = New System.Drawing.Size(117, 13)
        Me.lblCharacters.TabIndex = 3
        Me.lblCharacters.Text = "Characters Remaining :"
        '
        'GbxAttachments
        '
        Me.GbxAttachments.Controls.Add(Me.Label3)
        Me.GbxAttachments.Controls.Add(Me.lblFileLenght)
        Me.GbxAttachments.Controls.Add(Me.Label2)
        Me.GbxAttachments.Controls.Add(Me.lblFileSize)
        Me.GbxAttachments.Controls.Add(Me.lstAttached)
        Me.GbxAttachments.Controls.Add(Me.btnOtherInfoView)
        Me.GbxAttachments.Controls.Add(Me.btnOtherInfoRemove)
        Me.GbxAttachments.Controls.Add(Me.btnOtherInfoAdd)
        Me.GbxAttachments.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GbxAttachments.Location = New System.Drawing.Point(18, 242)
        Me.GbxAttachments.Name = "GbxAttachments"
        Me.GbxAttachments.Size = New System.Drawing.Size(587, 207)
        Me.GbxAttachments.TabIndex = 2
        Me.GbxAttachments.TabStop = False
        Me.GbxAttachments.Text = "Attachments"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(25, 189)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "(In Bytes)"
        '
        'lblFileLenght
        '
        Me.lblFileLenght.AutoSize = True
        Me.lblFileLenght.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileLenght.Location = New System.Drawing.Point(114, 176)
        Me.lblFileLenght.Name = "lblFileLenght"
        Me.lblFileLenght.Size = New System.Drawing.Size(0, 13)
        Me.lblFileLenght.TabIndex = 7
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(293, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(0, 16)
        Me.Label2.TabIndex = 6
        '
        'lblFileSize
        '
        Me.lblFileSize.AutoSize = True
        Me.lblFileSize.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFileSize.Location = New System.Drawing.Point(9, 176)
        Me.lblFileSize.Name = "lblFileSize"
        Me.lblFileSize.Size = New System.Drawing.Size(105, 13)
        Me.lblFileSize.TabIndex = 5
        Me.lblFileSize.Text = "File Size Remaining :"
        '
        'lstAttached
        '
        Me.lstAttached.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstAttached.FormattingEnabled = True
        Me.lstAttached.Location = New System.Drawing.Point(13, 71)
        Me.lstAttached.Name = "lstAttached"
        Me.lstAttached.Size = New System.Drawing.Size(554, 95)
        Me.lstAttached.TabIndex = 6
        '
        'btnOtherInfoView
        '
        Me.btnOtherInfoView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOtherInfoView.Location = New System.Drawing.Point(224, 34)
        Me.btnOtherInfoView.Name = "btnOtherInfoView"
        Me.btnOtherInfoView.Size = New System.Drawing.Size(90, 23)
        Me.btnOtherInfoView.TabIndex = 4
        Me.btnOtherInfoView.Text = "View"
        Me.btnOtherInfoView.UseVisualStyleBackColor = True
        '
        'btnOtherInfoRemove
        '
        Me.btnOtherInfoRemove.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOtherInfoRemove.Location = New System.Drawing.Point(117, 34)
        Me.btnOtherInfoRemove.Name = "btnOtherInfoRemove"
        Me.btnOtherInfoRemove.Size = New System.Drawing.Size(90, 23)
        Me.btnOtherInfoRemove.TabIndex = 3
        Me.btnOtherInfoRemove.Text = "Remove"
        Me.btnOtherInfoRemove.UseVisualStyleBackColor = True
        '
        'btnOtherInfoAdd
        '
        Me.btnOtherInfoAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOtherInfoAdd.Location = New System.Drawing.Point(12, 34)
        Me.btnOtherInfoAdd.Name = "btnOtherInfoAdd"
        Me.btnOtherInfoAdd.Size = New System.Drawing.Size(90, 23)
        Me.btnOtherInfoAdd.TabIndex = 2
        Me.btnOtherInfoAdd.Text = "Add"
        Me.btnOtherInfoAdd.UseVisualStyleBackColor = True
        '
        'tabSummary
        '
        Me.tabSummary.BackColor = System.Drawing.SystemColors.Control
        Me.tabSummary.Controls.Add(Me.txtAmtPayable)
        Me.tabSummary.Controls.Add(Me.Label1)
        Me.tabSummary.Controls.Add(Me.txtSummaryTotalThirdPartyTaxes)
        Me.tabSummary.Controls.Add(Me.txtSummaryTotalThirdPartyDisburse)
        Me.tabSummary.Controls.Add(Me.txtSummaryTotalThirdPartyFees)
        Me.tabSummary.Controls.Add(Me.txtSummaryTotalTaxes)
        Me.tabSummary.Controls.Add(Me.txtSummaryTotalDisburse)
        Me.tabSummary.Controls.Add(Me.txtSummaryTotalFees)
        Me.tabSummary.Controls.Add(Me.lblSummaryTotalThirdPartyTaxes)
        Me.tabSummary.Controls.Add(Me.lblSummaryTotalThirdPartyDisburse)
        Me.tabSummary.Controls.Add(Me.lblSummaryTotalThirdPartyFees)
        Me.tabSummary.Controls.Add(Me.lblSummaryTotalTaxes)
        Me.tabSummary.Controls.Add(Me.lblSummaryTotalDisburse)
        Me.tabSummary.Controls.Add(Me.lblSummaryTotalFees)
        Me.tabSummary.Location = New System.Drawing.Point(4, 22)
        Me.tabSummary.Name = "tabSummary"
        Me.tabSummary.Size = New System.Drawing.Size(632, 461)
        Me.tabSummary.TabIndex = 5
        Me.tabSummary.Text = "Summary"
        '
        'txtAmtPayable
        '
        Me.txtAmtPayable.BackColor = System.Drawing.Color.DarkGray
        Me.txtAmtPayable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmtPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmtPayable.Location = New System.Drawing.Point(300, 313)
        Me.txtAmtPayable.Multiline = True
        Me.txtAmtPayable.Name = "txtAmtPayable"
        Me.txtAmtPayable.ReadOnly = True
        Me.txtAmtPayable.Size = New System.Drawing.Size(100, 22)
        Me.txtAmtPayable.TabIndex = 13
        Me.txtAmtPayable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtAmtPayable.Visible = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(141, 317)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(143, 15)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "Amount Payable :"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.Label1.Visible = False
        '
        'txtSummaryTotalThirdPartyTaxes
        '
        Me.txtSummaryTotalThirdPartyTaxes.BackColor = System.Drawing.Color.DarkGray
        Me.txtSummaryTotalThirdPartyTaxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSummaryTotalThirdPartyTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSummaryTotalThirdPartyTaxes.Location = New System.Drawing.Point(300, 272)
        Me.txtSummaryTotalThirdPartyTaxes.Multiline = True
        Me.txtSummaryTotalThirdPartyTaxes.Name = "txtSummaryTotalThirdPartyTaxes"
        Me.txtSummaryTotalThirdPartyTaxes.ReadOnly = True
        Me.txtSummaryTotalThirdPartyTaxes.Size = New System.Drawing.Size(100, 22)
        Me.txtSummaryTotalThirdPartyTaxes.TabIndex = 0
        Me.txtSummaryTotalThirdPartyTaxes.TabStop = False
        Me.txtSummaryTotalThirdPartyTaxes.Text = "0"
        Me.txtSummaryTotalThirdPartyTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSummaryTotalThirdPartyDisburse
        '
        Me.txtSummaryTotalThirdPartyDisburse.BackColor = System.Drawing.Color.DarkGray
        Me.txtSummaryTotalThirdPartyDisburse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSummaryTotalThirdPartyDisburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSummaryTotalThirdPartyDisburse.Location = New System.Drawing.Point(300, 233)
        Me.txtSummaryTotalThirdPartyDisburse.Multiline = True
        Me.txtSummaryTotalThirdPartyDisburse.Name = "txtSummaryTotalThirdPartyDisburse"
        Me.txtSummaryTotalThirdPartyDisburse.ReadOnly = True
        Me.txtSummaryTotalThirdPartyDisburse.Size = New System.Drawing.Size(100, 22)
        Me.txtSummaryTotalThirdPartyDisburse.TabIndex = 0
        Me.txtSummaryTotalThirdPartyDisburse.TabStop = False
        Me.txtSummaryTotalThirdPartyDisburse.Text = "0"
        Me.txtSummaryTotalThirdPartyDisburse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSummaryTotalThirdPartyFees
        '
        Me.txtSummaryTotalThirdPartyFees.BackColor = System.Drawing.Color.DarkGray
        Me.txtSummaryTotalThirdPartyFees.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSummaryTotalThirdPartyFees.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSummaryTotalThirdPartyFees.Location = New System.Drawing.Point(300, 193)
        Me.txtSummaryTotalThirdPartyFees.Multiline = True
        Me.txtSummaryTotalThirdPartyFees.Name = "txtSummaryTotalThirdPartyFees"
        Me.txtSummaryTotalThirdPartyFees.ReadOnly = True
        Me.txtSummaryTotalThirdPartyFees.Size = New System.Drawing.Size(100, 22)
        Me.txtSummaryTotalThirdPartyFees.TabIndex = 0
        Me.txtSummaryTotalThirdPartyFees.TabStop = False
        Me.txtSummaryTotalThirdPartyFees.Text = "0"
        Me.txtSummaryTotalThirdPartyFees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSummaryTotalTaxes
        '
        Me.txtSummaryTotalTaxes.BackColor = System.Drawing.Color.DarkGray
        Me.txtSummaryTotalTaxes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSummaryTotalTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSummaryTotalTaxes.Location = New System.Drawing.Point(300, 152)
        Me.txtSummaryTotalTaxes.Multiline = True
        Me.txtSummaryTotalTaxes.Name = "txtSummaryTotalTaxes"
        Me.txtSummaryTotalTaxes.ReadOnly = True
        Me.txtSummaryTotalTaxes.Size = New System.Drawing.Size(100, 22)
        Me.txtSummaryTotalTaxes.TabIndex = 0
        Me.txtSummaryTotalTaxes.TabStop = False
        Me.txtSummaryTotalTaxes.Text = "0"
        Me.txtSummaryTotalTaxes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSummaryTotalDisburse
        '
        Me.txtSummaryTotalDisburse.BackColor = System.Drawing.Color.DarkGray
        Me.txtSummaryTotalDisburse.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSummaryTotalDisburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSummaryTotalDisburse.Location = New System.Drawing.Point(300, 113)
        Me.txtSummaryTotalDisburse.Multiline = True
        Me.txtSummaryTotalDisburse.Name = "txtSummaryTotalDisburse"
        Me.txtSummaryTotalDisburse.ReadOnly = True
        Me.txtSummaryTotalDisburse.Size = New System.Drawing.Size(100, 22)
        Me.txtSummaryTotalDisburse.TabIndex = 0
        Me.txtSummaryTotalDisburse.TabStop = False
        Me.txtSummaryTotalDisburse.Text = "0"
        Me.txtSummaryTotalDisburse.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSummaryTotalFees
        '
        Me.txtSummaryTotalFees.BackColor = System.Drawing.Color.DarkGray
        Me.txtSummaryTotalFees.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSummaryTotalFees.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSummaryTotalFees.Location = New System.Drawing.Point(300, 72)
        Me.txtSummaryTotalFees.Multiline = True
        Me.txtSummaryTotalFees.Name = "txtSummaryTotalFees"
        Me.txtSummaryTotalFees.ReadOnly = True
        Me.txtSummaryTotalFees.Size = New System.Drawing.Size(100, 22)
        Me.txtSummaryTotalFees.TabIndex = 0
        Me.txtSummaryTotalFees.TabStop = False
        Me.txtSummaryTotalFees.Text = "0"
        Me.txtSummaryTotalFees.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSummaryTotalThirdPartyTaxes
        '
        Me.lblSummaryTotalThirdPartyTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTotalThirdPartyTaxes.Location = New System.Drawing.Point(94, 277)
        Me.lblSummaryTotalThirdPartyTaxes.Name = "lblSummaryTotalThirdPartyTaxes"
        Me.lblSummaryTotalThirdPartyTaxes.Size = New System.Drawing.Size(195, 17)
        Me.lblSummaryTotalThirdPartyTaxes.TabIndex = 5
        Me.lblSummaryTotalThirdPartyTaxes.Text = "Total Third Party Taxes : "
        Me.lblSummaryTotalThirdPartyTaxes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSummaryTotalThirdPartyDisburse
        '
        Me.lblSummaryTotalThirdPartyDisburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTotalThirdPartyDisburse.Location = New System.Drawing.Point(46, 236)
        Me.lblSummaryTotalThirdPartyDisburse.Name = "lblSummaryTotalThirdPartyDisburse"
        Me.lblSummaryTotalThirdPartyDisburse.Size = New System.Drawing.Size(243, 19)
        Me.lblSummaryTotalThirdPartyDisburse.TabIndex = 4
        Me.lblSummaryTotalThirdPartyDisburse.Text = "Total Third Party Disbursements : "
        Me.lblSummaryTotalThirdPartyDisburse.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSummaryTotalThirdPartyFees
        '
        Me.lblSummaryTotalThirdPartyFees.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTotalThirdPartyFees.Location = New System.Drawing.Point(116, 196)
        Me.lblSummaryTotalThirdPartyFees.Name = "lblSummaryTotalThirdPartyFees"
        Me.lblSummaryTotalThirdPartyFees.Size = New System.Drawing.Size(173, 19)
        Me.lblSummaryTotalThirdPartyFees.TabIndex = 3
        Me.lblSummaryTotalThirdPartyFees.Text = "Total Third Party Fees : "
        Me.lblSummaryTotalThirdPartyFees.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSummaryTotalTaxes
        '
        Me.lblSummaryTotalTaxes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTotalTaxes.Location = New System.Drawing.Point(173, 157)
        Me.lblSummaryTotalTaxes.Name = "lblSummaryTotalTaxes"
        Me.lblSummaryTotalTaxes.Size = New System.Drawing.Size(116, 19)
        Me.lblSummaryTotalTaxes.TabIndex = 2
        Me.lblSummaryTotalTaxes.Text = "Total Taxes : "
        Me.lblSummaryTotalTaxes.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSummaryTotalDisburse
        '
        Me.lblSummaryTotalDisburse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTotalDisburse.Location = New System.Drawing.Point(125, 117)
        Me.lblSummaryTotalDisburse.Name = "lblSummaryTotalDisburse"
        Me.lblSummaryTotalDisburse.Size = New System.Drawing.Size(164, 19)
        Me.lblSummaryTotalDisburse.TabIndex = 1
        Me.lblSummaryTotalDisburse.Text = "Total Disbursements :"
        Me.lblSummaryTotalDisburse.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblSummaryTotalFees
        '
        Me.lblSummaryTotalFees.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSummaryTotalFees.Location = New System.Drawing.Point(189, 77)
        Me.lblSummaryTotalFees.Name = "lblSummaryTotalFees"
        Me.lblSummaryTotalFees.Size = New System.Drawing.Size(100, 19)
        Me.lblSummaryTotalFees.TabIndex = 0
        Me.lblSummaryTotalFees.Text = "Total Fees :"
        Me.lblSummaryTotalFees.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblAmtPayable
        '
        Me.lblAmtPayable.AutoSize = True
        Me.lblAmtPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAmtPayable.Location = New System.Drawing.Point(12, 503)
        Me.lblAmtPayable.Name = "lblAmtPayable"
        Me.lblAmtPayable.Size = New System.Drawing.Size(133, 16)
        Me.lblAmtPayable.TabIndex = 1
        Me.lblAmtPayable.Text = "Amount Payable : "
        '
        'txtAmtPayable1
        '
        Me.txtAmtPayable1.BackColor = System.Drawing.Color.DarkGray
        Me.txtAmtPayable1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmtPayable1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmtPayable1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.txtAmtPayable1.Location = New System.Drawing.Point(147, 501)
        Me.txtAmtPayable1.Name = "txtAmtPayable1"
        Me.txtAmtPayable1.Size = New System.Drawing.Size(41, 21)
        Me.txtAmtPayable1.TabIndex = 0
        Me.txtAmtPayable1.TabStop = False
        Me.txtAmtPayable1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'txtAmountPayable
        '
        Me.txtAmountPayable.BackColor = System.Drawing.Color.DarkGray
        Me.txtAmountPayable.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtAmountPayable.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtAmountPayable.Location = New System.Drawing.Point(196, 501)
        Me.txtAmountPayable.Name = "txtAmountPayable"
        Me.txtAmountPayable.ReadOnly = True
        Me.txtAmountPayable.Size = New System.Drawing.Size(123, 20)
        Me.txtAmountPayable.TabIndex = 0
        Me.txtAmountPayable.TabStop = False
        Me.txtAmountPayable.Text = "0"
        Me.txtAmountPayable.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'pnlButtonGroup
        '
        Me.pnlButtonGroup.Controls.Add(Me.btnAdjustTotal)
        Me.pnlButtonGroup.Controls.Add(Me.btnCancel)
        Me.pnlButtonGroup.Controls.Add(Me.btnSave)
        Me.pnlButtonGroup.Controls.Add(Me.btnPrint)
        Me.pnlButtonGroup.Controls.Add(Me.btnNext)
        Me.pnlButtonGroup.Controls.Add(Me.btnPrevious)
        Me.pnlButtonGroup.Location = New System.Drawing.Point(61, 522)
        Me.pnlButtonGroup.Name = "pnlButtonGroup"
        Me.pnlButtonGroup.Size = New System.Drawing.Size(593, 44)
        Me.pnlButtonGroup.TabIndex = 6
        '
        'btnAdjustTotal
        '
        Me.btnAdjustTotal.FlatAppearance.BorderColor = System.Drawing.Color.Black
        Me.btnAdjustTotal.FlatAppearance.MouseDownBackColor = System.Drawing.Color.White
        Me.btnAdjustTotal.Location = New System.Drawing.Point(6, 12)
        Me.btnAdjustTotal.Name = "btnAdjustTotal"
        Me.btnAdjustTotal.Size = New System.Drawing.Size(90, 25)
        Me.btnAdjustTotal.TabIndex = 5
        Me.btnAdjustTotal.Text = "Adjust Total"
        Me.btnAdjustTotal.UseVisualStyleBackColor = True
        Me.btnAdjustTotal.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(491, 12)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 25)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Cancel"
        Me.tooltip.SetToolTip(Me.btnCancel, "Close without saving")
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(394, 12)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(90, 25)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "Save"
        Me.tooltip.SetToolTip(Me.btnSave, "Save Invoice")
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(297, 12)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(90, 25)
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Text = "Print Preview"
        Me.tooltip.SetToolTip(Me.btnPrint, "Preview")
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(200, 12)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(90, 25)
        Me.btnNext.TabIndex = 0
        Me.btnNext.Text = "Next >>"
        Me.tooltip.SetToolTip(Me.btnNext, "Next Tab")
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnPrevious
        '
        Me.btnPrevious.Location = New System.Drawing.Point(103, 12)
        Me.btnPrevious.Name = "btnPrevious"
        Me.btnPrevious.Size = New System.Drawing.Size(90, 25)
        Me.btnPrevious.TabIndex = 0
        Me.btnPrevious.Text = "<< Previous"
        Me.tooltip.SetToolTip(Me.btnPrevious, "Previous Tab")
        Me.btnPrevious.UseVisualStyleBackColor = True
        '
        'tooltip
        '
        Me.tooltip.ShowAlways = True
        '
        'frmFees
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(668, 567)
        Me.Controls.Add(Me.pnlButtonGroup)
        Me.Controls.Add(Me.txtAmountPayable)
        Me.Controls.Add(Me.txtAmtPayable1)
        Me.Controls.Add(Me.lblAmtPayable)
        Me.Controls.Add(Me.TabFee)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmFees"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Standard Invoice"
        Me.TabFee.ResumeLayout(False)
        Me.tabGeneralInfo.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GbxInvoiceFrom.ResumeLayout(False)
        Me.GbxInvoiceFrom.PerformLayout()
        Me.GbxInvoiceTo.ResumeLayout(False)
        Me.GbxInvoiceTo.PerformLayout()
        Me.tabPayeeDetails.ResumeLayout(False)
        Me.GbxRemittIns.ResumeLayout(False)
        Me.GbxRemittIns.PerformLayout()
        Me.GbxPayee.ResumeLayout(False)
        Me.GbxPayee.PerformLayout()
        Me.tabBreakdownFees.ResumeLayout(False)
        Me.GbxTaxes.ResumeLayout(False)
        Me.GbxTaxes.PerformLayout()
        Me.GbxDisbursements.ResumeLayout(False)
        Me.GbxDisbursements.PerformLayout()
        CType(Me.dgvCorresDisburse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbxFees.ResumeLayout(False)
        Me.GbxFees.PerformLayout()
        CType(Me.dgvCorresFees, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabThirdParties.ResumeLayout(False)
        Me.GbxThirdPartyTaxes.ResumeLayout(False)
        Me.GbxThirdPartyTaxes.PerformLayout()
        Me.GbxThirdPartyDisburse.ResumeLayout(False)
        Me.GbxThirdPartyDisburse.PerformLayout()
        CType(Me.dgvThirdPartyDisburse, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GbxPayThirdPArties.ResumeLayout(False)
        Me.GbxPayThirdPArties.PerformLayout()
        CType(Me.dgvThirdPartyPayments, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOtherInfo.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GbxAttachments.ResumeLayout(False)
        Me.GbxAttachments.PerformLayout()
        Me.tabSummary.ResumeLayout(False)
        Me.tabSummary.PerformLayout()
        Me.pnlButtonGroup.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
