<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" encoding="utf-8" />
  <xsl:template match="/">
    <html>
      <link rel="stylesheet" type="text/css" href="Styles.css" />
      <body>
        <xsl:apply-templates select="invoice" />
      </body>
    </html>
  </xsl:template>
  <xsl:template match="invoice">
    <h1>Invoice <xsl:value-of select="@invoiceNumber" /></h1>
    <p>Date: <xsl:value-of select="@date" /> - Period: <xsl:value-of select="@coveredFrom" /> to <xsl:value-of select="@coveredTo" /></p>
    <h2>To</h2>
    <xsl:apply-templates select="header/invoiceTo" />
    <h2>From</h2>
    <xsl:apply-templates select="header/invoiceFrom" />
    <h2>Vessel</h2>
    <xsl:for-each select="header/invoiceInformation">
      <p><xsl:value-of select="@name" /> / <xsl:value-of select="@voyageNumber" /> - <xsl:value-of select="@dischargePort" />, <xsl:value-of select="@incidentDate" /><br /><xsl:value-of select="@description" /></p>
    </xsl:for-each>
    <h2>Fees and disbursements</h2>
    <xsl:apply-templates select="payments | thirdPartyPayments" />
    <h2>Summary (<xsl:value-of select="header/invoiceInformation/@currency" />)</h2>
    <xsl:for-each select="invoiceSummary">
      <table>
        <tr><td>Total fees</td><td class="amount"><xsl:value-of select="@totalFee" /></td></tr>
        <tr><td>Total disbursements</td><td class="amount"><xsl:value-of select="@totalDisbursements" /></td></tr>
        <tr><td>Total taxes</td><td class="amount"><xsl:value-of select="@totalTaxes" /></td></tr>
        <tr><td>Third party fees</td><td class="amount"><xsl:value-of select="@totalThirdPartyFee" /></td></tr>
        <tr><td>Third party disbursements</td><td class="amount"><xsl:value-of select="@totalThirdPartyDisbursements" /></td></tr>
        <tr><td>Third party taxes</td><td class="amount"><xsl:value-of select="@totalThirdPartyTaxes" /></td></tr>
        <tr><th>Amount payable</th><th class="amount"><xsl:value-of select="@amountPayable" /></th></tr>
      </table>
    </xsl:for-each>
    <h2>Payee</h2>
    <p><xsl:value-of select="payeeDetails/payee/@name" /> - <xsl:value-of select="payeeDetails/remittanceInstructions/bank/@name" />, account <xsl:value-of select="payeeDetails/remittanceInstructions/account/@number" />, sort code <xsl:value-of select="payeeDetails/remittanceInstructions/account/@sortCode" /></p>
    <p><xsl:value-of select="otherInformation" /></p>
  </xsl:template>
  <xsl:template match="invoiceTo | invoiceFrom">
    <p><xsl:value-of select="@name" /><xsl:if test="@contactName != ''"> (<xsl:value-of select="@contactName" />)</xsl:if><br />
      <xsl:for-each select="address/@*"><xsl:value-of select="." /><br /></xsl:for-each>
      <xsl:if test="member/@name != ''">c/o <xsl:value-of select="member/@name" /></xsl:if></p>
  </xsl:template>
  <xsl:template match="payments | thirdPartyPayments">
    <table>
      <tr><th colspan="5"><xsl:if test="self::thirdPartyPayments">Third party </xsl:if>Fees</th></tr>
      <xsl:for-each select="fees/fee">
        <tr><td><xsl:value-of select="@date" /></td><td><xsl:value-of select="@contractor" /></td><td><xsl:value-of select="@work" /></td><td><xsl:value-of select="@quantity" /> x <xsl:value-of select="@cost" /></td><td class="amount"><xsl:value-of select="@amount" /></td></tr>
      </xsl:for-each>
      <xsl:for-each select="disbursements/disbursement">
        <tr><td colspan="2"><xsl:value-of select="@type" /></td><td colspan="2"><xsl:value-of select="@comments" /></td><td class="amount"><xsl:value-of select="@amount" /></td></tr>
      </xsl:for-each>
    </table>
  </xsl:template>
</xsl:stylesheet>
