' Stand-in for Crystal Reports: the PDF export. It has no layout engine: the PDF lists the report's
' name, its formula fields (name = value), its subreports' formula fields, and the rows that the
' record selection formula picks from the view or table it names (all rows of the layout's table
' for an empty formula), read through the connection the program set, sorted by the report's sort
' fields. PDFsharp writes the file. Not the real runtime.

Imports System.Text
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports CrystalDecisions.Shared

Namespace CrystalReports.Engine

    Friend Class ReportExport
        Private Const Margin As Double = 40
        Private Shared ReadOnly s_oLock As New Object
        ''' <summary>
        ''' The table that a layout reads, for the layouts the program prints with an empty selection
        ''' formula (no .rpt layout is read): the products that fPrintProductList sorts by ProductCode
        ''' or ProductName, and the tasks of fPrintTasks.
        ''' </summary>
        Private Shared ReadOnly s_dicLayoutTables As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"productlist.rpt", "Products"}, {"tasklist.rpt", "Tasks"}}

        Private ReadOnly m_oDocument As New PdfDocument
        Private ReadOnly m_oFont As XFont
        Private ReadOnly m_oBoldFont As XFont
        Private m_oGraphics As XGraphics
        Private m_oPage As PdfPage
        Private m_dblY As Double

        Private Sub New()
            m_oFont = New XFont("Sans", 9)
            m_oBoldFont = New XFont("Sans", 11, XFontStyleEx.Bold)
            NewPage()
        End Sub

        Public Shared Sub WritePdf(oReport As ReportDocument, strFileName As String)
            SyncLock s_oLock
                If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New PackageFontResolver
            End SyncLock
            Dim oSelection As RecordSelection = RecordSelection.Translate(oReport.RecordSelectionFormula)
            If oSelection.TableName = "" AndAlso s_dicLayoutTables.ContainsKey(oReport.ReportName()) Then oSelection.TableName = s_dicLayoutTables(oReport.ReportName())
            Dim oRows As DataTable = ReadRows(oReport, oSelection)

            Dim oExport As New ReportExport
            oExport.Heading(oReport.ReportName())
            oExport.Fields(oReport)
            If oReport.RecordSelectionFormula <> "" Then oExport.Line("Record selection: " & oReport.RecordSelectionFormula)
            If oRows IsNot Nothing Then
                oExport.Heading(oSelection.TableName & ": " & oRows.Rows.Count & " rows")
                Dim intRow As Integer = 0
                For Each oRow As DataRow In oRows.Rows
                    intRow += 1
                    oExport.Line("Row " & intRow, bBold:=True)
                    For Each oColumn As DataColumn In oRows.Columns
                        oExport.Line(oColumn.ColumnName & ": " & FormatValue(oRow(oColumn)))
                    Next
                Next
            End If
            For i As Integer = 0 To oReport.Subreports.Count - 1
                oExport.Heading(oReport.Subreports.Item(i).ReportName())
                oExport.Fields(oReport.Subreports.Item(i))
            Next
            oExport.m_oGraphics.Dispose()
            oExport.m_oDocument.Info.Title = oReport.ReportName()
            oExport.m_oDocument.Save(strFileName)
        End Sub

        ''' <summary>
        ''' The rows of the table that the formula or the layout names, read with System.Data.SqlClient
        ''' through the report's first connection; Nothing when neither names a table.
        ''' </summary>
        Private Shared Function ReadRows(oReport As ReportDocument, oSelection As RecordSelection) As DataTable
            If oSelection.TableName = "" Then Return Nothing
            Dim oConnectionInfo As ConnectionInfo = oReport.DataSourceConnections.Item(0)
            If oConnectionInfo.ServerName = "" Then Throw New InvalidOperationException("The report has no database connection set.")

            Dim oSql As New StringBuilder("SELECT * FROM ")
            oSql.Append(String.Join(".", oSelection.TableName.Split("."c).Select(Function(s) RecordSelection.QuoteName(s))))
            If oSelection.Condition <> "" Then oSql.Append(" WHERE ").Append(oSelection.Condition)
            For Each oSortField As SortField In oReport.DataDefinition.SortFields.Fields
                If oSortField.Field Is Nothing Then Continue For
                oSql.Append(If(oSql.ToString.Contains(" ORDER BY "), ", ", " ORDER BY "))
                oSql.Append(RecordSelection.QuoteName(oSortField.Field.Name))
                oSql.Append(If(oSortField.SortDirection = SortDirection.DescendingOrder, " DESC", " ASC"))
            Next

            Dim oRows As New DataTable
            Using oConnection As New SqlConnection(oConnectionInfo.ConnectionString())
                Using oCommand As New SqlCommand(oSql.ToString, oConnection)
                    oCommand.Parameters.AddRange(oSelection.Parameters.ToArray)
                    oConnection.Open()
                    Using oReader As SqlDataReader = oCommand.ExecuteReader()
                        oRows.Load(oReader)
                    End Using
                End Using
            End Using
            Return oRows
        End Function

        Private Shared Function FormatValue(oValue As Object) As String
            If oValue Is Nothing OrElse IsDBNull(oValue) Then Return ""
            If TypeOf oValue Is Date Then
                Dim dtValue As Date = CDate(oValue)
                If dtValue.TimeOfDay = TimeSpan.Zero Then Return dtValue.ToString("d")
            End If
            If TypeOf oValue Is Byte() Then Return "(" & CType(oValue, Byte()).Length & " bytes)"
            Return Convert.ToString(oValue)
        End Function

        Private Sub Fields(oReport As ReportDocument)
            For Each oField As FormulaFieldDefinition In oReport.DataDefinition.FormulaFields.Fields
                Line(oField.Name & " = " & oField.Value())
            Next
        End Sub

        Private Sub NewPage()
            If m_oGraphics IsNot Nothing Then m_oGraphics.Dispose()
            m_oPage = m_oDocument.AddPage()
            m_oGraphics = XGraphics.FromPdfPage(m_oPage)
            m_dblY = Margin
        End Sub

        Private Sub Heading(strText As String)
            m_dblY += 6
            Line(strText, bBold:=True)
        End Sub

        ''' <summary>Writes a line, wrapped at the page width, on a new page when the page is full.</summary>
        Private Sub Line(strText As String, Optional bBold As Boolean = False)
            Dim oFont As XFont = If(bBold, m_oBoldFont, m_oFont)
            Dim dblWidth As Double = m_oPage.Width.Point - 2 * Margin
            Dim dblHeight As Double = oFont.GetHeight()
            For Each strPart As String In Wrap(strText.Replace(vbCr, "").Split(ControlChars.Lf), oFont, dblWidth)
                If m_dblY + dblHeight > m_oPage.Height.Point - Margin Then NewPage()
                m_oGraphics.DrawString(strPart, oFont, XBrushes.Black, New XRect(Margin, m_dblY, dblWidth, dblHeight), XStringFormats.TopLeft)
                m_dblY += dblHeight
            Next
        End Sub

        Private Function Wrap(arrLines As String(), oFont As XFont, dblWidth As Double) As List(Of String)
            Dim lstResult As New List(Of String)
            For Each strLine As String In arrLines
                Dim strRest As String = strLine
                Dim dblRestWidth As Double = m_oGraphics.MeasureString(strRest, oFont).Width
                Do While dblRestWidth > dblWidth
                    Dim intCut As Integer = Math.Min(strRest.Length - 1, CInt(strRest.Length * dblWidth / dblRestWidth) + 1)
                    Do While intCut > 1 AndAlso m_oGraphics.MeasureString(strRest.Substring(0, intCut), oFont).Width > dblWidth
                        intCut -= 1
                    Loop
                    Dim intSpace As Integer = strRest.LastIndexOf(" "c, intCut - 1)
                    If intSpace > 0 Then intCut = intSpace + 1
                    lstResult.Add(strRest.Substring(0, intCut).TrimEnd)
                    strRest = strRest.Substring(intCut)
                    dblRestWidth = m_oGraphics.MeasureString(strRest, oFont).Width
                Loop
                lstResult.Add(strRest)
            Next
            Return lstResult
        End Function
    End Class

    ''' <summary>
    ''' Gives PDFsharp the fonts it ships (Segoe WP), so the PDF needs no fonts on the machine.
    ''' </summary>
    Friend Class PackageFontResolver
        Implements IFontResolver

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            Return New FontResolverInfo(If(bold, "SegoeWPBold", "SegoeWP"), False, italic)
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            If faceName = "SegoeWPBold" Then Return PdfSharp.WPFonts.FontDataHelper.SegoeWPBold
            Return PdfSharp.WPFonts.FontDataHelper.SegoeWP
        End Function
    End Class

End Namespace
