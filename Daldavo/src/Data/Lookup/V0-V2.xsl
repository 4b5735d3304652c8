<?xml version="1.0" encoding="utf-8"?>
<!-- Turns an invoice file of version 1 into version 2: marks the version and adds the nodes that
     version 2 carries and version 1 lacks (archiveDate, the c/o member, thirdPartyPayments). -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes" />
  <xsl:template match="@* | node()">
    <xsl:copy><xsl:apply-templates select="@* | node()" /></xsl:copy>
  </xsl:template>
  <xsl:template match="/invoice">
    <invoice>
      <xsl:apply-templates select="@*" />
      <xsl:if test="not(@archiveDate)"><xsl:attribute name="archiveDate" /></xsl:if>
      <xsl:attribute name="version">2</xsl:attribute>
      <xsl:apply-templates select="node()" />
    </invoice>
  </xsl:template>
  <xsl:template match="invoiceTo">
    <xsl:copy>
      <xsl:apply-templates select="@* | node()" />
      <xsl:if test="not(member)">
        <member name="" VATNumber=""><address line1="" line2="" line3="" line4="" /></member>
      </xsl:if>
    </xsl:copy>
  </xsl:template>
  <xsl:template match="payments">
    <xsl:copy><xsl:apply-templates select="@* | node()" /></xsl:copy>
    <xsl:if test="not(../thirdPartyPayments)">
      <thirdPartyPayments><fees /><disbursements /><taxes totalLocal="0" totalVAT="0" total="0" /></thirdPartyPayments>
    </xsl:if>
  </xsl:template>
</xsl:stylesheet>
