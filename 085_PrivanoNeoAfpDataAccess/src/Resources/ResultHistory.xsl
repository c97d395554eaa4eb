<?xml version="1.0" encoding="utf-8"?>
<!-- 結果履歴の変換（ResultHistory.Write）：直近の実行 Data\Afp\RecentResult.xml の Execution をそのまま写し、
     History\Afp\ResultHistory.xml（ルート ApplicationFlows）の一件にします（ResultHistory と
     Logging.deleteAfpHistory が読み書きする形）。出力の先頭の宣言は ResultHistory が取り除きます。 -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" encoding="utf-8" standalone="yes" indent="yes" />
  <xsl:template match="/">
    <xsl:copy-of select="Execution" />
  </xsl:template>
</xsl:stylesheet>
