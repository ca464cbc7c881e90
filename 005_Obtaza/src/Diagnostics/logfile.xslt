<?xml version="1.0" encoding="utf-8"?>
<!-- Shows a log written by XmlLogWriter (Diagnostics/Obtaza.Diagnostics.vb) as a page: its header, its entries and the process result. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" />
  <xsl:template match="/ApplicationLog">
    <html><body>
      <h3><xsl:value-of select="ProcessInfo/Title" /></h3>
      <p><xsl:value-of select="Application/@name" /> on <xsl:value-of select="Application/ComputerName" />, <xsl:value-of select="@dateGenerated" /></p>
      <table border="1">
        <tr><th>Id</th><th>Time</th><th>Type</th><th>Description</th></tr>
        <xsl:for-each select="LogEntries/Entry">
          <tr><td><xsl:value-of select="@id" /></td><td><xsl:value-of select="@time" /></td><td><xsl:value-of select="@type" /></td><td><xsl:value-of select="Description" /></td></tr>
        </xsl:for-each>
      </table>
      <p><xsl:value-of select="ProcessInfo/@status" />: <xsl:value-of select="ProcessInfo/@startDate" /> - <xsl:value-of select="ProcessInfo/@endDate" /> (<xsl:value-of select="ProcessInfo/@elapsedTime" />)</p>
    </body></html>
  </xsl:template>
</xsl:stylesheet>
