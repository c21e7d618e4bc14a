' Draws text, ruled lines, filled boxes and bar patterns onto a Graphics surface, using a grid of
' rows and columns laid over a page inset by margins. The constructor fixes the margins and a base
' font. PrnInit must then be called with the paper size to set PrnHeight and PrnWidth, the size of
' one grid cell. Every drawing method maps its row and column arguments to a position as margin
' plus cell size times index, so until PrnInit runs every item lands at the top-left margin. The
' shared brushes and the width table are common to all instances, and Dispose releases only the
' base font.
Namespace ElreNix
    Public NotInheritable Class DalbedexPrintClass
        Implements IDisposable

        ''' <summary>
        ''' Chooses pen width and dash style in PrnLineT and PrnLineM; a value outside this enum
        ''' falls back to the Normal style.
        ''' </summary>
        Public Enum PRNLINE
            Normal = 1
            Bold = 2
            Dot = 3
            Thin = 4
            ThinDot = 5
        End Enum
        ''' <summary>
        ''' With Line, the two grid points are the ends of a segment; with Rectangle, they are
        ''' opposite corners of an outlined box.
        ''' </summary>
        Public Enum PRNRECT
            Line = 0
            Rectangle = 1
        End Enum
        ''' <summary>
        ''' Default text and bar brush, used when a method's colour argument is empty; the shared
        ''' bar routine also uses it.
        ''' </summary>
        Private Shared PBRUSH As Brush = Brushes.Black
        ''' <summary>
        ''' Default for PrnLineFillT, so a fill with no colour paints the area white.
        ''' </summary>
        Private Shared FBRUSH As Brush = Brushes.White
        ''' <summary>
        ''' Created by the constructor. Its name is the typeface for every per-call font, and its
        ''' height sets the default row height in PrnInit.
        ''' </summary>
        Friend PrnFont As Font
        ''' <summary>
        ''' Applied on both sides: PrnInit subtracts it twice from the page height.
        ''' </summary>
        Friend PrnMarginTop As Integer
        Friend PrnMarginLeft As Integer
        ''' <summary>
        ''' Height of one grid row in page units; zero until PrnInit runs.
        ''' </summary>
        Friend PrnHeight As Single = 0
        ''' <summary>
        ''' Width of one grid column in page units; zero until PrnInit runs.
        ''' </summary>
        Friend PrnWidth As Single = 0
        ''' <summary>
        ''' Row and column counts that fit the printable area, set by PrnInit; the drawing methods
        ''' in this class do not read them.
        ''' </summary>
        Friend PrnLineCnt As Integer = 0
        Friend PrnColCnt As Integer = 0

        Public PriPageNo As Integer = 0
        Public PriNo As Integer = 0
        Public PriPos() As Single = Nothing

        ''' <summary>
        ''' The font size is taken in points, independent of the Graphics page unit. The margins are
        ''' in the Graphics units later used for drawing.
        ''' </summary>
        Friend Sub New(ByVal pfname As String, ByVal pfsize As Integer, _
                  ByVal pmtop As Integer, ByVal pmleft As Integer)
            PrnMarginTop = pmtop
            PrnMarginLeft = pmleft
            PrnFont = New Font(pfname, pfsize, GraphicsUnit.Point)
        End Sub
        Friend Sub Dispose() Implements IDisposable.Dispose
            PrnFont.Dispose()
        End Sub
        ''' <summary>
        ''' Returns the first of the printer's paper sizes whose Kind matches, or Nothing if none
        ''' does, so callers must check for Nothing.
        ''' </summary>
        Friend Shared Function GetPaperSize(ByVal prnset As System.Drawing.Printing.PrinterSettings, ByVal paper As System.Drawing.Printing.PaperKind) As System.Drawing.Printing.PaperSize
            For Each ps As System.Drawing.Printing.PaperSize In prnset.PaperSizes
                If (ps.Kind = paper) Then
                    Return ps
                End If
            Next
            Return Nothing
        End Function
        ' PrnInit ( 用紙全体サイズ,　印刷単位行数を設定,  列数を設定 )
        Friend Sub PrnInit(ByVal g As Graphics, ByVal psize As Size, Optional ByVal prow As Integer = 0, Optional ByVal pcolumn As Integer = 0)
            ' The printable area excludes equal margins on both sides.
            Dim PrintArea As Integer = psize.Height - (PrnMarginTop * 2)
            Dim PrintSize As Integer = psize.Width - (PrnMarginLeft * 2)
            Select Case prow
                Case 0
                    PrnHeight = PrnFont.GetHeight(g)
                    ' Fix truncates, so a partial last row is dropped.
                    PrnLineCnt = CInt(Fix(PrintArea / PrnHeight))
                Case Else
                    PrnHeight = PrnFont.GetHeight(g)
                    PrnLineCnt = CInt(Fix(PrintArea / PrnHeight))
                    ' When prow equals the fitted count, the font-derived height is kept
                    ' unchanged.
                    If prow < PrnLineCnt Then
                        PrnLineCnt = prow
                        PrnHeight = CSng(PrintArea / PrnLineCnt)
                    ElseIf prow > PrnLineCnt Then
                        PrnLineCnt = prow
                        PrnHeight = CSng(PrintArea / PrnLineCnt)
                    End If
            End Select
            Select Case pcolumn
                Case 0
                    ' The default column width is the font point size times 0.72; a 10-point font
                    ' gives 7.2, and 720 printable units then give 100 columns.
                    PrnWidth = (CSng(PrnFont.SizeInPoints) * 72.0F / 100)
                    PrnColCnt = CInt(Fix(PrintSize / PrnWidth))
                Case Else
                    PrnWidth = (CSng(PrnFont.SizeInPoints) * 72.0F / 100)
                    PrnColCnt = CInt(Fix(PrintSize / PrnWidth))
                    If pcolumn < PrnColCnt Then
                        PrnColCnt = pcolumn
                        PrnWidth = CSng(PrintSize / PrnColCnt)
                    ElseIf pcolumn > PrnColCnt Then
                        PrnColCnt = pcolumn
                        PrnWidth = CSng(PrintSize / PrnColCnt)
                    End If
            End Select
        End Sub
        ''' <summary>
        ''' Left-aligns dat at column xP and centres it vertically in row yP. Fractional positions
        ''' fall between grid lines. pF is the point size of a temporary font in the base typeface,
        ''' which is disposed after drawing. An empty colour draws in black.
        ''' </summary>
        Friend Sub PrnStringL(ByVal g As Graphics, ByVal xP As Single, ByVal yP As Single, ByVal pF As Integer, ByVal dat As String, Optional ByVal col As Color = Nothing)
            Using fo As System.Drawing.Font = New Font(PrnFont.Name, pF)
                Dim xxP As Single = PrnMarginLeft + PrnWidth * xP
                Dim tH As Single = fo.GetHeight(g)
                Dim tHp As Single = PrnHeight - tH
                ' The spare row height is split evenly above and below the text. Example: top
                ' margin 50, row height 25, font height 19, yP 2 give 50 + 50 + 3 = 103.
                Dim yyP As Single = PrnMarginTop + PrnHeight * yP + tHp / 2
                If col.IsEmpty Then
                    g.DrawString(dat, fo, PBRUSH, xxP, yyP)
                Else
                    Using f_Brush As Brush = New SolidBrush(col)
                        g.DrawString(dat, fo, f_Brush, xxP, yyP)
                    End Using
                End If
            End Using
        End Sub
        ''' <summary>
        ''' Right-aligns dat so that it ends at column xP. It places the text's left edge one
        ''' measured width before that column, then draws inside a box of exactly that width and the
        ''' font height.
        ''' </summary>
        Friend Sub PrnStringR(ByVal g As Graphics, ByVal xP As Single, ByVal yP As Single, ByVal pF As Integer, ByVal dat As String, Optional ByVal col As Color = Nothing)
            Using fo As System.Drawing.Font = New Font(PrnFont.Name, pF)
                Dim sz As SizeF
                ' Trailing spaces are counted in the width, so space-padded text keeps its padding
                ' when aligned right.
                Using mFormat As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
                    sz = g.MeasureString(dat, fo, New PointF(0, 0), mFormat)
                End Using
                Dim xxW As Single = sz.Width
                Dim xxP As Single = PrnMarginLeft + PrnWidth * xP - xxW
                Dim tH As Single = fo.GetHeight(g)
                Dim tHp As Single = PrnHeight - tH
                Dim yyP As Single = PrnMarginTop + PrnHeight * yP + tHp / 2
                Dim sFormat As New StringFormat
                ' If the text does not fit the bounds, character trimming cuts it at a character
                ' boundary.
                sFormat.Trimming = StringTrimming.Character
                Dim strbounds As New RectangleF(xxP, yyP, xxW, tH)
                If col.IsEmpty Then
                    g.DrawString(dat, fo, PBRUSH, strbounds, sFormat)
                Else
                    Using f_Brush As Brush = New SolidBrush(col)
                        g.DrawString(dat, fo, f_Brush, strbounds, sFormat)
                    End Using
                End If
                sFormat.Dispose()
            End Using
        End Sub
        ''' <summary>
        ''' Same right alignment as PrnStringR, but with a bold font. The measuring also uses the
        ''' bold font, so the width matches the bold glyphs.
        ''' </summary>
        Friend Sub PrnStringRB(ByVal g As Graphics, ByVal xP As Single, ByVal yP As Single, ByVal pF As Integer, ByVal dat As String, Optional ByVal col As Color = Nothing)
            Using fo As System.Drawing.Font = New Font(PrnFont.Name, pF, FontStyle.Bold)
                Dim sz As SizeF
                Using mFormat As New StringFormat(StringFormatFlags.MeasureTrailingSpaces)
                    sz = g.MeasureString(dat, fo, New PointF(0, 0), mFormat)
                End Using
                Dim xxW As Single = sz.Width
                Dim xxP As Single = PrnMarginLeft + PrnWidth * xP - xxW
                Dim tH As Single = fo.GetHeight(g)
                Dim tHp As Single = PrnHeight - tH
                Dim yyP As Single = PrnMarginTop + PrnHeight * yP + tHp / 2
                Dim sFormat As New StringFormat
                sFormat.Trimming = StringTrimming.Character
                Dim strbounds As New RectangleF(xxP, yyP, xxW, tH)
                If col.IsEmpty Then
                    g.DrawString(dat, fo, PBRUSH, strbounds, sFormat)
                Else
                    Using f_Brush As Brush = New SolidBrush(col)
                        g.DrawString(dat, fo, f_Brush, strbounds, sFormat)
                    End Using
                End If
                sFormat.Dispose()

            End Using
        End Sub
        ''' <summary>
        ''' Centres dat horizontally between columns xPs and xPe: half the space left after the text
        ''' width is added to the start. Example: span 100 to 200 with text width 40 gives x = 130.
        ''' If the text is wider than the span, it starts left of xPs. Different rows place the text
        ''' halfway between the two row positions; the same row keeps it centred in that row.
        ''' </summary>
        Friend Sub PrnStringC(ByVal g As Graphics, ByVal xPs As Single, ByVal yPs As Single, ByVal xPe As Single, ByVal yPe As Single, ByVal pF As Integer, ByVal dat As String, Optional ByVal col As Color = Nothing)
            Using fo As System.Drawing.Font = New Font(PrnFont.Name, pF)
                Dim xxPs As Single = PrnMarginLeft + PrnWidth * xPs
                Dim xxPe As Single = PrnMarginLeft + PrnWidth * xPe
                Dim tHp As Single = PrnHeight - fo.GetHeight(g)
                Dim yyPs As Single = PrnMarginTop + PrnHeight * yPs + tHp / 2
                Dim yyPe As Single = PrnMarginTop + PrnHeight * yPe + tHp / 2
                ' Trailing spaces count toward the width, so padded text centres with its padding.
                Dim xxW As Single = g.MeasureString(dat, fo, New PointF(0, 0), (New StringFormat(StringFormatFlags.MeasureTrailingSpaces))).Width()
                xxPs = xxPs + (((xxPe - xxPs) - xxW) / 2)
                ' The centring offset is added to both row positions, so the midpoint between them
                ' stays centred within the rows.
                If yyPs <> yyPe Then yyPs = yyPs + ((yyPe - yyPs) / 2)
                If col.IsEmpty Then
                    g.DrawString(dat, fo, PBRUSH, xxPs, yyPs)
                Else
                    Using f_Brush As Brush = New SolidBrush(col)
                        g.DrawString(dat, fo, f_Brush, xxPs, yyPs)
                    End Using
                End If
            End Using
        End Sub
        ''' <summary>
        ''' Bold variant of PrnStringC; the text is measured with the bold font.
        ''' </summary>
        Friend Sub PrnStringCB(ByVal g As Graphics, ByVal xPs As Single, ByVal yPs As Single, ByVal xPe As Single, ByVal yPe As Single, ByVal pF As Integer, ByVal dat As String, Optional ByVal col As Color = Nothing)
            Using fo As System.Drawing.Font = New Font(PrnFont.Name, pF, FontStyle.Bold)
                Dim xxPs As Single = PrnMarginLeft + PrnWidth * xPs
                Dim xxPe As Single = PrnMarginLeft + PrnWidth * xPe
                Dim tHp As Single = PrnHeight - fo.GetHeight(g)
                Dim yyPs As Single = PrnMarginTop + PrnHeight * yPs + tHp / 2
                Dim yyPe As Single = PrnMarginTop + PrnHeight * yPe + tHp / 2
                Dim xxW As Single = g.MeasureString(dat, fo, New PointF(0, 0), (New StringFormat(StringFormatFlags.MeasureTrailingSpaces))).Width()
                xxPs = xxPs + (((xxPe - xxPs) - xxW) / 2)
                If yyPs <> yyPe Then yyPs = yyPs + ((yyPe - yyPs) / 2)
                If col.IsEmpty Then
                    g.DrawString(dat, fo, PBRUSH, xxPs, yyPs)
                Else
                    Using f_Brush As Brush = New SolidBrush(col)
                        g.DrawString(dat, fo, f_Brush, xxPs, yyPs)
                    End Using
                End If
            End Using
        End Sub
        ''' <summary>
        ''' Draws each character of dat separately, spread across the box from (xPs, yPs) to (xPe,
        ''' yPe). The first character sits at the start corner. Each later character advances by the
        ''' previous character's own measured size plus an equal gap. When start and end coincide on
        ''' one axis, all characters share that coordinate, so the same row spreads them across and
        ''' the same column stacks them down.
        ''' </summary>
        Friend Sub PrnStringK(ByVal g As Graphics, ByVal xPs As Single, ByVal yPs As Single, ByVal xPe As Single, ByVal yPe As Single, ByVal pF As Integer, ByVal dat As String, Optional ByVal col As Color = Nothing)
            Using fo As System.Drawing.Font = New Font(PrnFont.Name, pF)
                Dim xxPs As Single = PrnMarginLeft + PrnWidth * xPs
                Dim xxPe As Single = PrnMarginLeft + PrnWidth * xPe
                Dim tHp As Single = PrnHeight - fo.GetHeight(g)
                Dim yyPs As Single = PrnMarginTop + PrnHeight * yPs + tHp / 2
                Dim yyPe As Single = PrnMarginTop + PrnHeight * yPe + tHp / 2
                Dim xxW As Single = g.MeasureString(dat, fo).Width()
                Dim xxH As Single = g.MeasureString(dat, fo).Height()

                Dim ln As Integer = dat.Length
                ' An empty string draws nothing; the Using block still disposes the temporary font
                ' on this early exit.
                If ln = 0 Then Exit Sub
                Dim xdat(ln - 1) As Single
                Dim ydat(ln - 1) As Single
                ' A single character is centred in the box on both axes.
                If ln <= 1 Then
                    xdat(0) = xxPs + (((xxPe - xxPs) - xxW) / 2)
                    ydat(0) = yyPs + (((yyPe - yyPs) - xxH) / 2)
                Else
                    ' The gap is the span left after the whole-string width, divided among the ln
                    ' - 1 spaces. Example: span 100, three characters, string width 40 gives gaps
                    ' of 30.
                    Dim wid As Single = ((xxPe - xxPs) - xxW) / (ln - 1)
                    ' The vertical gap is the span less ln - 1 line heights, divided among ln - 1
                    ' spaces. The line height is measured once for the whole string.
                    Dim hei As Single = ((yyPe - yyPs) - xxH * (ln - 1)) / (ln - 1)
                    xdat(0) = xxPs
                    ydat(0) = yyPs

                    For x As Integer = 1 To ln - 1
                        If xxPs = xxPe Then
                            xdat(x) = xxPs
                        Else
                            xdat(x) = xdat(x - 1) + g.MeasureString(dat.Substring(x - 1, 1), fo).Width + wid
                        End If
                        If yyPs = yyPe Then
                            ydat(x) = yyPs
                        Else
                            ydat(x) = ydat(x - 1) + g.MeasureString(dat.Substring(x - 1, 1), fo).Height + hei
                        End If

                    Next
                End If

                If col.IsEmpty Then
                    For x As Integer = 0 To ln - 1
                        g.DrawString(dat.Substring(x, 1), fo, PBRUSH, xdat(x), ydat(x))
                    Next
                Else
                    Using f_Brush As Brush = New SolidBrush(col)
                        For x As Integer = 0 To ln - 1
                            g.DrawString(dat.Substring(x, 1), fo, f_Brush, xdat(x), ydat(x))
                        Next
                    End Using
                End If
            End Using
        End Sub
        ''' <summary>
        ''' Draws on the grid lines themselves, at the top edge of each row. For a rectangle, the
        ''' width and height are one unit short, so its right and bottom edges fall inside the end
        ''' coordinates. Pen width is in the Graphics page unit.
        ''' </summary>
        Friend Sub PrnLineT(ByVal g As Graphics, ByVal xPs As Single, ByVal yPs As Single, ByVal xPe As Single, ByVal yPe As Single, Optional ByVal pW As PRNLINE = PRNLINE.Normal, Optional ByVal pL As PRNRECT = PRNRECT.Line)
            Dim f_pen As Pen = New Pen(Color.Black)
            Select Case pW
                Case PRNLINE.Normal
                    f_pen.Width = 1
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                Case PRNLINE.Bold
                    f_pen.Width = 2
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                Case PRNLINE.Dot
                    f_pen.Width = 1
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                Case PRNLINE.Thin
                    f_pen.Width = 0.5
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                Case PRNLINE.ThinDot
                    f_pen.Width = 0.5
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                Case Else
                    f_pen.Width = 1
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            End Select
            Dim xxPs As Single = PrnMarginLeft + PrnWidth * xPs
            Dim yyPs As Single = PrnMarginTop + PrnHeight * yPs
            Dim xxPe As Single = PrnMarginLeft + PrnWidth * xPe
            Dim yyPe As Single = PrnMarginTop + PrnHeight * yPe
            If pL = PRNRECT.Line Then
                g.DrawLine(f_pen, xxPs, yyPs, xxPe, yyPe)
            Else
                g.DrawRectangle(f_pen, xxPs, yyPs, xxPe - xxPs - 1, yyPe - yyPs - 1)
            End If
            f_pen.Dispose()
        End Sub
        ''' <summary>
        ''' Same as PrnLineT, but both ends are shifted down by half a row, so the lines run through
        ''' the middle of rows. Both style arguments are required here.
        ''' </summary>
        Friend Sub PrnLineM(ByVal g As Graphics, ByVal xPs As Single, ByVal yPs As Single, ByVal xPe As Single, ByVal yPe As Single, ByVal pW As PRNLINE, ByVal pL As PRNRECT)
            Dim f_pen As Pen = New Pen(Color.Black)
            Select Case pW
                Case PRNLINE.Normal
                    f_pen.Width = 1
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                Case PRNLINE.Bold
                    f_pen.Width = 2
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                Case PRNLINE.Dot
                    f_pen.Width = 1
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                Case PRNLINE.Thin
                    f_pen.Width = 0.5
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
                Case PRNLINE.ThinDot
                    f_pen.Width = 0.5
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Dot
                Case Else
                    f_pen.Width = 1
                    f_pen.DashStyle = System.Drawing.Drawing2D.DashStyle.Solid
            End Select
            Dim xxPs As Single = PrnMarginLeft + PrnWidth * xPs
            Dim yyPs As Single = PrnMarginTop + PrnHeight * yPs + PrnHeight / 2
            Dim xxPe As Single = PrnMarginLeft + PrnWidth * xPe
            Dim yyPe As Single = PrnMarginTop + PrnHeight * yPe + PrnHeight / 2
            If pL = PRNRECT.Line Then
                g.DrawLine(f_pen, xxPs, yyPs, xxPe, yyPe)
            Else
                g.DrawRectangle(f_pen, xxPs, yyPs, xxPe - xxPs - 1, yyPe - yyPs - 1)
            End If
            f_pen.Dispose()
        End Sub
        ''' <summary>
        ''' Fills the span between two grid corners with the whole box shifted right and down by
        ''' half a unit; the size stays equal to the grid span. An empty colour fills with white.
        ''' </summary>
        Friend Sub PrnLineFillT(ByVal g As Graphics, ByVal xPs As Single, ByVal yPs As Single, ByVal xPe As Single, ByVal yPe As Single, Optional ByVal col As Color = Nothing)
            Const SHIFT As Single = 0.5
            Dim xxPs As Single = PrnMarginLeft + PrnWidth * xPs + SHIFT
            Dim yyPs As Single = PrnMarginTop + PrnHeight * yPs + SHIFT
            Dim xxPe As Single = PrnMarginLeft + PrnWidth * xPe + SHIFT
            Dim yyPe As Single = PrnMarginTop + PrnHeight * yPe + SHIFT
            If col.IsEmpty Then
                g.FillRectangle(FBRUSH, xxPs, yyPs, xxPe - xxPs, yyPe - yyPs)
            Else
                Using f_Brush As Brush = New SolidBrush(col)
                    g.FillRectangle(f_Brush, xxPs, yyPs, xxPe - xxPs, yyPe - yyPs)
                End Using
            End If
        End Sub
        ''' <summary>
        ''' Each row holds seven widths, in ninths of the font's point size, alternating bar and gap
        ''' and starting with a bar. A zero entry adds nothing. In every row but the last the
        ''' seventh entry is zero. Row indices come from the digit pairs, the check value and the
        ''' two index constants below.
        ''' </summary>
        Private Shared BCD_AL(,) As Integer = New Integer(,) _
             {{2, 1, 2, 2, 2, 2, 0}, {2, 2, 2, 1, 2, 2, 0}, {2, 2, 2, 2, 2, 1, 0}, {1, 2, 1, 2, 2, 3, 0}, _
              {1, 2, 1, 3, 2, 2, 0}, {1, 3, 1, 2, 2, 2, 0}, {1, 2, 2, 2, 1, 3, 0}, {1, 2, 2, 3, 1, 2, 0}, _
              {1, 3, 2, 2, 1, 2, 0}, {2, 2, 1, 2, 1, 3, 0}, {2, 2, 1, 3, 1, 2, 0}, {2, 3, 1, 2, 1, 2, 0}, _
              {1, 1, 2, 2, 3, 2, 0}, {1, 2, 2, 1, 3, 2, 0}, {1, 2, 2, 2, 3, 1, 0}, {1, 1, 3, 2, 2, 2, 0}, _
              {1, 2, 3, 1, 2, 2, 0}, {1, 2, 3, 2, 2, 1, 0}, {2, 2, 3, 2, 1, 1, 0}, {2, 2, 1, 1, 3, 2, 0}, _
              {2, 2, 1, 2, 3, 1, 0}, {2, 1, 3, 2, 1, 2, 0}, {2, 2, 3, 1, 1, 2, 0}, {3, 1, 2, 1, 3, 1, 0}, _
              {3, 1, 1, 2, 2, 2, 0}, {3, 2, 1, 1, 2, 2, 0}, {3, 2, 1, 2, 2, 1, 0}, {3, 1, 2, 2, 1, 2, 0}, _
              {3, 2, 2, 1, 1, 2, 0}, {3, 2, 2, 2, 1, 1, 0}, {2, 1, 2, 1, 2, 3, 0}, {2, 1, 2, 3, 2, 1, 0}, _
              {2, 3, 2, 1, 2, 1, 0}, {1, 1, 1, 3, 2, 3, 0}, {1, 3, 1, 1, 2, 3, 0}, {1, 3, 1, 3, 2, 1, 0}, _
              {1, 1, 2, 3, 1, 3, 0}, {1, 3, 2, 1, 1, 3, 0}, {1, 3, 2, 3, 1, 1, 0}, {2, 1, 1, 3, 1, 3, 0}, _
              {2, 3, 1, 1, 1, 3, 0}, {2, 3, 1, 3, 1, 1, 0}, {1, 1, 2, 1, 3, 3, 0}, {1, 1, 2, 3, 3, 1, 0}, _
              {1, 3, 2, 1, 3, 1, 0}, {1, 1, 3, 1, 2, 3, 0}, {1, 1, 3, 3, 2, 1, 0}, {1, 3, 3, 1, 2, 1, 0}, _
              {3, 1, 3, 1, 2, 1, 0}, {2, 1, 1, 3, 3, 1, 0}, {2, 3, 1, 1, 3, 1, 0}, {2, 1, 3, 1, 1, 3, 0}, _
              {2, 1, 3, 3, 1, 1, 0}, {2, 1, 3, 1, 3, 1, 0}, {3, 1, 1, 1, 2, 3, 0}, {3, 1, 1, 3, 2, 1, 0}, _
              {3, 3, 1, 1, 2, 1, 0}, {3, 1, 2, 1, 1, 3, 0}, {3, 1, 2, 3, 1, 1, 0}, {3, 3, 2, 1, 1, 1, 0}, _
              {3, 1, 4, 1, 1, 1, 0}, {2, 2, 1, 4, 1, 1, 0}, {4, 3, 1, 1, 1, 1, 0}, {1, 1, 1, 2, 2, 4, 0}, _
              {1, 1, 1, 4, 2, 2, 0}, {1, 2, 1, 1, 2, 4, 0}, {1, 2, 1, 4, 2, 1, 0}, {1, 4, 1, 1, 2, 2, 0}, _
              {1, 4, 1, 2, 2, 1, 0}, {1, 1, 2, 2, 1, 4, 0}, {1, 1, 2, 4, 1, 2, 0}, {1, 2, 2, 1, 1, 4, 0}, _
              {1, 2, 2, 4, 1, 1, 0}, {1, 4, 2, 1, 1, 2, 0}, {1, 4, 2, 2, 1, 1, 0}, {2, 4, 1, 2, 1, 1, 0}, _
              {2, 2, 1, 1, 1, 4, 0}, {4, 1, 3, 1, 1, 1, 0}, {2, 4, 1, 1, 1, 2, 0}, {1, 3, 4, 1, 1, 1, 0}, _
              {1, 1, 1, 2, 4, 2, 0}, {1, 2, 1, 1, 4, 2, 0}, {1, 2, 1, 2, 4, 1, 0}, {1, 1, 4, 2, 1, 2, 0}, _
              {1, 2, 4, 1, 1, 2, 0}, {1, 2, 4, 2, 1, 1, 0}, {4, 1, 1, 2, 1, 2, 0}, {4, 2, 1, 1, 1, 2, 0}, _
              {4, 2, 1, 2, 1, 1, 0}, {2, 1, 2, 1, 4, 1, 0}, {2, 1, 4, 1, 2, 1, 0}, {4, 1, 2, 1, 2, 1, 0}, _
              {1, 1, 1, 1, 4, 3, 0}, {1, 1, 1, 3, 4, 1, 0}, {1, 3, 1, 1, 4, 1, 0}, {1, 1, 4, 1, 1, 3, 0}, _
              {1, 1, 4, 3, 1, 1, 0}, {4, 1, 1, 1, 1, 3, 0}, {4, 1, 1, 3, 1, 1, 0}, {1, 1, 3, 1, 4, 1, 0}, _
              {1, 1, 4, 1, 3, 1, 0}, {3, 1, 1, 1, 4, 1, 0}, {4, 1, 1, 1, 3, 1, 0}, {2, 1, 1, 4, 1, 2, 0}, _
              {2, 1, 1, 2, 1, 4, 0}, {2, 1, 1, 2, 3, 2, 0}, {2, 3, 3, 1, 1, 1, 2}}

        ''' <summary>
        ''' The row drawn before the data; it is also the starting value of the check sum.
        ''' </summary>
        Private Shared BCD_STCD As Integer = 105
        ''' <summary>
        ''' The row drawn last, after the check row.
        ''' </summary>
        Private Shared BCD_ENCD As Integer = 106
        ''' <summary>
        ''' Draws one table row at xP and advances xP, passed ByRef, past it, so consecutive calls
        ''' lay rows side by side. The unit is z/9, where z is the font size rounded to whole
        ''' points, and bars are 30z/9 tall. Example: a 9-point font gives unit 1 and bars 30 high.
        ''' With putFlag, pno is printed as two digits in a half-size font 40z/9 below the top,
        ''' under the bars.
        ''' </summary>
        Private Shared Sub Pr_BarCode(ByVal g As Graphics, ByRef xP As Single, ByVal yP As Single, ByVal pFont As Font, ByVal putFlag As Boolean, ByVal pno As Integer)
            Dim i As Integer
            Dim z As Integer = CInt(pFont.SizeInPoints)
            If putFlag = True Then
                Dim w As Font = New Font(pFont.Name, (z \ 2))
                Dim t As String = pno.ToString("00")
                g.DrawString(t, w, PBRUSH, xP, yP + ((40 * z) / 9))
                w.Dispose()
            End If
            For i = 0 To 6
                ' Only even positions are filled; odd positions only advance xP, which leaves a
                ' gap.
                If (i Mod 2 = 0) And (BCD_AL(pno, i) <> 0) Then g.FillRectangle(PBRUSH, xP, yP, CSng((BCD_AL(pno, i) * z) / 9), CSng((30 * z) / 9))
                xP += (BCD_AL(pno, i) * z) / 9
            Next
        End Sub

        ''' <summary>
        ''' Encodes dat as two-digit pairs between a start row, a check row and an end row. Each
        ''' pair that parses as an integer selects that row, and a pair that does not becomes 0.
        ''' Example: "1234" gives pairs 12 and 34, and the check is (105 + 12·1 + 34·2) mod 103 =
        ''' 185 mod 103 = 82. At most 21 pairs, 42 digits, are drawn. pF sets the bar unit through a
        ''' temporary font.
        ''' </summary>
        Friend Sub PrnBarCode(ByVal g As Graphics, ByVal xP As Single, ByVal yP As Single, ByVal pF As Integer, ByVal putFlag As Boolean, ByVal dat As String)
            Dim chk As Long
            Dim i As Integer
            Dim t As Integer
            ' VB string equality treats Nothing as empty, so both draw nothing.
            If dat = "" Then Exit Sub
            ' An odd length is padded with a trailing "0" so the last digit forms a pair.
            If (dat.Length Mod 2 <> 0) Then dat += "0"
            Dim fo As System.Drawing.Font = New Font(PrnFont.Name, pF)
            Dim xxP As Single = PrnMarginLeft + PrnWidth * xP
            ' The vertical centring uses the base font's height, not that of the pF font.
            Dim tHp As Single = PrnHeight - PrnFont.GetHeight(g)
            Dim yyP As Single = PrnMarginTop + PrnHeight * yP + tHp / 2
            ' xpos is advanced by each Pr_BarCode call through its ByRef argument, which chains
            ' the rows left to right.
            Dim xpos As Single = xxP : Dim ypos As Single = yyP
            Pr_BarCode(g, xpos, ypos, fo, False, BCD_STCD)
            chk = BCD_STCD
            For i = 0 To 20 Step 1
                If (i * 2 >= dat.Length) Then Exit For
                If Integer.TryParse(dat.Substring(i * 2, 2), t) = False Then t = 0
                Pr_BarCode(g, xpos, ypos, fo, putFlag, t)
                ' Each pair value is weighted by its 1-based position.
                chk += t * (i + 1)
            Next
            ' The weighted sum is reduced modulo 103 before it is used as a row index.
            Pr_BarCode(g, xpos, ypos, fo, False, CInt(chk Mod 103))
            Pr_BarCode(g, xpos, ypos, fo, False, BCD_ENCD)
            fo.Dispose()
        End Sub

    End Class
End Namespace
