<?xml version="1.0" encoding="utf-8"?>
<!-- LEDES XML (ledesxml/client/invoice) to this program's invoice files: one invoice element per
     LEDES invoice under the output root, its children in the order frmImport reads them by
     position (header, payeeDetails, invoiceSummary, payments, thirdPartyPayments). frmImport
     writes the chosen currency into invoiceInformation/@currency below before each run. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes" />
  <xsl:template match="/">
    <invoices>
      <xsl:apply-templates select="ledesxml/client/invoice" />
    </invoices>
  </xsl:template>
  <xsl:template match="invoice">
    <invoice version="2" date="{concat(substring(inv_date,1,4),'-',substring(inv_date,5,2),'-',substring(inv_date,7,2))}" invoiceNumber="{inv_id}" coveredFrom="{concat(substring(inv_start_date,1,4),'-',substring(inv_start_date,5,2),'-',substring(inv_start_date,7,2))}" coveredTo="{concat(substring(inv_end_date,1,4),'-',substring(inv_end_date,5,2),'-',substring(inv_end_date,7,2))}" finalInvoice="false" archiveDate="">
      <header>
        <invoiceTo ID="" to="" name="{../cl_name}" contactName="{normalize-space(concat(matter/cl_contact_fname,' ',matter/cl_contact_lname))}" clubReference="{matter/cl_club_ref}" alias="" email="{matter/cl_contact_email}" VATNumber="">
          <address line1="" line2="" line3="" line4="" />
          <member name="" VATNumber="">
            <address line1="" line2="" line3="" line4="" />
          </member>
        </invoiceTo>
        <invoiceFrom name="" contactName="{normalize-space(concat(matter/lf_managing_contact_fname,' ',matter/lf_managing_contact_lname))}" email="" telephone="" faxNo="" clubReference="{matter/lf_matter_id}">
          <address line1="" line2="" line3="" line4="" />
        </invoiceFrom>
        <invoiceInformation name="{matter/matter_name}" voyageNumber="" incidentDate="{concat(substring(matter/cl_date_incid,1,4),'-',substring(matter/cl_date_incid,5,2),'-',substring(matter/cl_date_incid,7,2))}" dischargePort="{matter/cl_place_incid}" description="{inv_desc}" currency="GBP" />
      </header>
      <payeeDetails>
        <payee name="" registration="" VATNumber="">
          <address line1="" line2="" line3="" line4="" />
        </payee>
        <remittanceInstructions>
          <bank name="">
            <address line1="" line2="" line3="" line4="" />
          </bank>
          <account name="" number="" sortCode="" swiftCode="" />
        </remittanceInstructions>
      </payeeDetails>
      <xsl:variable name="fees" select="matter/fee[total_amount != '' and charge_desc != 'Adjustments']" />
      <xsl:variable name="expenses" select="matter/expense[total_amount != '']" />
      <xsl:variable name="tax" select="sum(matter/matter_tax_on_fees[. != '']) + sum(matter/matter_tax_on_exp[. != ''])" />
      <invoiceSummary totalFee="{sum($fees/total_amount)}" totalDisbursements="{sum($expenses/total_amount)}" totalTaxes="{$tax}" totalThirdPartyFee="0" totalThirdPartyDisbursements="0" totalThirdPartyTaxes="0" amountPayable="0" />
      <payments>
        <fees>
          <xsl:for-each select="$fees">
            <fee date="{concat(substring(charge_date,1,4),'-',substring(charge_date,5,2),'-',substring(charge_date,7,2))}" contractor="{tk_id}" unit="{substring('Rate (hourly)Fixed Amount', 1 + 13 * (charge_type != 'U'), 13 - (charge_type != 'U'))}" cost="{rate}" quantity="{units}" amount="{total_amount}" work="{charge_desc}" />
          </xsl:for-each>
        </fees>
        <disbursements>
          <xsl:for-each select="$expenses">
            <disbursement type="{acca_expense}" comments="{charge_desc}" amount="{total_amount}" />
          </xsl:for-each>
        </disbursements>
        <taxes totalLocal="0" totalVAT="{$tax}" total="{$tax}" />
      </payments>
      <thirdPartyPayments>
        <fees />
        <disbursements />
        <taxes totalLocal="0" totalVAT="0" total="0" />
      </thirdPartyPayments>
      <otherInformation />
    </invoice>
  </xsl:template>
</xsl:stylesheet>
