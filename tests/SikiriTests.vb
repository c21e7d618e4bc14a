''' <summary>仕切計算 (frmSikiri), 仕切明細 (frmSikiriMeisai) and settlements in 資金一覧.</summary>
Public Class SikiriTests

    ''' <summary>
    ''' 山田 (101: 切り捨て, 明細): sales 5,000 at 10 % and 4,000 at 8 %, a receipt 3,000, a purchase
    ''' 600 at 10 %, a payment 1,000. 佐藤 (102: 四捨五入, 締め日 20): a sale 3,200 at 10 %.
    ''' </summary>
    Friend Shared Sub EnterPeriod(f As frmSikin)
        ' Each entry is registered with Button10 before the next one starts. All entries fall on
        ' today, so one calculation for today covers them.
        SikinTests.NewSale(f, f.Button2, "101", "0", "1", "2", "肥料売上")
        Keys_.Press(f, f.Button10)
        SikinTests.NewSale(f, f.Button2, "101", "3", "1", "1", "米売上")
        ' The 8 % class is picked after the second sale's fields are typed, which makes it the
        ' reduced-rate line.
        Keys_.Pick(f.LComboBox5, CShort(CsBillCommonClass.EnumSyohiZei.UtiZei_Keigen))
        Keys_.Press(f, f.Button10)
        SikinTests.NewReceipt(f, f.Button3, "101", 1, 1S, "3000", "入金")
        Keys_.Press(f, f.Button10)
        SikinTests.NewSale(f, f.Button4, "101", "0", "2", "1", "肥料仕入")
        Keys_.Press(f, f.Button10)
        SikinTests.NewReceipt(f, f.Button5, "101", 1, 1S, "1000", "出金")
        Keys_.Press(f, f.Button10)
        SikinTests.NewSale(f, f.Button2, "102", "1", "1", "1", "農薬売上")
        Keys_.Press(f, f.Button10)
        ' This last entry also gives 102 a 600 purchase, which the 支払 checks for 102 rely on.
        SikinTests.NewSale(f, f.Button4, "102", "0", "2", "1", "佐藤仕入")
        Keys_.Press(f, f.Button10)
    End Sub

    ''' <summary>
    ''' Takes the newest row for the farmer by 終了日 and converts the named columns to Integer in the
    ''' order given. Rows(0) throws when the farmer has no row, and CInt throws on a NULL column.
    ''' </summary>
    Private Shared Function Header(table As String, farmer As Integer, ParamArray columns As String()) As Integer()
        Dim dt As New DataTable()
        Using da As New SqlClient.SqlDataAdapter($"select * from [{table}] where [農家顧客コード]=@f order by [終了日] DESC;", StandIn.Funds)
            da.SelectCommand.Parameters.AddWithValue("@f", farmer)
            da.Fill(dt)
        End Using
        Return columns.Select(Function(c) CInt(dt.Rows(0)(c))).ToArray()
    End Function

    ''' <summary>
    ''' The form is returned shown and past its first load; callers dispose of it with Using.
    ''' </summary>
    Friend Shared Function OpenSikiri() As frmSikiri
        Dim s As New frmSikiri
        s.Show()
        Keys_.Ready(s)
        Return s
    End Function

    ''' <summary>
    ''' Sets the same day in the picker, raising its Validating as leaving it would, and in the
    ''' private ParamDay property. It then presses Button1, allowing 30 seconds, and returns the
    ''' rows of the result table from that run.
    ''' </summary>
    Friend Shared Function Calculate(s As frmSikiri, day As Date) As List(Of DataRow)
        s.LDateTimePicker1.Value = day
        Priv.Call(s.LDateTimePicker1, "OnValidating", New ComponentModel.CancelEventArgs())
        Priv.Set(s, "ParamDay", day)
        Keys_.Press(s, s.Button1, 30000)
        Return s.DS.Tables(0).Rows.Cast(Of DataRow).ToList()
    End Function

    <Fact>
    Public Sub CalculationSettlesEachFarmerAndRefusesASecondRun()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       EnterPeriod(f)
                   End Using
                   Using s = OpenSikiri()
                       ' 102 settles as its sale 3,200 minus its purchase 600 = 2,600. 103 has no
                       ' entries, so it gets 取引なし and no amount.
                       Dim rows = Calculate(s, Today)
                       Assert.Equal({"101:成功:6400", "102:成功:2600", "103:取引なし:"}, rows.Select(Function(r) $"{r("農家顧客コード")}:{r("エラー情報")}:{r("仕切金額")}"))

                       ' Running again for the same day adds nothing: the first two rows report
                       ' 計算済み with the end date, and T09_仕切 still holds two rows.
                       Dim again = Calculate(s, Today)
                       Assert.Equal({$"101:計算済み (～{Today:yyyy/MM/dd})", $"102:計算済み (～{Today:yyyy/MM/dd})"}, again.Take(2).Select(Function(r) $"{r("農家顧客コード")}:{r("エラー情報")}"))
                       Assert.Equal(2, CInt(StandIn.Scalar("select count(*) from [T09_仕切];")))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub CalculationRulesTaxByRateRoundingAndCarryOver()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       EnterPeriod(f)
                   End Using
                   Using s = OpenSikiri()
                       Calculate(s, Today)
                       ' 山田, billing: taxes per line rounded down, 454 at 10 % and 296 at 8 %
                       Assert.Equal({3000, -3000, 8250, 750, 6000, 454, 296}, Header("T07_請求", 101, "入金金額", "繰越金額", "今回売上", "消費税額", "今回請求", "消費税額課税", "消費税額軽減課税"))
                       ' 山田, payment (切り捨て): tax 54.5454 → 54; 佐藤 (四捨五入): 54.5455 → 55
                       Assert.Equal({1000, -1000, 546, 54, -400}, Header("T12_支払", 101, "出金金額", "繰越金額", "今回仕入", "消費税額", "今回支払"))
                       ' For 102, 545 + 55 = 600 with no payment made, so 今回支払 is the full 600.
                       Assert.Equal({0, 545, 55, 600}, Header("T12_支払", 102, "出金金額", "今回仕入", "消費税額", "今回支払"))
                       ' For 101: 9,000 sold − 3,000 received = 6,000 billed; 600 bought − 1,000
                       ' paid = −400. The settlement is 6,000 − (−400) = 6,400, with 今回取引 8,250 −
                       ' 546 = 7,704, tax 750 − 54 = 696 and 入出金額 3,000 − 1,000 = 2,000.
                       Assert.Equal({2000, -2000, 7704, 696, 6400, 4000, 3704}, Header("T09_仕切", 101, "入出金額", "繰越金額", "今回取引", "消費税額", "今回仕切", "課税金額", "軽減課税金額"))

                       ' the next period starts the day after and carries the last amounts over
                       StandIn.Exec("insert into [T02_入金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[入金区分],[金額],[摘要]) values (90000001,101,1,@p0,1,6000,N'次期入金');", Today.AddDays(1))
                       ' Calculating for tomorrow covers only the new receipt, which pays off the
                       ' 6,000 billed.
                       Dim rows = Calculate(s, Today.AddDays(1))
                       ' Billing becomes 6,000 − 6,000 = 0 and the payment carries −400 over, so
                       ' the settlement is 0 − (−400) = 400.
                       Assert.Equal("101:成功:400", rows.Where(Function(r) CInt(r("農家顧客コード")) = 101).Select(Function(r) $"{r("農家顧客コード")}:{r("エラー情報")}:{r("仕切金額")}").Single())
                       Assert.Equal(Today.AddDays(1), CDate(StandIn.Scalar("select max([開始日]) from [T09_仕切] where [農家顧客コード]=101;")))
                       Assert.Equal({6000, 6000, 0, 0}, Header("T07_請求", 101, "前回請求", "入金金額", "繰越金額", "今回請求"))
                       Assert.Equal({-400, -400}, Header("T12_支払", 101, "前回支払", "今回支払"))
                       Assert.Equal({6400, 400}, Header("T09_仕切", 101, "前回仕切", "今回仕切"))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MeisaiShowsBothSidesOfASettlement()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       EnterPeriod(f)
                   End Using
                   Using s = OpenSikiri()
                       ' Each form raised through OpenForm is shown owned by s, which lets the 明細
                       ' screen be found once it opens.
                       AddHandler s.OpenForm, Sub(o, e) e.frm.Show(s)
                       Calculate(s, Today)
                       ' Position 0 is farmer 101, the first row of the result.
                       s.BS.Position = 0
                       Keys_.Press(s, s.Button7)
                       Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmSikiriMeisai)() IsNot Nothing))
                       Dim m = Ui.Open(Of frmSikiriMeisai)()
                       Keys_.Ready(m)
                       Ui.Pump(500)
                       ' The LabelD fields are private, so they are read by name through Priv.Get.
                       Dim d = Function(k As Integer) CType(Priv.Get(m, "LabelD" & k), Label).Text
                       ' 請求: previous, received, carried over, this period, tax 10 %, billed; tax 8 %
                       Assert.Equal({"0", "3,000", "-3,000", "8,250", "454", "6,000", "296"}, {d(11), d(12), d(13), d(14), d(15), d(16), d(28)})
                       ' 支払 likewise, then the settlement
                       Assert.Equal({"0", "1,000", "-1,000", "546", "54", "-400", "0", "6,400"}, {d(21), d(22), d(23), d(24), d(25), d(26), d(29), d(27)})
                       Dim lines = m.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("商品名"))).ToArray()
                       Assert.Equal({"----- 以下、入金 -----", "入金-現金", "----- 以下、売上 -----", "化成肥料 14-14-14", "米 (コシヒカリ) 10kg",
                                     "----- 以下、出金 -----", "出金-現金", "----- 以下、仕入 -----", "苦土石灰"}, lines)
                       ' Index 4 above is the 8 % sale, which carries the mark.
                       Assert.Equal("○", CStr(m.DS.Tables(0).Rows(4)("軽減印")))
                       m.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SikinListsConfirmsAndDeletesSettlements()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       EnterPeriod(f)
                       Using s = OpenSikiri()
                           Calculate(s, Today)
                       End Using
                       ' The handler is added after the calculation so that 明細 opened from this
                       ' list is shown owned by f.
                       AddHandler f.OpenForm, Sub(o, e) e.frm.Show(f)
                       SikinTests.Reload(f)
                       ' Settlements appear in the same list as entries, with 区分 set to 仕切, one
                       ' for each farmer that settled.
                       Dim settlements = f.DS.Tables(0).Rows.Cast(Of DataRow).Where(Function(r) CStr(r("区分")) = "仕切").ToList()
                       Assert.Equal(2, settlements.Count)

                       ' F7 仕切明細 from the row
                       Dim row = Enumerable.Range(0, f.BS.Count).First(Function(i) CStr(CType(f.BS(i), DataRowView)("区分")) = "仕切" AndAlso CInt(CType(f.BS(i), DataRowView)("農家顧客コード")) = 101)
                       f.BS.Position = row
                       Ui.Pump(200)
                       Keys_.Press(f, f.Button7)
                       ' The wait covers the 明細 screen opening, finishing its Progress, and
                       ' showing the settlement 6,400 in LabelD27.
                       Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmSikiriMeisai)() IsNot Nothing AndAlso Not CBool(Priv.Get(Ui.Open(Of frmSikiriMeisai)(), "Progress")) AndAlso Ui.Open(Of frmSikiriMeisai)().LabelD27.Text = "6,400"))
                       Ui.Open(Of frmSikiriMeisai)().Close()
                       Ui.Pump(200)

                       ' 確認 marks the settlement with its 請求 and 支払
                       f.BS.Position = row
                       Ui.Pump(100)
                       ' Confirming the settlement must set 確認フラグ to 1 on its own row and on the
                       ' 請求 and 支払 rows for 101.
                       Priv.Call(f, "DataGridView_CellClick", f.LDGV, New DataGridViewCellEventArgs(f.Column8.Index, row))
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress")) AndAlso CInt(StandIn.Scalar("select [確認フラグ] from [T09_仕切] where [農家顧客コード]=101;")) = 1))
                       Assert.Equal({1, 1}, {CInt(StandIn.Scalar("select [確認フラグ] from [T07_請求] where [農家顧客コード]=101;")), CInt(StandIn.Scalar("select [確認フラグ] from [T12_支払] where [農家顧客コード]=101;"))})

                       ' a sale inside the settled period is warned about
                       Ui.Answer = DialogResult.No
                       ' The sale dated today lies inside the settled period; with the prompt
                       ' declined it must not be stored. The answer is set back to Yes afterwards.
                       SikinTests.NewSale(f, f.Button2, "101", "0", "1", "1", "期間内売上")
                       Keys_.Press(f, f.Button10)
                       Assert.Contains(Ui.Messages, Function(m) m.Contains("登録データは請求済み期間内です。"))
                       Assert.Null(SikinTests.Row("T01_売上", "期間内売上"))
                       Ui.Answer = DialogResult.Yes

                       ' deleting the newest settlement removes its 請求 and 支払, and the period calculates again
                       For k = 1 To 2
                           ' Two presses of Button1 reach the page with the delete key, as in the
                           ' bulk-delete test.
                           Keys_.Press(f, f.Button1)
                       Next
                       f.BS.Position = row
                       Ui.Pump(100)
                       ' Column 0 marks the settlement row for Button9.
                       Priv.Call(f, "DataGridView_CellClick", f.LDGV, New DataGridViewCellEventArgs(0, row))
                       Keys_.Press(f, f.Button9)
                       ' After the delete, T09_仕切, T07_請求 and T12_支払 all hold no rows for 101, so
                       ' a fresh calculation settles 6,400 again.
                       Assert.Equal({0, 0, 0}, {CInt(StandIn.Scalar("select count(*) from [T09_仕切] where [農家顧客コード]=101;")), CInt(StandIn.Scalar("select count(*) from [T07_請求] where [農家顧客コード]=101;")), CInt(StandIn.Scalar("select count(*) from [T12_支払] where [農家顧客コード]=101;"))})
                       Using s = OpenSikiri()
                           Assert.Equal("101:成功:6400", Calculate(s, Today).Where(Function(r) CInt(r("農家顧客コード")) = 101).Select(Function(r) $"{r("農家顧客コード")}:{r("エラー情報")}:{r("仕切金額")}").Single())
                       End Using
                   End Using
               End Sub)
    End Sub

End Class
