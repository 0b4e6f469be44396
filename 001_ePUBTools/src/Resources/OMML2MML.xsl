<?xml version="1.0" encoding="utf-8"?>
<!-- OMML (Word's equations) to MathML, in place of the OMML2MML.XSL that ships with Word.
     Covers runs, fractions, sub- and superscripts, radicals, delimiters and n-ary operators;
     other elements pass their content through. The output is UTF-16, so it starts with the
     39 characters of the XML declaration that equations.vb drops, followed by <mml:math>. -->
<xsl:stylesheet version="1.0"
    xmlns:xsl="http://www.w3.org/1999/XSL/Transform"
    xmlns:m="http://schemas.openxmlformats.org/officeDocument/2006/math"
    xmlns:mml="http://www.w3.org/1998/Math/MathML"
    xmlns="http://www.w3.org/1998/Math/MathML"
    exclude-result-prefixes="m">
  <xsl:output method="xml" encoding="UTF-16" indent="no"/>

  <xsl:variable name="operators" select="'+-=&lt;&gt;()[]{}|/*,.!:;±×÷·−∓≤≥≠≈≡∼→←↔⇒⇔∈∉⊂⊃⊆⊇∪∩∧∨¬∀∃'"/>

  <xsl:template match="/">
    <mml:math>
      <xsl:apply-templates select="//m:oMath"/>
    </mml:math>
  </xsl:template>

  <!-- Text is read only through m:r, so no other text (such as white space) reaches the output. -->
  <xsl:template match="text()"/>

  <!-- Properties (m:rPr, m:fPr, m:dPr, m:naryPr, m:ctrlPr, ...) give no output of their own. -->
  <xsl:template match="m:*[substring(local-name(), string-length(local-name()) - 1) = 'Pr']"/>

  <xsl:template match="m:e|m:num|m:den|m:sub|m:sup|m:deg">
    <mml:mrow>
      <xsl:apply-templates/>
    </mml:mrow>
  </xsl:template>

  <xsl:template match="m:r">
    <xsl:call-template name="tokens">
      <xsl:with-param name="s" select="string(.)"/>
    </xsl:call-template>
  </xsl:template>

  <!-- A run's text: digits (with a decimal point) become mn, operators mo, everything else mi. -->
  <xsl:template name="tokens">
    <xsl:param name="s"/>
    <xsl:variable name="c" select="substring($s, 1, 1)"/>
    <xsl:choose>
      <xsl:when test="$s = ''"/>
      <xsl:when test="contains('0123456789', $c)">
        <xsl:call-template name="number">
          <xsl:with-param name="s" select="$s"/>
        </xsl:call-template>
      </xsl:when>
      <xsl:otherwise>
        <xsl:choose>
          <xsl:when test="$c = ' '"/>
          <xsl:when test="contains($operators, $c)">
            <mml:mo><xsl:value-of select="$c"/></mml:mo>
          </xsl:when>
          <xsl:otherwise>
            <mml:mi><xsl:value-of select="$c"/></mml:mi>
          </xsl:otherwise>
        </xsl:choose>
        <xsl:call-template name="tokens">
          <xsl:with-param name="s" select="substring($s, 2)"/>
        </xsl:call-template>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <xsl:template name="number">
    <xsl:param name="s"/>
    <xsl:param name="n"/>
    <xsl:choose>
      <xsl:when test="$s != '' and contains('0123456789.', substring($s, 1, 1))">
        <xsl:call-template name="number">
          <xsl:with-param name="s" select="substring($s, 2)"/>
          <xsl:with-param name="n" select="concat($n, substring($s, 1, 1))"/>
        </xsl:call-template>
      </xsl:when>
      <xsl:otherwise>
        <mml:mn><xsl:value-of select="$n"/></mml:mn>
        <xsl:call-template name="tokens">
          <xsl:with-param name="s" select="$s"/>
        </xsl:call-template>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <xsl:template match="m:f">
    <mml:mfrac>
      <xsl:if test="m:fPr/m:type/@m:val = 'noBar'">
        <xsl:attribute name="linethickness">0</xsl:attribute>
      </xsl:if>
      <xsl:if test="m:fPr/m:type/@m:val = 'skw' or m:fPr/m:type/@m:val = 'lin'">
        <xsl:attribute name="bevelled">true</xsl:attribute>
      </xsl:if>
      <xsl:apply-templates select="m:num"/>
      <xsl:apply-templates select="m:den"/>
    </mml:mfrac>
  </xsl:template>

  <xsl:template match="m:sSub">
    <mml:msub>
      <xsl:apply-templates select="m:e"/>
      <xsl:apply-templates select="m:sub"/>
    </mml:msub>
  </xsl:template>

  <xsl:template match="m:sSup">
    <mml:msup>
      <xsl:apply-templates select="m:e"/>
      <xsl:apply-templates select="m:sup"/>
    </mml:msup>
  </xsl:template>

  <xsl:template match="m:sSubSup">
    <mml:msubsup>
      <xsl:apply-templates select="m:e"/>
      <xsl:apply-templates select="m:sub"/>
      <xsl:apply-templates select="m:sup"/>
    </mml:msubsup>
  </xsl:template>

  <!-- A radical with an empty degree is a square root. -->
  <xsl:template match="m:rad">
    <xsl:choose>
      <xsl:when test="m:deg/*[not(self::m:ctrlPr or self::m:argPr)]">
        <mml:mroot>
          <xsl:apply-templates select="m:e"/>
          <xsl:apply-templates select="m:deg"/>
        </mml:mroot>
      </xsl:when>
      <xsl:otherwise>
        <mml:msqrt>
          <xsl:apply-templates select="m:e"/>
        </mml:msqrt>
      </xsl:otherwise>
    </xsl:choose>
  </xsl:template>

  <!-- Delimiters: begin and end characters default to ( and ), the separator to |. -->
  <xsl:template match="m:d">
    <mml:mrow>
      <mml:mo>
        <xsl:choose>
          <xsl:when test="m:dPr/m:begChr"><xsl:value-of select="m:dPr/m:begChr/@m:val"/></xsl:when>
          <xsl:otherwise>(</xsl:otherwise>
        </xsl:choose>
      </mml:mo>
      <xsl:for-each select="m:e">
        <xsl:if test="position() &gt; 1">
          <mml:mo>
            <xsl:choose>
              <xsl:when test="../m:dPr/m:sepChr"><xsl:value-of select="../m:dPr/m:sepChr/@m:val"/></xsl:when>
              <xsl:otherwise>|</xsl:otherwise>
            </xsl:choose>
          </mml:mo>
        </xsl:if>
        <xsl:apply-templates select="."/>
      </xsl:for-each>
      <mml:mo>
        <xsl:choose>
          <xsl:when test="m:dPr/m:endChr"><xsl:value-of select="m:dPr/m:endChr/@m:val"/></xsl:when>
          <xsl:otherwise>)</xsl:otherwise>
        </xsl:choose>
      </mml:mo>
    </mml:mrow>
  </xsl:template>

  <!-- N-ary operators: the character defaults to the integral. Limits go under and over when
       limLoc says undOvr, or when it is absent and the operator is not an integral. -->
  <xsl:template match="m:nary">
    <xsl:variable name="chr">
      <xsl:choose>
        <xsl:when test="m:naryPr/m:chr"><xsl:value-of select="m:naryPr/m:chr/@m:val"/></xsl:when>
        <xsl:otherwise>∫</xsl:otherwise>
      </xsl:choose>
    </xsl:variable>
    <mml:mrow>
      <xsl:choose>
        <xsl:when test="m:naryPr/m:limLoc/@m:val = 'undOvr' or (not(m:naryPr/m:limLoc) and not(contains('∫∬∭∮∯∰', $chr)))">
          <mml:munderover>
            <mml:mo><xsl:value-of select="$chr"/></mml:mo>
            <xsl:apply-templates select="m:sub"/>
            <xsl:apply-templates select="m:sup"/>
          </mml:munderover>
        </xsl:when>
        <xsl:otherwise>
          <mml:msubsup>
            <mml:mo><xsl:value-of select="$chr"/></mml:mo>
            <xsl:apply-templates select="m:sub"/>
            <xsl:apply-templates select="m:sup"/>
          </mml:msubsup>
        </xsl:otherwise>
      </xsl:choose>
      <xsl:apply-templates select="m:e"/>
    </mml:mrow>
  </xsl:template>
</xsl:stylesheet>
