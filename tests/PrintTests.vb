' These tests print to a cups-pdf queue named "PDF" and read back what it writes to ~/PDF. Pdfs
' lists that folder; Printed waits for files beyond an earlier listing and turns each one into
' page texts through pdftotext. PrintPage3 ticks rows and presses F1 twice before the print key.
' The tests cover deposit forms one per ticked sale (with a printer dialog when no printer is
' set), withdrawal forms, the data GetData gathers for a deposit form, and a settlement statement
' of several pages that the detail form prints again.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Reflection

''' <summary>入金申込書, 払戻請求書 and 仕切書 on the stand-in printer: CUPS's cups-pdf queue "PDF".</summary>
Public Class PrintTests

    Private Shared ReadOnly Out As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")

    Private Shared Function Pdfs() As String()
        ' A missing folder gives an empty list, so a listing taken before the first print still
        ' works.
        Return If(Directory.Exists(Out), Directory.GetFiles(Out, "*.pdf"), New String() {})
    End Function

    ''' <summary>The text of each page of the PDFs that the queue writes after before, once count have come.</summary>
    Private Shared Function Printed(before As String(), count As Integer) As List(Of String())
        ' Up to 60 seconds are allowed for the new files, then a one-second pump gives the last
        ' file time to be completed before it is read.
        Assert.True(Ui.WaitFor(Function() Pdfs().Except(before).Count() >= count, 60000), "PDFs: " & String.Join(" | ", Ui.Messages))
        Ui.Pump(1000)
        ' Files are ordered by write time so index 0 is the first form printed; pdftotext ends
        ' each page with a form feed, and blank pieces are dropped.
        Return Pdfs().Except(before).OrderBy(Function(f) File.GetLastWriteTime(f)).Select(Function(f) PdfText(f).Split(ChrW(12)).Where(Function(p) p.Trim() <> "").ToArray()).ToList()
    End Function

    Private Shared Function PdfText(file As String) As String
        Using p = Process.Start(New ProcessStartInfo("pdftotext", $"""{file}"" -") With {.RedirectStandardOutput = True, .UseShellExecute = False})
            Dim text = p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            ' Spaces and line breaks are removed so assertions match text the PDF splits across
            ' runs.
            Return System.Text.RegularExpressions.Regex.Replace(text, "[ \r\n]", "")
        End Using
    End Function

    Private Shared Sub PrintPage3(f As frmSikin, button As Button, ParamArray memos As String())
        For Each m In memos
            SikinTests.Tick(f, m)
        Next
        Keys_.Press(f, f.Button1)
        Keys_.Press(f, f.Button1)
        ' The print key gets a 60-second limit because it waits for the print job.
        Keys_.Press(f, button, 60000)
    End Sub

    <Fact>
    Public Sub DepositFormsPrintOnePerTickedSaleAndAskForAPrinterWhenNoneIsSet()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       ' With a printer name set, both ticked sales print without a dialog.
                       CsBillCommonClass.MyXMLData.PrinterName_Nyukin = "PDF"
                       SikinTests.NewSale(f, f.Button2, "101", "0", "1", "2", "申込書1")
                       Keys_.Press(f, f.Button10)
                       SikinTests.NewSale(f, f.Button2, "102", "1", "1", "1", "申込書2")
                       Keys_.Press(f, f.Button10)
                       Dim before = Pdfs()
                       PrintPage3(f, f.Button2, "申込書1", "申込書2")
                       Dim forms = Printed(before, 2)
                       ' the name and address lines (the lines overlap on Mono, so their text comes out interleaved)
                       Assert.All({"山田", "太郎", "TEL011-000-0001", "〒100-0001"}, Sub(t) Assert.Contains(t, forms(0)(0)))
                       Assert.All({"佐藤", "花子", "TEL0166-00-0002"}, Sub(t) Assert.Contains(t, forms(1)(0)))

                       ' With the name cleared, printing asks for a printer, which shows as a
                       ' "dialog:" message; both sales are still ticked, so two more files appear.
                       CsBillCommonClass.MyXMLData.PrinterName_Nyukin = ""
                       before = Pdfs()
                       Ui.Messages.Clear()
                       Keys_.Press(f, f.Button2, 60000)
                       Assert.Contains(Ui.Messages, Function(m) m.StartsWith("dialog:"))
                       Printed(before, 2)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub WithdrawalFormsPrintForTickedPurchases()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       CsBillCommonClass.MyXMLData.PrinterName_Syukin = "PDF"
                       SikinTests.NewSale(f, f.Button4, "102", "0", "2", "3", "請求書1")
                       Keys_.Press(f, f.Button10)
                       Dim before = Pdfs()
                       PrintPage3(f, f.Button3, "請求書1")
                       Dim forms = Printed(before, 1)
                       Assert.All({"佐藤", "花子", "TEL0166-00-0002"}, Sub(t) Assert.Contains(t, forms(0)(0)))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub DepositFormDataComesInTheOrderThePrintoutReadsIt()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       SikinTests.NewSale(f, f.Button2, "101", "0", "1", "2", "描画")
                       Keys_.Press(f, f.Button10)
                   End Using
                   Dim no = CInt(SikinTests.Row("T01_売上", "描画")("Ｎｏ"))
                   Dim data As New CsBillDenpyoData With {.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Nyukin}
                   ' GetData is private and static, so it is called by reflection with the sale
                   ' number and a data object it fills in place.
                   Dim read = GetType(CsBillDenpyoPrint).GetMethod("GetData", BindingFlags.NonPublic Or BindingFlags.Static)
                   Assert.Equal(ElreNix.DalbedexFuncClass.RetCode.Success, CType(read.Invoke(Nothing, {no, data}), ElreNix.DalbedexFuncClass.RetCode))
                   Assert.Equal({"1234567", "5000", "1", "2"}, {data.prnKozaNo, data.prnKingaku.ToString(), data.prnSyohinCD.ToString(), data.prnSuryo.ToString()})
                   ' Blank name lines are filtered out, so only the filled lines are compared, in
                   ' print order.
                   Assert.Equal({"〒100-0001  北海道札幌市中央区", "北1条西1丁目", "山田 太郎", "TEL 011-000-0001"}, data.prnNameAry.Where(Function(l) l <> ""))
                   data = New CsBillDenpyoData With {.prnKubun = CsBillCommonClass.DenpyoPrintKubun.Syukin}
                   ' The same sale asked for as a withdrawal form gives NoData.
                   Assert.Equal(ElreNix.DalbedexFuncClass.RetCode.NoData, CType(read.Invoke(Nothing, {no, data}), ElreNix.DalbedexFuncClass.RetCode))
               End Sub)
    End Sub

    <Fact>
    Public Sub SettlementStatementsPrintAcrossPagesWithTheSettingsLines()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       SikiriTests.EnterPeriod(f)
                       ' Forty-five sales of 800 each (727.2728 plus 72.7272 tax at 10%) give the
                       ' statement enough lines to run past one page.
                       For k = 1 To 45
                           StandIn.Exec("insert into [T01_売上] ([Ｎｏ],[日付],[農家顧客コード],[口座コード],[消費税率],[区分コード],[商品コード],[商品名],[単位],[単価],[数量],[金額],[消費税区分],[本体単価],[消費税額],[摘要]) values (@p0,@p1,101,1,10,0,2,N'苦土石灰',N'袋',800,1,800,1,727.2728,72.7272,@p2);", 90000000 + k, Today, "明細" & k)
                       Next
                       Using s = SikiriTests.OpenSikiri()
                           SikiriTests.Calculate(s, Today)
                       End Using
                       ' The corporate number is set to print and the registration number is set
                       ' not to, which the checks on the text below confirm.
                       CsBillCommonClass.MyXMLData2.NoHoujin = "1234567890123"
                       CsBillCommonClass.MyXMLData2.NoHoujinPrintFlag = CsBillXMLClass2.EnumPrintFlag.Print
                       CsBillCommonClass.MyXMLData2.NoTouroku = "T9876543210987"
                       CsBillCommonClass.MyXMLData2.NoTourokuPrintFlag = CsBillXMLClass2.EnumPrintFlag.NoPrint
                       SikinTests.Reload(f)
                       Dim settlement = Enumerable.Range(0, f.BS.Count).Select(Function(i) CType(f.BS(i), DataRowView)).First(Function(r) CStr(r("区分")) = "仕切" AndAlso CInt(r("農家顧客コード")) = 101)
                       Dim before = Pdfs()
                       f.BS.Position = f.BS.IndexOf(settlement)
                       Ui.Pump(100)
                       ' A click on column 0 of the selected row ticks the statement for printing.
                       Priv.Call(f, "DataGridView_CellClick", f.LDGV, New DataGridViewCellEventArgs(0, f.BS.Position))
                       Keys_.Press(f, f.Button1)
                       Keys_.Press(f, f.Button1)
                       Keys_.Press(f, f.Button4, 60000)
                       Dim pages = Printed(before, 1).Single()
                       Assert.True(pages.Length >= 2, $"{pages.Length} pages")
                       Dim all = String.Join("", pages)
                       ' Mono's GDI+ clips text to cells it places too small, so only line beginnings are checked
                       Assert.Contains("法人番号123", all)
                       Assert.DoesNotContain("登録番号", all)
                       Assert.Contains("北海道銀行", all)
                       Assert.Contains("JAバンク", all)
                       Assert.Contains("みどり営農組", all)

                       ' F4 in 仕切明細 prints the same statement
                       AddHandler f.OpenForm, Sub(o, e) e.frm.Show(f)
                       Keys_.Press(f, f.Button1)
                       Keys_.Press(f, f.Button1)
                       f.BS.Position = f.BS.IndexOf(settlement)
                       Ui.Pump(100)
                       ' Button7 opens the detail form; the wait ends when loading has stopped and
                       ' LabelD27 has text.
                       Keys_.Press(f, f.Button7)
                       Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmSikiriMeisai)() IsNot Nothing AndAlso Not CBool(Priv.Get(Ui.Open(Of frmSikiriMeisai)(), "Progress")) AndAlso Ui.Open(Of frmSikiriMeisai)().LabelD27.Text <> ""))
                       Dim m = Ui.Open(Of frmSikiriMeisai)()
                       before = Pdfs()
                       Keys_.Press(m, m.Button4, 60000)
                       ' The reprint from the detail form must have the same number of pages as
                       ' the first print.
                       Assert.Equal(pages.Length, Printed(before, 1).Single().Length)
                       m.Close()
                   End Using
               End Sub)
    End Sub

End Class
