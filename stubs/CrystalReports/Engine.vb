' Stand-in for Crystal Reports' CrystalDecisions.CrystalReports.Engine (ReportDocument, ReportClass,
' PrintOptions), written from the program's callers. No report designer or renderer can be had here, so a
' report is its name (from the report file loaded, or a ReportClass's ResourceName) plus the DataSet given
' by SetDataSource, rendered plainly: a title line, then each table with its rows' column values
' (RenderLines). The viewer shows those lines; ExportToDisk writes them as a PDF (PdfTextWriter).
Imports System.ComponentModel
Imports System.Drawing
Imports System.IO
Imports CrystalDecisions.Shared

Namespace CrystalDecisions.CrystalReports.Engine

    ''' <summary>A report: loaded from a report file, filled by SetDataSource, exported or viewed.</summary>
    Public Class ReportDocument
        Inherits Component

        Private m_strReportName As String
        Private m_strFileName As String
        Private m_dsData As DataSet
        Private ReadOnly m_poPrintOptions As New PrintOptions

        ''' <summary>Loads the named report file. The file must exist; its name names the report.</summary>
        Public Overridable Sub Load(filename As String)
            If String.IsNullOrEmpty(filename) OrElse Not File.Exists(filename) Then
                Throw New FileNotFoundException("Load report failed: the report file was not found.", filename)
            End If
            m_strFileName = Path.GetFullPath(filename)
            m_strReportName = Path.GetFileNameWithoutExtension(filename)
        End Sub

        ''' <summary>Gives the report its data; the DataSet is kept (not copied) and rendered on demand.</summary>
        Public Sub SetDataSource(dataSet As DataSet)
            If dataSet Is Nothing Then Throw New ArgumentNullException(NameOf(dataSet))
            EnsureLoaded()
            m_dsData = dataSet
        End Sub

        Public ReadOnly Property PrintOptions As PrintOptions
            Get
                Return m_poPrintOptions
            End Get
        End Property

        ''' <summary>The file the report was loaded from (Nothing for a ReportClass or before Load).</summary>
        Public ReadOnly Property FileName As String
            Get
                Return m_strFileName
            End Get
        End Property

        ''' <summary>True once a report file is loaded (a ReportClass is loaded from the start).</summary>
        Public ReadOnly Property IsLoaded As Boolean
            Get
                Return m_strReportName IsNot Nothing OrElse DefaultReportName() IsNot Nothing
            End Get
        End Property

        ''' <summary>Writes the rendered report to a file in the given format (PDF only).</summary>
        Public Sub ExportToDisk(formatType As ExportFormatType, fileName As String)
            If formatType <> ExportFormatType.PortableDocFormat Then
                Throw New NotSupportedException("Export format " & formatType.ToString & " is not supported; only PortableDocFormat is.")
            End If
            If String.IsNullOrEmpty(fileName) Then Throw New ArgumentException("An export file name is required.", NameOf(fileName))
            Dim lstLines As List(Of String) = RenderLines()
            Dim szPage As SizeF = PrintOptions.PageSizeInPoints
            Using fsOut As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                PdfTextWriter.Write(fsOut, lstLines, szPage.Width, szPage.Height, lstLines(0))
            End Using
        End Sub

        ''' <summary>The report as plain text lines: the report's name, then each table and its rows.</summary>
        Public Function RenderLines() As List(Of String)
            EnsureLoaded()
            Dim lstLines As New List(Of String)
            lstLines.Add(If(m_strReportName, DefaultReportName()))
            If m_dsData Is Nothing Then
                lstLines.Add("")
                lstLines.Add("(no data)")
                Return lstLines
            End If
            For Each dtTable As DataTable In m_dsData.Tables
                lstLines.Add("")
                lstLines.Add(dtTable.TableName & " (" & dtTable.Rows.Count & If(dtTable.Rows.Count = 1, " row)", " rows)"))
                Dim intRow As Integer = 0
                For Each drRow As DataRow In dtTable.Rows
                    If drRow.RowState = DataRowState.Deleted Then Continue For
                    intRow += 1
                    lstLines.Add("  Row " & intRow)
                    For Each dcColumn As DataColumn In dtTable.Columns
                        If drRow.IsNull(dcColumn) Then Continue For
                        lstLines.Add("    " & dcColumn.ColumnName & ": " & FormatValue(drRow(dcColumn)))
                    Next
                Next
            Next
            Return lstLines
        End Function

        Private Shared Function FormatValue(objValue As Object) As String
            If TypeOf objValue Is Byte() Then Return "(" & DirectCast(objValue, Byte()).Length & " bytes)"
            ' Line breaks in a value would break the one-value-per-line layout.
            Return Convert.ToString(objValue).Replace(vbCrLf, " ").Replace(vbCr, " ").Replace(vbLf, " ")
        End Function

        ''' <summary>The name of a report that needs no file (ReportClass); Nothing for a plain document.</summary>
        Protected Overridable Function DefaultReportName() As String
            Return Nothing
        End Function

        Private Sub EnsureLoaded()
            If Not IsLoaded Then Throw New InvalidOperationException("No report is loaded: call Load with a report file first.")
        End Sub

        ''' <summary>Unloads the report and lets go of its data.</summary>
        Public Sub Close()
            m_strReportName = Nothing
            m_strFileName = Nothing
            m_dsData = Nothing
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

    End Class

    ''' <summary>A report class made for one report file (the rpt* classes); it is loaded from the start.</summary>
    Public Class ReportClass
        Inherits ReportDocument

        ''' <summary>The report file this class stands for, e.g. "rptQuotePreview.rpt".</summary>
        Public Overridable Property ResourceName As String

        ''' <summary>The report file's name qualified by the program's root namespace.</summary>
        Public Overridable Property FullResourceName As String

        Protected Overrides Function DefaultReportName() As String
            If String.IsNullOrEmpty(ResourceName) Then Return Nothing
            Return Path.GetFileNameWithoutExtension(ResourceName)
        End Function

    End Class

    ''' <summary>How a report is laid out on paper.</summary>
    Public Class PrintOptions

        Public Property PaperSize As PaperSize = PaperSize.DefaultPaperSize

        ''' <summary>The page size in points (1/72 inch) for the chosen paper.</summary>
        Friend ReadOnly Property PageSizeInPoints As SizeF
            Get
                Select Case PaperSize
                    Case PaperSize.PaperA4
                        Return New SizeF(595.28F, 841.89F)
                    Case Else
                        Return New SizeF(612.0F, 792.0F)
                End Select
            End Get
        End Property

    End Class

    ''' <summary>Writes lines of text as a PDF (Helvetica 10 pt, WinAnsi), wrapping long lines, paging as needed.</summary>
    Friend NotInheritable Class PdfTextWriter

        Private Const MARGIN As Single = 50.0F
        Private Const FONT_SIZE As Single = 10.0F
        Private Const LEADING As Single = 12.0F
        ' Helvetica averages about half its size in width; 0.55 keeps mixed text inside the margins.
        Private Const AVERAGE_CHAR_WIDTH As Single = FONT_SIZE * 0.55F

        Private Sub New()
        End Sub

        Public Shared Sub Write(stmOut As Stream, lstLines As List(Of String), sngWidth As Single, sngHeight As Single, strTitle As String)
            Dim intCharsPerLine As Integer = Math.Max(20, CInt(Math.Floor((sngWidth - 2 * MARGIN) / AVERAGE_CHAR_WIDTH)))
            Dim intLinesPerPage As Integer = Math.Max(1, CInt(Math.Floor((sngHeight - 2 * MARGIN) / LEADING)))

            'wrap and page
            Dim lstWrapped As New List(Of String)
            For Each strLine In lstLines
                Dim strRest As String = If(strLine, "")
                Dim strIndent As String = New String(" "c, strRest.Length - strRest.TrimStart(" "c).Length)
                Do While strRest.Length > intCharsPerLine
                    Dim intBreak As Integer = strRest.LastIndexOf(" "c, intCharsPerLine)
                    If intBreak <= strIndent.Length Then intBreak = intCharsPerLine
                    lstWrapped.Add(strRest.Substring(0, intBreak))
                    strRest = strIndent & "  " & strRest.Substring(intBreak).TrimStart(" "c)
                Loop
                lstWrapped.Add(strRest)
            Next
            Dim lstPages As New List(Of List(Of String))
            For intIndex As Integer = 0 To lstWrapped.Count - 1 Step intLinesPerPage
                lstPages.Add(lstWrapped.GetRange(intIndex, Math.Min(intLinesPerPage, lstWrapped.Count - intIndex)))
            Next
            If lstPages.Count = 0 Then lstPages.Add(New List(Of String))

            'objects: 1 catalog, 2 pages, 3 font, 4 info, then a page and its content per page
            Dim lstObjects As New List(Of Byte())
            Dim strKids As New System.Text.StringBuilder
            For intPage As Integer = 0 To lstPages.Count - 1
                strKids.Append(5 + intPage * 2).Append(" 0 R ")
            Next
            lstObjects.Add(Ascii("<< /Type /Catalog /Pages 2 0 R >>"))
            lstObjects.Add(Ascii("<< /Type /Pages /Kids [" & strKids.ToString.Trim & "] /Count " & lstPages.Count & " >>"))
            lstObjects.Add(Ascii("<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica /Encoding /WinAnsiEncoding >>"))
            lstObjects.Add(Concat(Ascii("<< /Title "), PdfString(If(strTitle, "")), Ascii(" /Producer (Crystal Reports stand-in) >>")))
            Dim strMediaBox As String = "[0 0 " & Num(sngWidth) & " " & Num(sngHeight) & "]"
            For intPage As Integer = 0 To lstPages.Count - 1
                Dim msContent As New MemoryStream
                WriteBytes(msContent, Ascii("BT /F1 " & Num(FONT_SIZE) & " Tf " & Num(LEADING) & " TL " & Num(MARGIN) & " " & Num(sngHeight - MARGIN - FONT_SIZE) & " Td" & vbLf))
                For Each strLine In lstPages(intPage)
                    WriteBytes(msContent, PdfString(strLine))
                    WriteBytes(msContent, Ascii(" Tj T*" & vbLf))
                Next
                WriteBytes(msContent, Ascii("ET"))
                Dim bytContent As Byte() = msContent.ToArray
                lstObjects.Add(Ascii("<< /Type /Page /Parent 2 0 R /MediaBox " & strMediaBox & " /Resources << /Font << /F1 3 0 R >> >> /Contents " & (6 + intPage * 2) & " 0 R >>"))
                lstObjects.Add(Concat(Ascii("<< /Length " & bytContent.Length & " >>" & vbLf & "stream" & vbLf), bytContent, Ascii(vbLf & "endstream")))
            Next

            'file: header, objects, cross-reference table, trailer
            Dim msFile As New MemoryStream
            WriteBytes(msFile, Ascii("%PDF-1.4" & vbLf))
            WriteBytes(msFile, New Byte() {AscW("%"c), &HE2, &HE3, &HCF, &HD3, 10})
            Dim lstOffsets As New List(Of Long)
            For intObject As Integer = 0 To lstObjects.Count - 1
                lstOffsets.Add(msFile.Position)
                WriteBytes(msFile, Ascii((intObject + 1) & " 0 obj" & vbLf))
                WriteBytes(msFile, lstObjects(intObject))
                WriteBytes(msFile, Ascii(vbLf & "endobj" & vbLf))
            Next
            Dim lngXref As Long = msFile.Position
            Dim sbXref As New System.Text.StringBuilder
            sbXref.Append("xref" & vbLf & "0 " & (lstObjects.Count + 1) & vbLf & "0000000000 65535 f" & vbCr & vbLf)
            For Each lngOffset In lstOffsets
                sbXref.Append(lngOffset.ToString("0000000000") & " 00000 n" & vbCr & vbLf)
            Next
            sbXref.Append("trailer" & vbLf & "<< /Size " & (lstObjects.Count + 1) & " /Root 1 0 R /Info 4 0 R >>" & vbLf)
            sbXref.Append("startxref" & vbLf & lngXref & vbLf & "%%EOF" & vbLf)
            WriteBytes(msFile, Ascii(sbXref.ToString))
            msFile.Position = 0
            msFile.CopyTo(stmOut)
        End Sub

        ''' <summary>A PDF literal string in WinAnsi (Windows-1252): ( ) \ escaped, other characters as '?'.</summary>
        Private Shared Function PdfString(strText As String) As Byte()
            Dim lstBytes As New List(Of Byte) From {AscW("("c)}
            For Each chChar As Char In strText.Replace(vbTab, " ")
                Dim intCode As Integer = AscW(chChar)
                If intCode < 32 Then Continue For
                If chChar = "("c OrElse chChar = ")"c OrElse chChar = "\"c Then lstBytes.Add(AscW("\"c))
                If intCode < 127 OrElse (intCode >= 160 AndAlso intCode <= 255) Then
                    lstBytes.Add(CByte(intCode))
                ElseIf s_encWinAnsi IsNot Nothing Then
                    lstBytes.AddRange(s_encWinAnsi.GetBytes(New Char() {chChar}))
                Else
                    lstBytes.Add(AscW("?"c))
                End If
            Next
            lstBytes.Add(AscW(")"c))
            Return lstBytes.ToArray
        End Function

        ' Windows-1252 for the characters it adds to Latin-1 (quotes, dashes, euro...); Nothing where the runtime lacks it.
        Private Shared ReadOnly s_encWinAnsi As System.Text.Encoding = WinAnsiEncoding()

        Private Shared Function WinAnsiEncoding() As System.Text.Encoding
            Try
                Return System.Text.Encoding.GetEncoding(1252, New System.Text.EncoderReplacementFallback("?"), New System.Text.DecoderReplacementFallback("?"))
            Catch ex As Exception
                Return Nothing
            End Try
        End Function

        Private Shared Function Num(sngValue As Single) As String
            Return sngValue.ToString("0.##", Globalization.CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Ascii(strText As String) As Byte()
            Return System.Text.Encoding.ASCII.GetBytes(strText)
        End Function

        Private Shared Function Concat(ParamArray abytParts As Byte()()) As Byte()
            Dim msAll As New MemoryStream
            For Each bytPart In abytParts
                WriteBytes(msAll, bytPart)
            Next
            Return msAll.ToArray
        End Function

        Private Shared Sub WriteBytes(stmOut As Stream, bytData As Byte())
            stmOut.Write(bytData, 0, bytData.Length)
        End Sub

    End Class

End Namespace
