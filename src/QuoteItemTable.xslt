<?xml version="1.0" encoding="utf-8"?>
<!-- The quote's item table for e-mails (mdlEmail.CreateQuoteEmailTable replaces {QuoteTable} with its output).
     Input: <Quote><Section><Header/><Item>ItemImage(Width, Height, Identifier)?, ItemQty, ItemCode,
     ItemDescription, ItemNotes?, ItemPrice (already formatted), ItemDelivery, ItemBrochure?</Item></Section></Quote>.
     The output goes through an XmlWriter, so no cell is left empty (an empty <td/> would break the HTML). -->
<xsl:stylesheet version="1.0" xmlns:xsl="http://www.w3.org/1999/XSL/Transform">
  <xsl:output method="xml" omit-xml-declaration="yes" indent="yes"/>

  <xsl:template match="/Quote">
    <table border="1" cellpadding="4" cellspacing="0" style="border-collapse:collapse;font-family:Tahoma,sans-serif;font-size:10pt;">
      <tr>
        <th align="right">Qty</th>
        <th align="left">Code</th>
        <th align="left">Description</th>
        <th align="right">Price</th>
        <th align="left">Delivery</th>
      </tr>
      <xsl:apply-templates select="Section"/>
    </table>
  </xsl:template>

  <xsl:template match="Section">
    <xsl:if test="normalize-space(Header)">
      <tr>
        <td colspan="5"><b><xsl:value-of select="Header"/></b></td>
      </tr>
    </xsl:if>
    <xsl:apply-templates select="Item"/>
  </xsl:template>

  <xsl:template match="Item">
    <tr valign="top">
      <td align="right"><xsl:call-template name="text"><xsl:with-param name="value" select="ItemQty"/></xsl:call-template></td>
      <td><xsl:call-template name="text"><xsl:with-param name="value" select="ItemCode"/></xsl:call-template></td>
      <td>
        <xsl:if test="ItemImage">
          <!-- shown at most 120 pixels wide -->
          <xsl:variable name="width" select="number(ItemImage/Width)"/>
          <xsl:variable name="height" select="number(ItemImage/Height)"/>
          <xsl:choose>
            <xsl:when test="$width &gt; 120">
              <img src="cid:{ItemImage/Identifier}" width="120" height="{round($height * 120 div $width)}" alt=""/>
            </xsl:when>
            <xsl:otherwise>
              <img src="cid:{ItemImage/Identifier}" width="{$width}" height="{$height}" alt=""/>
            </xsl:otherwise>
          </xsl:choose>
          <br/>
        </xsl:if>
        <xsl:call-template name="lines"><xsl:with-param name="value" select="ItemDescription"/></xsl:call-template>
        <xsl:if test="normalize-space(ItemNotes)">
          <br/><i><xsl:call-template name="lines"><xsl:with-param name="value" select="ItemNotes"/></xsl:call-template></i>
        </xsl:if>
        <xsl:if test="normalize-space(ItemBrochure)">
          <br/><a href="{ItemBrochure}">Brochure</a>
        </xsl:if>
        <xsl:if test="not(normalize-space(ItemDescription)) and not(ItemImage)">&#160;</xsl:if>
      </td>
      <td align="right"><xsl:call-template name="text"><xsl:with-param name="value" select="ItemPrice"/></xsl:call-template></td>
      <td><xsl:call-template name="text"><xsl:with-param name="value" select="ItemDelivery"/></xsl:call-template></td>
    </tr>
  </xsl:template>

  <!-- a value, or a non-breaking space when it is empty -->
  <xsl:template name="text">
    <xsl:param name="value"/>
    <xsl:choose>
      <xsl:when test="normalize-space($value)"><xsl:value-of select="$value"/></xsl:when>
      <xsl:otherwise>&#160;</xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <!-- text with its line breaks kept as <br/> -->
  <xsl:template name="lines">
    <xsl:param name="value"/>
    <xsl:variable name="text" select="translate($value, '&#13;', '')"/>
    <xsl:choose>
      <xsl:when test="contains($text, '&#10;')">
        <xsl:value-of select="substring-before($text, '&#10;')"/>
        <br/>
        <xsl:call-template name="lines"><xsl:with-param name="value" select="substring-after($text, '&#10;')"/></xsl:call-template>
      </xsl:when>
      <xsl:otherwise><xsl:value-of select="$text"/></xsl:otherwise>
    </xsl:choose>
  </xsl:template>

</xsl:stylesheet>
