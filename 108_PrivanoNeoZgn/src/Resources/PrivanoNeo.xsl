<?xml version="1.0" encoding="utf-8"?>
<!-- 全銀 TCP/IP 利用者設定ファイルを保存する形に整えます（最も簡単な形：そのまま写し、字下げして出力）。 -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" indent="yes" />
  <xsl:template match="@*|node()">
    <xsl:copy>
      <xsl:apply-templates select="@*|node()" />
    </xsl:copy>
  </xsl:template>
</xsl:stylesheet>
