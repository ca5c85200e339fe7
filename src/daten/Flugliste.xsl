<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" />
  <xsl:template match="/">
    <html>
      <head><title>Flugliste</title></head>
      <body>
        <h1>Flüge von <xsl:value-of select="Fluege/@Fluggesellschaft" /></h1>
        <table border="1">
          <tr><th>Flug</th><th>Abflugort</th><th>Zielort</th><th>Nichtraucher</th><th>Plätze</th><th>Eingerichtet am</th></tr>
          <xsl:for-each select="Fluege/Flug">
            <tr>
              <td><xsl:value-of select="@ID" /></td>
              <td><xsl:value-of select="Abflugort" /></td>
              <td><xsl:value-of select="Zielort" /></td>
              <td><xsl:value-of select="Details/Nichtraucher" /></td>
              <td><xsl:value-of select="Details/Plaetze" /></td>
              <td><xsl:value-of select="Details/EingerichtetAm" /></td>
            </tr>
          </xsl:for-each>
        </table>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>
