' Prints one deposit or withdrawal slip. PrintDenpyo picks the printer name from the shared XML
' settings and delegates to PrintDenpyo2. PrintDenpyo2 validates the kind, the printer and the
' layout pattern, loads the slip through GetData, then prints a landscape A5 CsBillDenpyoDocument
' whose PrintPage event is handled by PagePrint_1. Failures are reported rather than thrown: each
' stage sets retCode and the messages, and later stages run only while retCode is still Success.
' The outcome travels back inside a CsBillException that is returned as a value, and PrintDenpyo
' writes its LogString to the log.
Imports System.Drawing.Printing
Imports System.Drawing

Imports ElreNix
Imports ElreNix.DalbedexFuncClass
Imports ElreNix.DalbedexPrintClass

Imports System.Data.SqlClient


Namespace CsBill
Public Class CsBillDenpyoPrint
    ''''''''''''''''''''''''''''''''''''''''''''''' 
    ' 伝票の印刷処理
    Private Shared ReadOnly typeD As Type = GetType(CsBillCommonClass.DenpyoPrintKubun)
    ''' <summary>
    ''' Every kind other than Nyukin, including None, selects the withdrawal printer name, and
    ''' PrintDenpyo2 then rejects None. Only the result code is passed on; the user message stays
    ''' inside the returned object.
    ''' </summary>
    Public Shared Function PrintDenpyo(denKub As CsBillCommonClass.DenpyoPrintKubun, denNo As Integer) As RetCode
        Dim prn As String
        prn = IIf(denKub = CsBillCommonClass.DenpyoPrintKubun.Nyukin, CsBillCommonClass.MyXMLData.PrinterName_Nyukin, CsBillCommonClass.MyXMLData.PrinterName_Syukin)
        Dim ex As CsBillException = PrintDenpyo2(denKub, denNo, prn)
        ' A successful print is logged as well, because PrintDenpyo2 sets LogMsg to "Success" and
        ' then appends the slip suffix.
        If Not String.IsNullOrEmpty(ex.LogString) Then
            LogPut("CsBillDenpyoPrint", ex.LogString)
        End If
        Return ex.ResCode
    End Function
    ''' <summary>
    ''' 伝票を印刷する
    ''' </summary>
    ''' <param name="denKub">印刷を行う対象の種別</param>
    ''' <param name="denNo">印刷を行う対象のID</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function PrintDenpyo2(denKub As CsBillCommonClass.DenpyoPrintKubun, denNo As Integer, prnName As String) As CsBillException
        ' Starts as Success. Each check below may set it to an error, and the later blocks test it
        ' to decide whether to continue.
        Dim retCode As RetCode = RetCode.Success
        Dim LogMsg As String = ""
        Dim UserMsg As String = ""
        Dim extc As Exception = Nothing

        Dim koumoku As CsBillDenpyoData = New CsBillDenpyoData

        ' Normalises denKub: any value other than Nyukin or Syukin, including an undefined integer
        ' cast to the enum, becomes None and is rejected just below.
        Select Case denKub
            Case CsBillCommonClass.DenpyoPrintKubun.Nyukin
                koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Nyukin
            Case CsBillCommonClass.DenpyoPrintKubun.Syukin
                koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Syukin
            Case Else
                koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.None
        End Select
        If koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.None Then
            retCode = RetCode.Err
            UserMsg = String.Format("印刷種別が正しくありません。")
            LogMsg = String.Format("Error:引数不適({0})", denKub)
        Else
            ' The margins are stored on the data object so that PagePrint_1, which only sees the
            ' document, can position the fields from them.
            koumoku.prnLeftMargin = IIf(koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Nyukin, CsBillCommonClass.MyXMLData.PrinterLeftMargin_Nyukin, CsBillCommonClass.MyXMLData.PrinterLeftMargin_Syukin)
            koumoku.prnTopMargin = IIf(koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Nyukin, CsBillCommonClass.MyXMLData.PrinterTopMargin_Nyukin, CsBillCommonClass.MyXMLData.PrinterTopMargin_Syukin)
            If String.IsNullOrEmpty(prnName) Then
                retCode = RetCode.Err
                UserMsg = String.Format("プリンタが指定されていません。")
                LogMsg = String.Format("Error:プリンタ設定なし")
            Else
                If koumoku.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Nyukin Then
                    ' Only patterns declared in DenpyoPrintPatternN pass this check. That
                    ' guarantees the handler Select further down finds a matching case for every
                    ' request that gets this far.
                    If Not [Enum].IsDefined(GetType(CsBillCommonClass.DenpyoPrintPatternN), CsBillCommonClass.MyXMLData.PrintPattern_Nyukin) Then
                        retCode = RetCode.Err
                        UserMsg = String.Format("用紙種別が不明です。")
                        LogMsg = String.Format("Error:印刷パターン不明({0})", CInt(CsBillCommonClass.MyXMLData.PrintPattern_Nyukin))
                    End If
                Else
                    If Not [Enum].IsDefined(GetType(CsBillCommonClass.DenpyoPrintPatternS), CsBillCommonClass.MyXMLData.PrintPattern_Syukin) Then
                        retCode = RetCode.Err
                        UserMsg = String.Format("用紙種別が不明です。")
                        LogMsg = String.Format("Error:印刷パターン不明({0})", CInt(CsBillCommonClass.MyXMLData.PrintPattern_Syukin))
                    End If
                End If
            End If
        End If

        If retCode = RetCode.Success Then
            ' データ取得
            Try
                ' GetData starts from NoData and returns Success only when it reads a row, so any
                ' other code is reported as missing data.
                retCode = GetData(denNo, koumoku)
                If retCode <> RetCode.Success Then
                    UserMsg = String.Format("対象データを取得出来ませんでした。")
                    LogMsg = String.Format("DBAccess-Error:データなし")
                End If
            Catch exSQL As SqlException
                ' DBError supplies the result code. The line break is added so the slip suffix
                ' appended at the end lands on its own line, and the caught exception becomes the
                ' inner exception of the returned result.
                retCode = DBError(exSQL, "伝票データ取得", LogMsg, UserMsg)
                LogMsg = LogMsg & vbCrLf
                extc = exSQL
            Catch ex As Exception
                retCode = DBError(ex, "伝票データ取得", LogMsg, UserMsg)
                LogMsg = LogMsg & vbCrLf
                extc = ex
            End Try
        End If

        If retCode = RetCode.Success Then
            ' 印刷処理.
            Using prtSt As CsBillDenpyoDocument = New CsBillDenpyoDocument(koumoku)
                ' Attaches the layout handler for the configured pattern. Both kinds map to
                ' PagePrint_1, which branches on prnKubun only when it places the slip number.
                Select Case koumoku.prnKubun
                    Case CsBillCommonClass.DenpyoPrintKubun.Nyukin
                        Select Case CsBillCommonClass.MyXMLData.PrintPattern_Nyukin
                            Case CsBillCommonClass.DenpyoPrintPatternN.One
                                AddHandler prtSt.PrintPage, AddressOf PagePrint_1
                        End Select
                    Case CsBillCommonClass.DenpyoPrintKubun.Syukin
                        Select Case CsBillCommonClass.MyXMLData.PrintPattern_Syukin
                            Case CsBillCommonClass.DenpyoPrintPatternS.One
                                AddHandler prtSt.PrintPage, AddressOf PagePrint_1
                        End Select
                End Select

                With prtSt
                    ' The job name is the kind's alias, an underscore and the slip number; for
                    ' example, denNo 123 gives a name ending in _123.
                    .DocumentName = String.Format("{0}_{1}", AliasAttribute.ToAlias(typeD, koumoku.prnKubun), denNo)
                    .PrinterSettings.PrinterName = prnName
                    ' A5 is requested through GetPaperSize. With Landscape set, the page is used
                    ' sideways, and the millimetre positions in PagePrint_1 are laid out for that
                    ' page.
                    .DefaultPageSettings.PaperSize = GetPaperSize(.PrinterSettings, PaperKind.A5)
                    .DefaultPageSettings.Landscape = True 'Landscape
                End With

                ' IsValid is False when PrinterName does not name an installed printer, so that
                ' case is reported as unusable before Print is attempted.
                If Not prtSt.PrinterSettings.IsValid Then
                    retCode = RetCode.Err
                    UserMsg = String.Format("プリンタが使用出来ません。({0})", prnName)
                    LogMsg = String.Format("Error:プリンタ使用不可({0})", prnName)
                Else
                    Try
                        ' Print raises PrintPage for each page before it returns. Exceptions from
                        ' the handler or the print system surface here and become
                        ' RetCode.Exception.
                        prtSt.Print()
                        LogMsg = String.Format("Success")
                    Catch ex As Exception
                        retCode = RetCode.Exception
                        UserMsg = String.Format("印刷に失敗しました。{0}<{1}>{0}[{2}]", vbCrLf, ex.GetType().ToString(), ex.Message)
                        LogMsg = String.Format("Print-Error:<{0}>{1}{2}{3}{2}", ex.GetType().ToString(), ex.Message, vbCrLf, ex.StackTrace)
                        extc = ex
                    End Try
                End If

                ' Detaches the same handler chosen above, before the Using block disposes the
                ' document.
                Select Case koumoku.prnKubun
                    Case CsBillCommonClass.DenpyoPrintKubun.Nyukin
                        Select Case CsBillCommonClass.MyXMLData.PrintPattern_Nyukin
                            Case CsBillCommonClass.DenpyoPrintPatternN.One
                                RemoveHandler prtSt.PrintPage, AddressOf PagePrint_1
                        End Select
                    Case CsBillCommonClass.DenpyoPrintKubun.Syukin
                        Select Case CsBillCommonClass.MyXMLData.PrintPattern_Syukin
                            Case CsBillCommonClass.DenpyoPrintPatternS.One
                                RemoveHandler prtSt.PrintPage, AddressOf PagePrint_1
                        End Select
                End Select
            End Using
        End If

        ' Appends the kind's short alias and the slip number so every logged message identifies
        ' its slip. Nothing is appended when no stage produced a message.
        If Not String.IsNullOrEmpty(LogMsg) Then
            LogMsg = LogMsg & String.Format(":(Kub[{0}],No[{1}])伝票印刷処理", AliasAttribute.ToSimple(typeD, koumoku.prnKubun), denNo)
        End If
        Return New CsBillException(retCode, UserMsg, LogMsg, extc)
    End Function

    Private Shared Function GetData(denNo As Integer, clsD As CsBillDenpyoData) As RetCode
        Dim retCode As RetCode = RetCode.NoData
        Dim strJuusho As String
        Dim wk As String

        Using conn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
            conn.Open()
            Using cmd As New SqlCommand
                cmd.Connection = conn
                cmd.CommandType = CommandType.Text
                ' The statements from SQLSetString and SQLSetXactAbort run in the same batch
                ' before the select. The slip kind and number are passed as typed parameters, not
                ' as formatted text.
                cmd.CommandText = String.Format("{0}; {1}; select * from [dbo].[uf_バーコード伝票取得](@kub, @no);", SQLSetString, SQLSetXactAbort)
                With cmd
                    .Parameters.Add("@kub", SqlDbType.SmallInt).Value = CShort(clsD.prnKubun)
                    .Parameters.Add("@no", SqlDbType.Int).Value = denNo
                End With

                Using rdr As SqlDataReader = cmd.ExecuteReader
                    If rdr.HasRows Then
                        If rdr.Read Then
                            retCode = RetCode.Success
                            With clsD
                                .prnNo = denNo
                                ' A NULL account number leaves prnKozaNo at the empty string set
                                ' by the constructor. The integer columns that follow are read
                                ' without a NULL check.
                                If Not rdr.IsDBNull(5) Then .prnKozaNo = rdr.GetString(5)
                                .prnKingaku = rdr.GetInt32(2)
                                .prnSyohinCD = rdr.GetInt32(3)
                                .prnSuryo = rdr.GetInt32(4)

                                ' Furigana is always left empty here, so the furigana block in
                                ' PagePrint_1 draws nothing for slips loaded by this method.
                                .prnHurigana = ""

                                strJuusho = ""
                                ' The first line gets a postal mark and two spaces only when
                                ' column 6 holds non-blank text, then column 7 is appended. For
                                ' example, column 6 "A" and column 7 "B" give "〒A  B", while a
                                ' blank column 6 gives just "B".
                                If Not rdr.IsDBNull(6) Then
                                    strJuusho = RTrim(rdr.GetString(6))
                                    wk = Trim(strJuusho)
                                    If wk <> "" Then strJuusho = "〒" & strJuusho & "  "
                                End If
                                If Not rdr.IsDBNull(7) Then
                                    strJuusho = strJuusho & RTrim(rdr.GetString(7))
                                End If
                                ' Lines are added even when empty, so each keeps a fixed row on
                                ' the slip. The six entries come from columns 6+7, 8, 9, 11, 12
                                ' and 10, in that order.
                                .prnNameAry.Add(strJuusho)

                                strJuusho = ""
                                If Not rdr.IsDBNull(8) Then
                                    strJuusho = RTrim(rdr.GetString(8))
                                End If
                                .prnNameAry.Add(strJuusho)

                                strJuusho = ""
                                If Not rdr.IsDBNull(9) Then
                                    strJuusho = RTrim(rdr.GetString(9))
                                End If
                                .prnNameAry.Add(strJuusho)

                                strJuusho = ""
                                If Not rdr.IsDBNull(11) Then
                                    strJuusho = RTrim(rdr.GetString(11))
                                End If
                                .prnNameAry.Add(strJuusho)

                                strJuusho = ""
                                If Not rdr.IsDBNull(12) Then
                                    strJuusho = RTrim(rdr.GetString(12))
                                End If
                                .prnNameAry.Add(strJuusho)

                                strJuusho = ""
                                ' Column 10 goes last and gets the "TEL " prefix only when it has
                                ' non-blank text.
                                If Not rdr.IsDBNull(10) Then
                                    strJuusho = RTrim(rdr.GetString(10))
                                    wk = Trim(strJuusho)
                                    If wk <> "" Then strJuusho = "TEL " & strJuusho
                                End If
                                .prnNameAry.Add(strJuusho)
                            End With
                        End If
                    End If
                    rdr.Close()
                End Using
            End Using
            conn.Close()
        End Using
        Return retCode

    End Function

    ''' <summary>
    ''' Draws the whole slip on a single page, in millimetres measured from the configured margins.
    ''' Digit fields are drawn one character per fixed-width cell, centred in the cell.
    ''' </summary>
    Private Shared Sub PagePrint_1(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        Dim wkCanvas As Graphics = e.Graphics
        Dim prtDoc As CsBillDenpyoDocument = DirectCast(sender, CsBillDenpyoDocument)
        Dim data As CsBillDenpyoData = prtDoc.prnData

        wkCanvas.PageUnit = GraphicsUnit.Millimeter

        ' 印字エリアオフセット値を印刷単位(mm)へ変換
        Dim bound As RectangleF = prtDoc.DefaultPageSettings.PrintableArea
        ' PrintableArea is in hundredths of an inch, the Display unit. Converting it to tenths of
        ' a millimetre and dividing by 10 gives millimetres; for example, 25 becomes about 63.5
        ' tenths, which is 6.35 mm.
        Dim printableX As Single = CSng(Printing.PrinterUnitConvert.Convert(bound.Left, PrinterUnit.Display, PrinterUnit.TenthsOfAMillimeter) / 10)
        Dim printableY As Single = CSng(Printing.PrinterUnitConvert.Convert(bound.Top, PrinterUnit.Display, PrinterUnit.TenthsOfAMillimeter) / 10)

        ' The Graphics origin sits at the corner of the printable area. Subtracting that hard
        ' offset makes prnLeftMargin and prnTopMargin measure from the paper edge instead.
        Dim leftMargin As Single = data.prnLeftMargin - printableX
        Dim topMargin As Single = data.prnTopMargin - printableY
        Dim nowX As Single = 0
        Dim nowY As Single = 0

        Dim wkStr As String

        Dim withP As Single
        Dim withY As Single
        Dim kanV As Single
        Dim nCnt As Integer
        Dim objFont As Font
        Dim strItem As String
        Dim nAdj As Integer

        Dim cellBound As RectangleF = New RectangleF()


        ' GenericTypographic removes the default padding so each character centres exactly in its
        ' cell. MeasureTrailingSpaces keeps spaces from being dropped when measuring. The Finally
        ' block disposes this format.
        Dim sf As StringFormat = New StringFormat(StringFormat.GenericTypographic)
        Try
            sf.FormatFlags = sf.FormatFlags Or StringFormatFlags.MeasureTrailingSpaces
            sf.Alignment = StringAlignment.Center '文字の中央寄せ
            sf.LineAlignment = StringAlignment.Center '行の中央揃え

            ' ブラシの生成
            Using RedPen As SolidBrush = New SolidBrush(Color.Black)

                ' 口座番号 7 x 7 :  + 9.5 @  
                wkStr = data.prnKozaNo
                ' The account number is right-aligned over seven cells. The loop reads characters
                ' from the end of the string, so a string longer than seven characters shows only
                ' its last seven, and an empty one draws nothing.
                nAdj = wkStr.Length
                withP = 7
                withY = 9.5
                ' Seven 7 mm cells spread over 56 mm: step = 7 + (56 - 49) / 6 ≈ 8.17 mm. The
                ' rightmost cell starts at 49 mm, and each following cell moves left by one step.
                kanV = withP + (56 - withP * 7) / (7 - 1)
                nowX = leftMargin + 0 + 56 - withP
                nowY = topMargin + 0
                objFont = New System.Drawing.Font("ＭＳ 明朝", 20, GraphicsUnit.Point)
                Using drawingFont As Font = objFont
                    For nCnt = 0 To 6
                        cellBound.X = nowX
                        cellBound.Y = nowY
                        cellBound.Width = withP
                        cellBound.Height = withY
                        If nAdj > nCnt Then
                            strItem = wkStr.Substring(nAdj - nCnt - 1, 1)
                            wkCanvas.DrawString(strItem, drawingFont, RedPen, cellBound, sf)
                        End If
                        nowX = nowX - kanV
                    Next
                End Using

                '金額 8 x 11 : + 10 @
                wkStr = "\" & data.prnKingaku.ToString()
                nAdj = wkStr.Length
                withP = 8
                withY = 10
                ' Eleven 8 mm cells over 99 mm: step = 8 + (99 - 88) / 10 = 9.1 mm. The rightmost
                ' cell starts at 64 + 91 = 155 mm from the left margin, and the row sits 1 mm
                ' above the account number row.
                kanV = withP + (99 - withP * 11) / (11 - 1)
                nowX = leftMargin + 64 + 99 - withP
                nowY = topMargin - 1 + 0
                objFont = New System.Drawing.Font("ＭＳ 明朝", 24, GraphicsUnit.Point)
                Using drawingFont As Font = objFont
                    For nCnt = 0 To 10
                        cellBound.X = nowX
                        cellBound.Y = nowY
                        cellBound.Width = withP
                        cellBound.Height = withY
                        If nAdj > nCnt Then
                            strItem = wkStr.Substring(nAdj - nCnt - 1, 1)
                            wkCanvas.DrawString(strItem, drawingFont, RedPen, cellBound, sf)
                        End If
                        nowX = nowX - kanV
                    Next
                End Using


                '＜フリガナ＞
                If Not String.IsNullOrEmpty(data.prnHurigana) Then
                    nowX = leftMargin + 8
                    nowY = topMargin + 12
                    Using drawingFont As Font = New System.Drawing.Font("ＭＳ 明朝", 9, GraphicsUnit.Point)
                        ' GetHeight returns the line height in the current page unit, millimetres
                        ' here, so the text is centred vertically in a 5.5 mm band.
                        withY = drawingFont.GetHeight(wkCanvas)
                        wkCanvas.DrawString(data.prnHurigana, drawingFont, RedPen, nowX, CSng(nowY + (5.5 - withY) / 2))
                    End Using
                End If

                ' The lines are spaced 4.6666665 mm apart starting 17.5 mm down, so six lines fill
                ' 28 mm. Each one is centred in its own band using the font height.
                If data.prnNameAry.Count > 0 Then
                    nowX = leftMargin + 8
                    nowY = topMargin + 17.5
                    Using drawingFont As Font = New System.Drawing.Font("ＭＳ 明朝", 10, GraphicsUnit.Point)
                        withY = drawingFont.GetHeight(wkCanvas)
                        kanV = 4.6666665
                        For nCnt = 0 To data.prnNameAry.Count - 1
                            wkCanvas.DrawString(data.prnNameAry(nCnt), drawingFont, RedPen, nowX, nowY + (kanV - withY) / 2)
                            nowY = nowY + kanV
                        Next
                    End Using
                End If

                ' Builds the slip code from prnNo and the product code. For example, prnNo 123 and
                ' prnSyohinCD 45 give "00123-00000045", exactly 14 characters for the 14 cells
                ' below. A longer result has its characters past the 14th left undrawn.
                wkStr = String.Format("{0:00}{1:000}-{2:00000000}", data.prnNo \ 10000000, data.prnNo Mod 10000000, data.prnSyohinCD)
                nAdj = wkStr.Length
                ' Position and cell size depend on the kind. For Nyukin, 14 cells of about 4.14 mm
                ' span 58 mm at (128, 15). For the other kind, 3.57 mm cells span 50 mm at (108,
                ' 24).
                If data.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Nyukin Then
                    nowX = leftMargin + 128
                    nowY = topMargin + 15
                    withP = 4.1428571
                    withY = 4.5
                Else
                    nowX = leftMargin + 108
                    nowY = topMargin + 24
                    withP = 3.5714285
                    withY = 5.0
                End If
                kanV = withP
                objFont = New System.Drawing.Font("ＭＳ 明朝", 12, GraphicsUnit.Point)
                Using drawingFont As Font = objFont
                    For nCnt = 0 To 13
                        cellBound.X = nowX
                        cellBound.Y = nowY
                        cellBound.Width = withP
                        cellBound.Height = withY
                        If nCnt < nAdj Then
                            strItem = wkStr.Substring(nCnt, 1)
                            wkCanvas.DrawString(strItem, drawingFont, RedPen, cellBound, sf)
                        End If
                        nowX = nowX + kanV
                    Next
                End Using

            End Using
        Finally
            If sf IsNot Nothing Then
                sf.Dispose()
            End If
        End Try

        ' Every slip fits on one page, so printing stops after this call.
        e.HasMorePages = False

    End Sub
End Class
End Namespace
