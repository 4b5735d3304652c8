Partial Class frmFees
    Inherits System.Windows.Forms.Form

#Region "CorresPondent"

    Friend WithEvents txtCorresTotalVAT As System.Windows.Forms.TextBox
    Friend WithEvents txtCorresLocalTax As System.Windows.Forms.TextBox
    Friend WithEvents lblCorresTotalVAT As System.Windows.Forms.Label
    Friend WithEvents lblCorresLocalTax As System.Windows.Forms.Label
    Friend WithEvents lblCorresTotalTaxes As System.Windows.Forms.Label
    Friend WithEvents txtCorresTotalTaxes As System.Windows.Forms.TextBox
    Friend WithEvents GbxThirdPartyTaxes As System.Windows.Forms.GroupBox
    Friend WithEvents lblThirdPartyTotalTaxes As System.Windows.Forms.Label
    Friend WithEvents txtThirdPartyTotalTaxes As System.Windows.Forms.TextBox
    Friend WithEvents txtThirdPartyVATNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtThirdPartyLocalTaxes As System.Windows.Forms.TextBox
    Friend WithEvents lblThirdPartyVATNumber As System.Windows.Forms.Label
    Friend WithEvents lblThirdPartyLocalTaxes As System.Windows.Forms.Label
    Friend WithEvents GbxThirdPartyDisburse As System.Windows.Forms.GroupBox
    Friend WithEvents txtThirdPartyTotalDisburse As System.Windows.Forms.TextBox
    Friend WithEvents lblThirdPartyTotalDisburse As System.Windows.Forms.Label
    Friend WithEvents btnThirdPartyDisburseDelete As System.Windows.Forms.Button
    Friend WithEvents btnThirdPartyDisburseEdit As System.Windows.Forms.Button
    Friend WithEvents btnThirdPartyDisburseAdd As System.Windows.Forms.Button
    Friend WithEvents dgvThirdPartyDisburse As System.Windows.Forms.DataGridView
    Friend WithEvents GbxPayThirdPArties As System.Windows.Forms.GroupBox
    Friend WithEvents txtThirdPartyTotalPay As System.Windows.Forms.TextBox
    Friend WithEvents lblThirdPartyTotalPay As System.Windows.Forms.Label
    Friend WithEvents btnThirdPartyDelete As System.Windows.Forms.Button
    Friend WithEvents btnThirdPartyEdit As System.Windows.Forms.Button
    Friend WithEvents btnThirdPartyAdd As System.Windows.Forms.Button
    Friend WithEvents dgvThirdPartyPayments As System.Windows.Forms.DataGridView
    Friend WithEvents GbxAttachments As System.Windows.Forms.GroupBox
    Friend WithEvents btnOtherInfoView As System.Windows.Forms.Button
    Friend WithEvents btnOtherInfoRemove As System.Windows.Forms.Button
    Friend WithEvents btnOtherInfoAdd As System.Windows.Forms.Button
    Friend WithEvents lblOtherInfoInvoice As System.Windows.Forms.Label
    Friend WithEvents lblCharacters As System.Windows.Forms.Label
    Friend WithEvents txtSummaryTotalThirdPartyTaxes As System.Windows.Forms.TextBox
    Friend WithEvents txtSummaryTotalThirdPartyDisburse As System.Windows.Forms.TextBox
    Friend WithEvents txtSummaryTotalThirdPartyFees As System.Windows.Forms.TextBox
    Friend WithEvents txtSummaryTotalTaxes As System.Windows.Forms.TextBox
    Friend WithEvents txtSummaryTotalDisburse As System.Windows.Forms.TextBox
    Friend WithEvents txtSummaryTotalFees As System.Windows.Forms.TextBox
    Friend WithEvents lblSummaryTotalThirdPartyTaxes As System.Windows.Forms.Label
    Friend WithEvents lblSummaryTotalThirdPartyDisburse As System.Windows.Forms.Label
    Friend WithEvents lblSummaryTotalThirdPartyFees As System.Windows.Forms.Label
    Friend WithEvents lblSummaryTotalTaxes As System.Windows.Forms.Label
    Friend WithEvents lblSummaryTotalDisburse As System.Windows.Forms.Label
    Friend WithEvents lblSummaryTotalFees As System.Windows.Forms.Label
    Friend WithEvents btnAdjustTotal As System.Windows.Forms.Button
    Friend WithEvents lstAttached As System.Windows.Forms.ListBox
    Friend WithEvents txtAmtPayable As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAddress As System.Windows.Forms.Button
    Friend WithEvents lblAccNumber As System.Windows.Forms.Label
    Friend WithEvents lblCharacterLength As System.Windows.Forms.Label
    Friend WithEvents dgvCorresDisburse As System.Windows.Forms.DataGridView
#End Region
End Class
