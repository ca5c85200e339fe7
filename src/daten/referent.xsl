<?xml version="1.0" encoding="utf-8"?>
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" />
  <xsl:template match="/">
    <html>
      <head><title>Referenten</title></head>
      <body>
        <h1>Referenten</h1>
        <table border="1">
          <tr><th>Name</th><th>Thema</th></tr>
          <xsl:for-each select="referenten/referent">
            <tr><td><xsl:value-of select="name" /></td><td><xsl:value-of select="thema" /></td></tr>
          </xsl:for-each>
        </table>
      </body>
    </html>
  </xsl:template>
</xsl:stylesheet>
