<?xml version="1.0"?>
<!-- The child menu of a screen (asp:Xml Xml2, TransformSource="~/Includes/UL_ChildMenu.xslt"): a button for
     each child menu that OM_MainPage.FnGetChildMnuDetl returns; it opens the child through FnChildMnu. -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="html" />
  <xsl:template match="/">
    <div id="ChildMenu">
      <xsl:for-each select="//items">
        <input type="button" value="{MnuName}" onclick="FnChildMnu('{Link}')">
          <xsl:if test="Enabled = 'N'"><xsl:attribute name="disabled">disabled</xsl:attribute></xsl:if>
        </input>
      </xsl:for-each>
    </div>
  </xsl:template>
</xsl:stylesheet>
