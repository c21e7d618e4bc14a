' Prints one document for a given number. PrintSikiri checks the printer name, fills a
' CsBillSikiriData through GetData, and then sends a CsBillSikiriDocument to the printer with
' PagePrint attached as its page handler. GetData reads one header row from a table-valued
' function, then adds the detail lines of the linked billing and payment records to one list.
' PagePrint draws each page, shows the summary amounts on the first page only, and tracks its
' place in the detail list through counters on the document, so the output spans pages until every
' line is drawn. Failures in loading and in the print call are caught and returned to the caller
' inside a CsBillException.
Imports ElreNix
Imports ElreNix.DalbedexFuncClass.RetCode
Imports System.Drawing.Printing

Imports CsBill.CsBillCommonClass
Namespace CsBill
''' <summary>
''' 仕切書クラス
''' </summary>
Public Class CsBillSikiriPrint

    ''' <summary>
    ''' 仕切書印刷
    ''' </summary>
    ''' <param name="denNo">印刷するデータＮｏ</param>
    ''' <param name="prnName">プリンタ名</param>
    ''' <param name="datZei">税率データ</param>
    ''' <returns>エラーデータ</returns>
    Public Shared Function PrintSikiri(ByVal denNo As Integer, ByVal prnName As String, ByVal datZei As List(Of CsBillZeiClass)) As CsBillException
        ' rtn carries the outcome through the three stages. Each stage runs only while rtn is
        ' still Success, so the first failure decides msg and errNm.
        Dim rtn As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim errNm As String = ""
        Dim msg As String = ""
        ' ex stays Nothing unless an exception is caught. It is passed into the returned
        ' CsBillException together with the code and both texts.
        Dim ex As Exception = Nothing

        ' GetData fills this instance in place, and the document then receives it, so PagePrint
        ' reads the same object.
        Dim prnData As New CsBillSikiriData

        'プリンタ名チェック
        If String.IsNullOrEmpty(prnName) = True Then
            ' A printer name that is empty or Nothing stops processing before any database access.
            ' The result is Err, with a text for the user in msg and a log text in errNm.
            rtn = ElreNix.DalbedexFuncClass.RetCode.Err
            msg = String.Format("プリンタが指定されていません。")
            errNm = String.Format("Error:プリンタ設定なし")
        End If

        'データ取得
        If rtn = ElreNix.DalbedexFuncClass.RetCode.Success Then
            Try
                ' GetData returns NoData when the header query gives no row. Any code other than
                ' Success is reported here as missing data.
                rtn = GetData(denNo, datZei, prnData)
                If rtn <> ElreNix.DalbedexFuncClass.RetCode.Success Then
                    msg = String.Format("対象データを取得出来ませんでした。")
                    errNm = String.Format("DBAccess-Error:データなし")
                End If
            Catch ex2 As SqlClient.SqlException
                ' SQL failures and all other exceptions go through the same DBError call with
                ' errNm and msg, and its return value becomes rtn. The exception object is kept
                ' for the result.
                rtn = ElreNix.DalbedexFuncClass.DBError(ex2, "仕切データ取得", errNm, msg)
                ' A line break follows whatever errNm holds at this point, so the suffix added
                ' near the end starts on its own line.
                errNm &= vbCrLf
                ex = ex2
            Catch ex3 As Exception
                rtn = ElreNix.DalbedexFuncClass.DBError(ex3, "仕切データ取得", errNm, msg)
                errNm &= vbCrLf
                ex = ex3
            End Try
        End If

        '印刷処理
        If rtn = ElreNix.DalbedexFuncClass.RetCode.Success Then
            ' The handler is attached before Print so that PagePrint draws every page the printer
            ' requests. The Using block disposes the document afterwards.
            Using doc As New CsBillSikiriDocument(prnData)
                AddHandler doc.PrintPage, AddressOf PagePrint

                With doc
                    ' The order matters here: the document is named, then the printer is chosen,
                    ' then the A4 paper size is looked up through that printer's PrinterSettings.
                    ' The name includes the number, e.g. 仕切書_123 for denNo 123.
                    .DocumentName = String.Format("仕切書_{0}", denNo)

                    'プリンタ設定
                    .PrinterSettings.PrinterName = prnName
                    '印刷用紙設定(Ａ４縦)
                    .DefaultPageSettings.PaperSize = ElreNix.DalbedexPrintClass.GetPaperSize(.PrinterSettings, Printing.PaperKind.A4)
                    .DefaultPageSettings.Landscape = False
                End With

                ' IsValid is checked after prnName is assigned, so it reports whether that named
                ' printer can be used. If not, nothing is sent and the result is Err.
                If doc.PrinterSettings.IsValid = False Then
                    rtn = ElreNix.DalbedexFuncClass.RetCode.Err
                    msg = String.Format("プリンタが使用出来ません。({0})", prnName)
                    errNm = String.Format("Error:プリンタ使用不可({0})", prnName)
                Else
                    Try
                        ' Print raises PrintPage repeatedly until PagePrint sets HasMorePages to
                        ' False. An exception thrown while drawing surfaces here and is caught
                        ' below.
                        doc.Print()
                        ' A successful print also leaves a log text, so the suffix below is still
                        ' appended and the caller gets errNm in that case too.
                        errNm = String.Format("Success")
                    Catch ex2 As Exception
                        '印刷失敗
                        rtn = ElreNix.DalbedexFuncClass.RetCode.Exception
                        ' msg puts the exception type and message on separate lines for the user.
                        ' errNm adds the stack trace for logging.
                        msg = String.Format("印刷に失敗しました。{1}<{0}>{1}[{2}]", ex2.GetType.ToString, vbCrLf, ex2.Message)
                        errNm = String.Format("Print-Error:<{0}>{1}{2}{3}{2}", ex2.GetType.ToString, ex2.Message, vbCrLf, ex2.StackTrace)
                        ex = ex2
                    End Try
                End If
                ' The handler is detached before the Using block disposes the document.
                RemoveHandler doc.PrintPage, AddressOf PagePrint
            End Using
        End If

        ' The suffix names the number and the operation, e.g. "Success:(No[123])仕切書印刷処理" after a
        ' good print of number 123.
        If String.IsNullOrEmpty(errNm) = False Then
            errNm &= String.Format(":(No[{0}])仕切書印刷処理", denNo)
        End If

        ' The code, user text, log text and caught exception (or Nothing) go back together. rtn is
        ' Success only when the Print call returned without an exception.
        Return New CsBillException(rtn, msg, errNm, ex)
    End Function

    ''' <summary>
    ''' データ取得処理
    ''' </summary>
    ''' <param name="denNo">対象データＮｏ</param>
    ''' <param name="datZei">税率データ</param>
    ''' <param name="clsD">保存用class(仕切書データ)</param>
    ''' <returns>取得処理結果</returns>
    Private Shared Function GetData(ByVal denNo As Integer, ByVal datZei As List(Of CsBillZeiClass), ByVal clsD As CsBillSikiriData) As ElreNix.DalbedexFuncClass.RetCode
        ' ret starts as NoData and becomes Success only when the header query yields a row. The
        ' detail queries run only in that case.
        Dim ret As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.NoData
        Dim i As Integer
        ' The connection string comes from the shared MyXMLData settings. No exception is caught
        ' here: query failures propagate to PrintSikiri, and the Finally and Using still end the
        ' connection.
        Using cn As New SqlClient.SqlConnection(MyXMLData.DBConnectionS)
            cn.Open()
            Try
                Using cmd As New SqlClient.SqlCommand
                    cmd.Connection = cn
                    cmd.CommandType = CommandType.Text

                    ' All three queries share @no, because one command object is reused with new
                    ' CommandText each time.
                    cmd.Parameters.Add("@no", SqlDbType.Int).Value = denNo

                    '○仕切データ
                    cmd.CommandText = String.Format( _
                        "{0}; {1}; " & _
                        "select * from [dbo].[uf_仕切書取得](@no,@bid);", _
                        ElreNix.DalbedexFuncClass.SQLSetString, ElreNix.DalbedexFuncClass.SQLSetXactAbort)

                    ' The header query runs the two session statements from DalbedexFuncClass
                    ' first and then calls the function with @no and @bid. The @bid value comes
                    ' from GetDataBlockID and is sent as a 40-character Char. It can be added
                    ' after CommandText because parameters bind at ExecuteReader.
                    cmd.Parameters.Add("@bid", SqlDbType.Char, 40).Value = GetDataBlockID()

                    ' Only the first row is read. If the function returns more rows, they are
                    ' ignored.
                    Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                        Try
                            If rd.HasRows = True Then
                                If rd.Read = True Then
                                    ret = ElreNix.DalbedexFuncClass.RetCode.Success
                                    ' Columns are read by position, with i advanced after each
                                    ' one, so the assignments must follow the function's column
                                    ' order exactly; adding or dropping a column shifts every
                                    ' later read. A column read without IsDBNull throws if it
                                    ' comes back NULL, and PrintSikiri then reports that as a DB
                                    ' error.
                                    i = 0
                                    With clsD
                                        .No = rd.GetInt32(i) : i += 1
                                        .NoukaCode = rd.GetInt32(i) : i += 1
                                        .Syuryobi = rd.GetDateTime(i) : i += 1
                                        .SikiriZenkai = rd.GetInt32(i) : i += 1
                                        .SikiriSyohizei = rd.GetInt32(i) : i += 1
                                        .SikiriKonkai = rd.GetInt32(i) : i += 1
                                        ' If a nullable column is NULL, its property keeps the
                                        ' value the data class starts with. i is advanced outside
                                        ' the If, so the positions stay aligned either way.
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuZenkai = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuNyukin = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuKurikosi = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuUriage = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuSyohizei = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuKonkai = rd.GetInt32(i)
                                        End If
                                        i += 1

                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiZenkai = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiNyukin = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiKurikosi = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiUriage = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiSyohizei = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiKonkai = rd.GetInt32(i)
                                        End If
                                        i += 1

                                        ' These two columns are read as 16-bit integers, so
                                        ' GetInt16 needs a smallint-typed column at these
                                        ' positions.
                                        .KazeiDankai = rd.GetInt16(i) : i += 1
                                        .Hasuu = rd.GetInt16(i) : i += 1

                                        If rd.IsDBNull(i) = False Then
                                            ' RTrim drops trailing spaces from the text columns,
                                            ' such as the padding that fixed-length char columns
                                            ' carry.
                                            .NoukaName = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .NoukaYubin = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .NoukaJyusyo1 = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .NoukaJyusyo2 = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyName = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyYubin = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyJyusyo1 = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            ' This column is appended to MyJyusyo1 rather than
                                            ' stored on its own, so two consecutive columns print
                                            ' as one line; e.g. "ab" and "cd" become "abcd" with
                                            ' no separator.
                                            .MyJyusyo1 &= RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyJyusyo2 = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyJyusyo3 = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyTel = RTrim(rd.GetString(i))
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .MyFax = RTrim(rd.GetString(i))
                                        End If
                                        i += 1

                                        '仕切書(消費税関連)
                                        .SikiriSyohizeiNormal = rd.GetInt32(i) : i += 1
                                        ' The two split amounts of the Sikiri total are read
                                        ' without a NULL check. The four Seikyu and Siharai splits
                                        ' are nullable, like their totals.
                                        .SikiriSyohizeiKeigen = rd.GetInt32(i) : i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuSyohizeiNormal = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SeikyuSyohizeiKeigen = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiSyohizeiNormal = rd.GetInt32(i)
                                        End If
                                        i += 1
                                        If rd.IsDBNull(i) = False Then
                                            .SiharaiSyohizeiKeigen = rd.GetInt32(i)
                                        End If
                                        i += 1

                                        '消費税率
                                        .Zeiritu = CsBillZeiClass.FindZeiritu(datZei, .Syuryobi, True)
                                        ' Both rates are looked up in datZei for the Syuryobi
                                        ' date; the True call fills Zeiritu and the False call
                                        ' fills ZeirituKeigen. PagePrint compares the two to
                                        ' choose between one tax line and two.
                                        .ZeirituKeigen = CsBillZeiClass.FindZeiritu(datZei, .Syuryobi, False)
                                    End With
                                End If

                            End If
                        Finally
                            ' The reader is closed before the same connection runs its next query
                            ' on the reused command.
                            rd.Close()
                        End Try
                    End Using

                    If ret = ElreNix.DalbedexFuncClass.RetCode.Success Then
                        ' The detail queries reference only @no, so the Char parameter is removed
                        ' before they run.
                        cmd.Parameters.RemoveAt("@bid")

                        '○仕切明細データ
                        cmd.CommandText = String.Format( _
                            "{0}; {1}; " & _
                            "select " & _
                            " M.[印字区分],M.[日付],M.[商品名],M.[数量],M.[単価],M.[金額],M.[摘要],M.[単位],M.[消費税区分]" & _
                            " from [T08_請求明細] as M inner join [T09_仕切] as H on M.[Ｎｏ]=H.[請求Ｎｏ]" & _
                            " where H.[Ｎｏ]=@no" & _
                            " order by M.[行番号];", _
                            ElreNix.DalbedexFuncClass.SQLSetString, ElreNix.DalbedexFuncClass.SQLSetXactAbort)

                        ' These are the billing-side detail lines: rows of T08 whose header number
                        ' matches the record's 請求Ｎｏ, in 行番号 order, with nine columns read in the
                        ' order selected.
                        Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                            Try
                                If rd.HasRows = True Then
                                    Do While rd.Read = True
                                        ' Each row gets a new object. Hiduke and ZeiKubun keep
                                        ' their defaults when NULL, and the other seven columns
                                        ' are read directly.
                                        Dim mei As New CsBillSikiriDataMeisai

                                        i = 0
                                        With mei
                                            .Kubun = rd.GetInt16(i) : i += 1
                                            If rd.IsDBNull(i) = False Then
                                                .Hiduke = rd.GetDateTime(i)
                                            End If
                                            i += 1
                                            .SyohinName = rd.GetString(i) : i += 1
                                            .Suryo = rd.GetInt32(i) : i += 1
                                            ' Tanka is read as decimal, while quantity and amount
                                            ' are read as 32-bit integers.
                                            .Tanka = rd.GetDecimal(i) : i += 1
                                            .Kingaku = rd.GetInt32(i) : i += 1
                                            .Tekiyo = rd.GetString(i) : i += 1
                                            .Tani = rd.GetString(i) : i += 1
                                            If rd.IsDBNull(i) = False Then
                                                .ZeiKubun = rd.GetInt16(i)
                                            End If
                                            i += 1
                                        End With
                                        ' Billing lines are appended first, so on the printed
                                        ' pages they come before the payment-side lines.
                                        clsD.Meisai.Add(mei)
                                    Loop
                                End If
                            Finally
                                rd.Close()
                            End Try
                        End Using

                        '○仕入明細データ
                        cmd.CommandText = String.Format( _
                            "{0}; {1}; " & _
                            "select " & _
                            " M.[印字区分],M.[日付],M.[商品名],M.[数量],M.[単価],M.[金額],M.[摘要],M.[単位],M.[消費税区分]" & _
                            " from [T13_支払明細] as M inner join [T09_仕切] as H on M.[Ｎｏ]=H.[支払Ｎｏ]" & _
                            " where H.[Ｎｏ]=@no" & _
                            " order by M.[行番号];", _
                            ElreNix.DalbedexFuncClass.SQLSetString, ElreNix.DalbedexFuncClass.SQLSetXactAbort)

                        ' The same nine columns come from T13 joined through 支払Ｎｏ, and these rows
                        ' are appended after the billing ones in the same Meisai list. For
                        ' example, 3 billing and 2 payment rows become Meisai indexes 0 to 2 and 3
                        ' to 4.
                        Using rd As SqlClient.SqlDataReader = cmd.ExecuteReader
                            Try
                                If rd.HasRows = True Then
                                    Do While rd.Read = True
                                        Dim mei As New CsBillSikiriDataMeisai

                                        i = 0
                                        With mei
                                            .Kubun = rd.GetInt16(i) : i += 1
                                            If rd.IsDBNull(i) = False Then
                                                .Hiduke = rd.GetDateTime(i)
                                            End If
                                            i += 1
                                            .SyohinName = rd.GetString(i) : i += 1
                                            .Suryo = rd.GetInt32(i) : i += 1
                                            .Tanka = rd.GetDecimal(i) : i += 1
                                            .Kingaku = rd.GetInt32(i) : i += 1
                                            .Tekiyo = rd.GetString(i) : i += 1
                                            .Tani = rd.GetString(i) : i += 1
                                            If rd.IsDBNull(i) = False Then
                                                .ZeiKubun = rd.GetInt16(i)
                                            End If
                                            i += 1
                                        End With
                                        clsD.Meisai.Add(mei)
                                    Loop
                                End If
                            Finally
                                rd.Close()
                            End Try
                        End Using

                    End If
                End Using
            Finally
                ' The connection is closed whether the queries succeed or throw, and the Using
                ' block then disposes it.
                cn.Close()
            End Try
        End Using

        ' The result is NoData when there is no header row and Success otherwise. Meisai may still
        ' be empty when both detail queries return no rows.
        Return ret
    End Function

    ''' <summary>
    ''' 仕切書印刷処理
    ''' </summary>
    ''' <param name="sender">呼び元Object</param>
    ''' <param name="e">印刷Devic情報</param>
    Private Shared Sub PagePrint(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        ' sender is the CsBillSikiriDocument built in PrintSikiri. Its prnData, printMax,
        ' printPageNo, printDataNo and DispPageSum carry all state between calls, because this
        ' handler keeps nothing from one page to the next.
        Dim doc As CsBillSikiriDocument = CType(sender, CsBillSikiriDocument)
        Dim g As Graphics = e.Graphics
        Dim pr As CsBillSikiriData = doc.prnData

        '印刷範囲
        Dim prtSize As New Size((e.PageSettings.Bounds.Width - (e.PageSettings.HardMarginX * 2)), _
                                (e.PageSettings.Bounds.Height - (e.PageSettings.HardMarginY * 2)))


        'フォント情報で基本設定
        Dim shotaiName As String = "ＭＳ 明朝"
        ' prtSize is the page bounds minus the hard margin on both sides of each axis. Shotai is
        ' the base font size, and other text is drawn at offsets from it, such as Shotai + 6 for
        ' the title.
        Dim Shotai As Integer = 10
        ' The vertical origin is 25 plus half of any height beyond 1169, which centres the layout
        ' on larger pages. For example, height 1269 gives 25 + 50 = 75, and height 1100 gives 25.
        ' The X origin on the next line does the same with 15 and 827.
        Dim ShotaiY As Integer = 25 + IIf(e.PageSettings.Bounds.Height < 1169, 0, (e.PageSettings.Bounds.Height - 1169) \ 2)
        Dim ShotaiX As Integer = 15 + IIf(e.PageSettings.Bounds.Width < 827, 0, (e.PageSettings.Bounds.Width - 827) \ 2)

        '1 mm , 1pass , 1line , 1column
        Dim LineY As Integer = 23    '1line当たりの幅
        ' LinePage is the current row passed to the drawing calls, and section positions below are
        ' relative to it. LineX is a small inset that keeps text off an adjacent vertical rule.
        Dim LinePage As Single = 0.0F
        Dim LineX As Single = 0.2F    'Ｘ軸微調整
        ' WidthX holds the seven vertical rule positions of the summary grid, which make six
        ' amount columns.
        Dim WidthX(6) As Single
        '右マージンで計34pass＝240mmをカバー(A4-210mm、上下Y=33pass-233mm)
        Dim i As Integer

        ' DalbedexPrintClass receives the font name, size and origin, and all positions below are
        ' in its column and row units. The Using block disposes it at the end of each page.
        Using cls As New ElreNix.DalbedexPrintClass(shotaiName, Shotai, ShotaiY, ShotaiX)
            With cls
                '横軸Line設定
                WidthX(0) = 0       '項目左
                WidthX(1) = 16      '項目中0
                WidthX(2) = 32      '項目中1.5
                WidthX(3) = 48      '項目中2
                WidthX(4) = 64      '項目中3
                WidthX(5) = 85      '項目中
                WidthX(6) = 106     '項目右

                '明細部分の膨張
                ReDim .PriPos(7)
                ' PriPos holds the eight vertical rules of the detail grid; ReDim with 7 gives
                ' indexes 0 to 7. Its last value, 106, equals WidthX(6), so both grids share the
                ' right edge.
                .PriPos(0) = 0       '日付左
                .PriPos(1) = 11      '商品名左
                .PriPos(2) = 42      '数量右
                .PriPos(3) = 51      '単位左
                .PriPos(4) = 60      '単価右
                .PriPos(5) = 76      '金額右
                .PriPos(6) = 88      '摘要左
                ' PrnInit below is told the page has LineY + printMax rows, so the row grid grows
                ' with the detail rows allowed per page; e.g. a printMax of 25 would give 23 + 25
                ' = 48.
                .PriPos(7) = 106     '右8

                '印刷処理仮定頁数(Lineは１頁上部１LineのMargin分多めに)
                .PrnInit(g, prtSize, LineY + doc.printMax, 0)

                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                ''' 一頁目帳票印字

                doc.printPageNo += 1
                '○UpperLine(Margin部分)
                LinePage = 0

                '○住所部
                'Ｌine１＞タイトル、請求日付、頁数
                .PrnStringC(g, WidthX(0), LinePage + 0, WidthX(WidthX.Length - 1), LinePage + 0, Shotai + 6, "仕　　切　　書")

                ' The page counter was incremented just above, so it is 1 on the first call. Rows
                ' 1 and 2 hold the date and the code/page box on the right, 31 units wide, ending
                ' at the right rule.
                LinePage += 1
                Dim prnStr As String
                prnStr = String.Format("仕切日付    ：{0}", pr.Syuryobi.ToString("yyyy年MM月dd日"))
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 31 + LineX, LinePage + 0, Shotai + 1, prnStr)
                .PrnLineT(g, WidthX(WidthX.Length - 1) - 31, LinePage + 1, WidthX(WidthX.Length - 1), LinePage + 1)

                ' NoukaCode is zero-padded to eight digits, e.g. 1234 prints as CD：00001234.
                prnStr = String.Format("CD：{0:00000000}", pr.NoukaCode)
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 31 + LineX, LinePage + 1, Shotai + 1, prnStr)
                ' The page label combines the running counter with the document's DispPageSum,
                ' e.g. 頁：2/3.
                prnStr = String.Format("頁：{0}/{1}", doc.printPageNo, doc.DispPageSum)
                .PrnStringR(g, WidthX(WidthX.Length - 1) - LineX, LinePage + 1, Shotai + 1, prnStr)

                .PrnLineT(g, WidthX(WidthX.Length - 1) - 31, LinePage + 2, WidthX(WidthX.Length - 1), LinePage + 2)


                '送り先
                LinePage += 2
                ' PageShift first serves as a horizontal indent of 5 for the recipient block.
                ' Below, it is reused as a vertical offset for the sender block.
                Dim PageShift As Single = 5
                '送り先住所
                prnStr = String.Format("〒 {0}", pr.NoukaYubin)
                .PrnStringL(g, WidthX(0) + PageShift, LinePage + 0, Shotai + 1, prnStr)
                prnStr = RTrim(pr.NoukaJyusyo1)
                .PrnStringL(g, WidthX(0) + PageShift, LinePage + 1, Shotai + 1, prnStr)
                prnStr = RTrim(pr.NoukaJyusyo2)
                .PrnStringL(g, WidthX(0) + PageShift, LinePage + 2, Shotai + 1, prnStr)
                '送り先名称
                prnStr = String.Format("{0}   様", pr.NoukaName)
                ' The recipient name sits 3.2 rows down, in a font 4 larger than the base size.
                .PrnStringL(g, WidthX(0) + PageShift, LinePage + 3.2F, Shotai + 4, prnStr)


                '自社情報(帳票住所後より)
                PageShift = 0.7F
                '自社名称
                prnStr = pr.MyName
                ' The sender block starts 0.7 rows below the recipient's first line and 36 units
                ' left of the right edge. Each later line adds to PageShift, so optional lines
                ' push everything after them down.
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 1, prnStr)

                '自社郵便番号・住所
                PageShift += 1
                prnStr = pr.MyYubin
                ' A space separates postal code and address only when a postal code exists, so an
                ' empty code leaves no leading space.
                If String.IsNullOrEmpty(prnStr) = False Then prnStr &= " "
                prnStr &= pr.MyJyusyo1
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 0, prnStr)
                '自社住所2
                prnStr = pr.MyJyusyo2
                If String.IsNullOrEmpty(prnStr) = False Then
                    ' Each optional address line adds 0.7 rows, and only when present. With
                    ' neither line and neither number line, Tel/Fax lands at 0.7 + 1 + 0.8 = 2.5.
                    PageShift += 0.7F
                    .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 0, prnStr)
                End If
                prnStr = pr.MyJyusyo3
                If String.IsNullOrEmpty(prnStr) = False Then
                    PageShift += 0.7F
                    .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 0, prnStr)
                End If

                'NoHoujin
                If MyXMLData2.NoHoujinPrintFlag = CsBillXMLClass2.EnumPrintFlag.Print Then
                    ' The two number lines depend on flags in MyXMLData2, and their values also
                    ' come from those settings rather than from prnData.
                    PageShift += 0.8F
                    prnStr = String.Format("法人番号  {0}", MyXMLData2.NoHoujin)
                    .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai - 1, prnStr)
                End If

                'NoTouroku
                If MyXMLData2.NoTourokuPrintFlag = CsBillXMLClass2.EnumPrintFlag.Print Then
                    ' When the corporate number line was printed, the registration line follows
                    ' 0.6 rows later instead of 0.8, so the pair sits closer together.
                    PageShift += If(MyXMLData2.NoHoujinPrintFlag = CsBillXMLClass2.EnumPrintFlag.Print, 0.6F, 0.8F)
                    prnStr = String.Format("登録番号  {0}", MyXMLData2.NoTouroku)
                    .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai - 1, prnStr)
                End If

                '自社TEL/FAX
                PageShift += 0.8F
                prnStr = "Tel:" & pr.MyTel
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 0, prnStr)
                prnStr = "Fax:" & pr.MyFax
                ' Fax starts 18 units left of the right edge, half the block width, on the same
                ' row as Tel.
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 18, LinePage + PageShift, Shotai + 0, prnStr)

                '自社銀行
                PageShift += 0.9F
                ' The bank lines follow 0.9 and then 0.8 rows below. With every optional line
                ' present, the offsets run 0.7, 1.7, 2.4, 3.1, 3.9, 4.5, 5.3, 6.2 and 7.0, so the
                ' block ends at row 10, before the next section at row 11.
                prnStr = pr.MyGinko1
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 1, prnStr)
                PageShift += 0.8F
                prnStr = pr.MyGinko2
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 36, LinePage + PageShift, Shotai + 1, prnStr)

                '下線部
                'Line6
                LinePage += 8
                'Ｌine１＞締日付
                prnStr = pr.DispSime & "締分"
                ' LinePage is 11 here (1 + 2 + 8).
                .PrnStringL(g, WidthX(0) + LineX, LinePage + 0, Shotai + 1, prnStr)
                '請求文
                prnStr = String.Format("毎度ありがとう御座います。下記の通りご{0}申し上げます。", pr.KonkaiName)
                .PrnStringL(g, WidthX(0) + LineX, LinePage + 1, Shotai + 1, prnStr)
                prnStr = pr.DispDankai
                ' The comma is inserted only when DispDankai has text, e.g. "A" and "B" give
                ' "A、B". An empty DispDankai leaves only DispHasuu.
                If String.IsNullOrEmpty(prnStr) = False Then prnStr &= "、"
                prnStr &= pr.DispHasuu
                .PrnStringL(g, WidthX(WidthX.Length - 1) - 42, LinePage + 2, Shotai - 1, prnStr)
                '右下Box枠線
                .PrnLineT(g, WidthX(WidthX.Length - 1) - 22, LinePage + 0, WidthX(WidthX.Length - 1), LinePage + 0)
                .PrnLineT(g, WidthX(WidthX.Length - 1) - 22, LinePage + 0, WidthX(WidthX.Length - 1) - 22, LinePage + 3)
                .PrnLineT(g, WidthX(WidthX.Length - 1) - 11, LinePage + 0, WidthX(WidthX.Length - 1) - 11, LinePage + 3)
                .PrnLineT(g, WidthX(WidthX.Length - 1), LinePage + 0, WidthX(WidthX.Length - 1), LinePage + 3)

                '請求部
                'Line8
                LinePage += 3
                ' LinePage is now 14. The billing row spans rows 0 to 2.5, with labels above the
                ' dotted rule at 1 and values at 1.25. The payment row spans 2.5 to 5, and the
                ' totals row spans 5 to 7.5.
                .PrnLineT(g, WidthX(0), LinePage + 0, WidthX(WidthX.Length - 1) - 0, LinePage + 0, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                .PrnLineT(g, WidthX(0), LinePage + 1, WidthX(WidthX.Length - 1) - 0, LinePage + 1, DalbedexPrintClass.PRNLINE.Dot, DalbedexPrintClass.PRNRECT.Line)
                .PrnLineT(g, WidthX(0), LinePage + 2.5F, WidthX(WidthX.Length - 1) - 0, LinePage + 2.5F, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                For i = 0 To WidthX.Length - 1
                    .PrnLineT(g, WidthX(i), LinePage + 0, WidthX(i), LinePage + 2.5F)
                Next
                .PrnStringC(g, WidthX(0), LinePage + 0, WidthX(1), LinePage + 0, Shotai + 1, "前回請求額")
                .PrnStringC(g, WidthX(1), LinePage + 0, WidthX(2), LinePage + 0, Shotai + 1, "御入金額")
                .PrnStringC(g, WidthX(2), LinePage + 0, WidthX(3), LinePage + 0, Shotai + 1, "差引繰越額")
                .PrnStringC(g, WidthX(3), LinePage + 0, WidthX(4), LinePage + 0, Shotai + 1, "今回御買上額")
                .PrnStringC(g, WidthX(4), LinePage + 0, WidthX(5), LinePage + 0, Shotai + 1, "(内消費税)")
                .PrnStringC(g, WidthX(5), LinePage + 0, WidthX(6), LinePage + 0, Shotai + 1, "今回御請求額")

                '仕入部
                'Line12
                .PrnLineT(g, WidthX(0), LinePage + 3.5F, WidthX(WidthX.Length - 1) - 0, LinePage + 3.5F, DalbedexPrintClass.PRNLINE.Dot, DalbedexPrintClass.PRNRECT.Line)
                .PrnLineT(g, WidthX(0), LinePage + 5, WidthX(WidthX.Length - 1) - 0, LinePage + 5, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                For i = 0 To WidthX.Length - 1
                    ' The seven verticals are redrawn down to row 5 so they run through the
                    ' payment row.
                    .PrnLineT(g, WidthX(i), LinePage + 0, WidthX(i), LinePage + 5)
                Next
                .PrnStringC(g, WidthX(0), LinePage + 2.5F, WidthX(1), LinePage + 2.5F, Shotai + 1, "前回支払額")
                .PrnStringC(g, WidthX(1), LinePage + 2.5F, WidthX(2), LinePage + 2.5F, Shotai + 1, "お支払金額")
                .PrnStringC(g, WidthX(2), LinePage + 2.5F, WidthX(3), LinePage + 2.5F, Shotai + 1, "差引繰越額")
                .PrnStringC(g, WidthX(3), LinePage + 2.5F, WidthX(4), LinePage + 2.5F, Shotai + 1, "今回仕入額")
                .PrnStringC(g, WidthX(4), LinePage + 2.5F, WidthX(5), LinePage + 2.5F, Shotai + 1, "(内消費税)")
                .PrnStringC(g, WidthX(5), LinePage + 2.5F, WidthX(6), LinePage + 2.5F, Shotai + 1, "今回御支払額")


                '明細部
                'Line15
                .PrnLineT(g, WidthX(0), LinePage + 6, WidthX(1) - 0, LinePage + 6, DalbedexPrintClass.PRNLINE.Dot, DalbedexPrintClass.PRNRECT.Line)
                .PrnLineT(g, WidthX(4), LinePage + 6, WidthX(WidthX.Length - 1) - 0, LinePage + 6, DalbedexPrintClass.PRNLINE.Dot, DalbedexPrintClass.PRNRECT.Line)
                .PrnLineT(g, WidthX(0), LinePage + 7.5F, WidthX(1) - 0, LinePage + 7.5F, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                .PrnLineT(g, WidthX(4), LinePage + 7.5F, WidthX(WidthX.Length - 1) - 0, LinePage + 7.5F, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                For i = 0 To WidthX.Length - 1
                    ' In the totals row only rules 0, 1, 4, 5 and 6 run down to 7.5. The
                    ' horizontal rules at 6 and 7.5 cover only WidthX(0) to WidthX(1) and
                    ' WidthX(4) to WidthX(6), so the middle columns stay open in that row.
                    If i < 2 OrElse 3 < i Then
                        .PrnLineT(g, WidthX(i), LinePage + 0, WidthX(i), LinePage + 7.5F)
                    End If
                Next

                '前回請求～今回請求
                prnStr = String.Format("前回{0}額", pr.ZenkaiName)
                .PrnStringC(g, WidthX(0), LinePage + 5, WidthX(1), LinePage + 5, Shotai + 1, prnStr)

                .PrnStringC(g, WidthX(4), LinePage + 5, WidthX(5), LinePage + 5, Shotai + 1, "(内消費税)")

                prnStr = String.Format("今回御{0}額", pr.KonkaiName)
                ' The current-amount cell gets a bold label, and the four Bold lines below form a
                ' bold rectangle around it.
                .PrnStringCB(g, WidthX(5), LinePage + 5, WidthX(6), LinePage + 5, Shotai + 1, prnStr)
                .PrnLineT(g, WidthX(5), LinePage + 5, WidthX(WidthX.Length - 1) - 0, LinePage + 5, DalbedexPrintClass.PRNLINE.Bold)
                .PrnLineT(g, WidthX(5), LinePage + 7.5F, WidthX(WidthX.Length - 1) - 0, LinePage + 7.5F, DalbedexPrintClass.PRNLINE.Bold)
                .PrnLineT(g, WidthX(5), LinePage + 5, WidthX(5), LinePage + 7.5F, DalbedexPrintClass.PRNLINE.Bold)
                .PrnLineT(g, WidthX(WidthX.Length - 1) - 0, LinePage + 5, WidthX(WidthX.Length - 1) - 0, LinePage + 7.5F, DalbedexPrintClass.PRNLINE.Bold)

                ' printPageNo is 1 only on the first call, so the amounts print on page 1. Later
                ' pages redraw the same header and grid without figures.
                If doc.printPageNo <= 1 Then
                    '請求額
                    prnStr = pr.SeikyuZenkai.ToString("#,##0")
                    .PrnStringR(g, WidthX(1) - 1, LinePage + 1.25F, Shotai + 1, prnStr)

                    prnStr = pr.SeikyuNyukin.ToString("#,##0")
                    .PrnStringR(g, WidthX(2) - 1, LinePage + 1.25F, Shotai + 1, prnStr)

                    prnStr = pr.SeikyuKurikosi.ToString("#,##0")
                    .PrnStringR(g, WidthX(3) - 1, LinePage + 1.25F, Shotai + 1, prnStr)

                    ' The purchase column shows amount plus tax, e.g. Uriage 10000 and Syohizei
                    ' 800 print as 10,800.
                    prnStr = (pr.SeikyuUriage + pr.SeikyuSyohizei).ToString("#,##0")
                    .PrnStringR(g, WidthX(4) - 1, LinePage + 1.25F, Shotai + 1, prnStr)


                    ' When the two rates are equal, one line at 1.25 shows the rate label and the
                    ' total tax. Otherwise two lines, at 0.9 and 1.6, show the normal and reduced
                    ' amounts. The payment row (3.4/4.1) and the totals row (5.9/6.6) repeat this
                    ' pattern.
                    If pr.Zeiritu = pr.ZeirituKeigen Then
                        '消費税(通常)
                        prnStr = String.Format("{0}対象", pr.DispZeiritu)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 1.25F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SeikyuSyohizei)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 1.25F, Shotai + 1, prnStr)
                    Else
                        '消費税(通常)
                        prnStr = String.Format("{0}対象", pr.DispZeiritu)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 0.9F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SeikyuSyohizeiNormal)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 0.9F, Shotai + 1, prnStr)

                        '消費税(軽減税率)
                        prnStr = String.Format("{0}対象", pr.DispZeirituKeigen)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 1.6F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SeikyuSyohizeiKeigen)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 1.6F, Shotai + 1, prnStr)
                    End If

                    prnStr = pr.SeikyuKonkai.ToString("#,##0")
                    .PrnStringR(g, WidthX(6) - 1, LinePage + 1.25F, Shotai + 1, prnStr)


                    '支払額
                    prnStr = pr.SiharaiZenkai.ToString("#,##0")
                    .PrnStringR(g, WidthX(1) - 1, LinePage + 3.75F, Shotai + 1, prnStr)

                    prnStr = pr.SiharaiNyukin.ToString("#,##0")
                    .PrnStringR(g, WidthX(2) - 1, LinePage + 3.75F, Shotai + 1, prnStr)

                    prnStr = pr.SiharaiKurikosi.ToString("#,##0")
                    .PrnStringR(g, WidthX(3) - 1, LinePage + 3.75F, Shotai + 1, prnStr)

                    ' As in the billing row, the payment purchase column adds Uriage and Syohizei
                    ' before formatting.
                    prnStr = (pr.SiharaiUriage + pr.SiharaiSyohizei).ToString("#,##0")
                    .PrnStringR(g, WidthX(4) - 1, LinePage + 3.75F, Shotai + 1, prnStr)

                    If pr.Zeiritu = pr.ZeirituKeigen Then
                        '消費税(通常)
                        prnStr = String.Format("{0}対象", pr.DispZeiritu)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 3.75F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SiharaiSyohizei)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 3.75F, Shotai + 1, prnStr)
                    Else
                        '消費税(通常)
                        prnStr = String.Format("{0}対象", pr.DispZeiritu)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 3.4F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SiharaiSyohizeiNormal)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 3.4F, Shotai + 1, prnStr)

                        '消費税(軽減税率)
                        prnStr = String.Format("{0}対象", pr.DispZeirituKeigen)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 4.1F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SiharaiSyohizeiKeigen)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 4.1F, Shotai + 1, prnStr)
                    End If

                    prnStr = pr.SiharaiKonkai.ToString("#,##0")
                    .PrnStringR(g, WidthX(6) - 1, LinePage + 3.75F, Shotai + 1, prnStr)

                    'Total金額
                    prnStr = pr.ZenkaiKinGaku.ToString("#,##0")
                    ' The totals row takes ZenkaiKinGaku and KonkaiKinGaku from the data class,
                    ' while the labels drawn above use ZenkaiName and KonkaiName.
                    .PrnStringR(g, WidthX(1) - 1, LinePage + 6.25F, Shotai + 1, prnStr)

                    If pr.Zeiritu = pr.ZeirituKeigen Then
                        '消費税(通常)
                        prnStr = String.Format("{0}対象", pr.DispZeiritu)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 6.25F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SikiriSyohizei)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 6.25F, Shotai + 1, prnStr)
                    Else
                        '消費税(通常)
                        prnStr = String.Format("{0}対象", pr.DispZeiritu)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 5.9F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SikiriSyohizeiNormal)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 5.9F, Shotai + 1, prnStr)

                        '消費税(軽減税率)
                        prnStr = String.Format("{0}対象", pr.DispZeirituKeigen)
                        .PrnStringL(g, WidthX(4) + LineX, LinePage + 6.6F, Shotai + 0, prnStr)

                        prnStr = String.Format("{0:#,##0}", pr.SikiriSyohizeiKeigen)
                        .PrnStringR(g, WidthX(5) - LineX, LinePage + 6.6F, Shotai + 1, prnStr)
                    End If

                    prnStr = pr.KonkaiKinGaku.ToString("#,##0")
                    ' The final amount is drawn bold and right-aligned inside the bold box.
                    .PrnStringRB(g, WidthX(6) - 1, LinePage + 6.25F, Shotai + 1, prnStr)
                End If

                ''' 一頁目帳票印字終了
                ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

                '明細部見出し

                '仕切書スペース
                LinePage += 8
                '明細
                'Line19

                'まず枠を記録(見出しから最後まで)
                For i = 0 To doc.printMax + 1
                    ' LinePage is 22 here (14 + 8). The grid has printMax + 2 horizontal rules,
                    ' enclosing a header row and printMax detail rows, and only the top and bottom
                    ' rules are solid; e.g. printMax 25 puts rules at rows 22 to 48.
                    If i <= 0 OrElse (doc.printMax + 1) <= i Then
                        .PrnLineT(g, .PriPos(0), LinePage + i, .PriPos(.PriPos.Length - 1), LinePage + i, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                    Else
                        .PrnLineT(g, .PriPos(0), LinePage + i, .PriPos(.PriPos.Length - 1), LinePage + i, DalbedexPrintClass.PRNLINE.Dot, DalbedexPrintClass.PRNRECT.Line)
                    End If
                Next
                For i = 0 To .PriPos.Length - 1
                    ' The outer verticals are solid and the inner ones dotted, all spanning the
                    ' same printMax + 1 rows.
                    If i <= 0 OrElse (.PriPos.Length - 1) <= i Then
                        .PrnLineT(g, .PriPos(i), LinePage + 0, .PriPos(i), LinePage + doc.printMax + 1, DalbedexPrintClass.PRNLINE.Normal, DalbedexPrintClass.PRNRECT.Line)
                    Else
                        .PrnLineT(g, .PriPos(i), LinePage + 0, .PriPos(i), LinePage + doc.printMax + 1, DalbedexPrintClass.PRNLINE.Dot, DalbedexPrintClass.PRNRECT.Line)
                    End If
                Next

                ' Header labels go in row 0, centred between neighbouring rules.
                .PrnStringC(g, .PriPos(0), LinePage + 0, .PriPos(1), LinePage + 0, Shotai, "日付")
                .PrnStringC(g, .PriPos(1), LinePage + 0, .PriPos(2), LinePage + 0, Shotai, "品名")
                .PrnStringC(g, .PriPos(2), LinePage + 0, .PriPos(3), LinePage + 0, Shotai, "数量")
                .PrnStringC(g, .PriPos(3), LinePage + 0, .PriPos(4), LinePage + 0, Shotai, "単位")
                .PrnStringC(g, .PriPos(4), LinePage + 0, .PriPos(5), LinePage + 0, Shotai, "単価")
                .PrnStringC(g, .PriPos(5), LinePage + 0, .PriPos(6), LinePage + 0, Shotai, "金額")
                .PrnStringC(g, .PriPos(6), LinePage + 0, .PriPos(7), LinePage + 0, Shotai, "摘要")

                '次見出し移動
                Dim nextHeadLine As Single = LinePage + (doc.printMax + 1)

                ' nextHeadLine is the bottom rule of the grid, where the note is drawn later.
                ' prnMax counts the rows drawn on this page.
                Dim prnMax As Integer = 0
                LinePage += 1
                ' The loop resumes at printDataNo, which persists on the document between calls,
                ' and draws at most printMax lines per page. For example, 30 lines with printMax
                ' 25 print as 25 and then 5.
                Do While doc.printDataNo < pr.Meisai.Count
                    If prnMax >= doc.printMax Then Exit Do
                    ' Quantity is right-aligned on PriPos(3), the right rule of its column, and
                    ' the unit is left-aligned from the same rule. Price and amount likewise end
                    ' at PriPos(5) and PriPos(6).
                    Dim meisai As CsBillSikiriDataMeisai = pr.Meisai(doc.printDataNo)

                    '日付
                    .PrnStringC(g, .PriPos(0), LinePage, .PriPos(1), LinePage, Shotai, meisai.DispHidukeAll)
                    '品名
                    .PrnStringL(g, .PriPos(1) + LineX, LinePage, Shotai, meisai.SyohinName)
                    '数量
                    .PrnStringR(g, .PriPos(3) - LineX, LinePage, Shotai, meisai.DispSuryo)
                    '単位
                    .PrnStringL(g, .PriPos(3) + LineX, LinePage, Shotai, meisai.Tani)
                    '単価
                    .PrnStringR(g, .PriPos(5) - LineX, LinePage, Shotai, meisai.DispTanka)
                    '金額
                    .PrnStringR(g, .PriPos(6) - LineX, LinePage, Shotai, meisai.DispKingaku)
                    '軽減
                    .PrnStringL(g, .PriPos(6) + LineX, LinePage, Shotai, meisai.DispKeigen)
                    '摘要
                    prnStr = ElreNix.DalbedexFuncClass.MojiCut(meisai.Tekiyo, .PriPos(7) - .PriPos(6) - 2.0F - 1.0F)
                    ' DispKeigen is drawn at the start of the 摘要 column, and the remark starts 2
                    ' units further right. MojiCut receives 106 - 88 - 2 - 1 = 15 as the width the
                    ' remark may fill.
                    .PrnStringL(g, .PriPos(6) + 2.0F + LineX, LinePage, Shotai, prnStr)

                    LinePage += 1
                    ' Advancing printDataNo is what lets the next page resume. prnMax ends this
                    ' page at printMax rows.
                    doc.printDataNo += 1

                    prnMax += 1
                Loop


                ' The note is drawn just above the bottom rule, in a font one smaller than the
                ' base size, on every page.
                .PrnStringL(g, .PriPos(0), nextHeadLine - 0.1F, Shotai - 1, "（注）*印は軽減税率対象品目")
                'Line48


            End With

            ' More pages are requested while lines remain. With an empty Meisai the loop never
            ' runs, and a single page is printed with an empty grid.
            If doc.printDataNo >= pr.Meisai.Count Then
                e.HasMorePages = False
            Else
                e.HasMorePages = True
            End If
        End Using

    End Sub
End Class
End Namespace
