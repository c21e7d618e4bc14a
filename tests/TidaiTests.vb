''' <summary>地代一括仕入 (frmTidai): the land-rent ledger listed and registered as purchases.</summary>
Public Class TidaiTests

    ''' <summary>
    ''' The database and settings helpers run before the form is created, so the form opens against
    ''' their data.
    ''' </summary>
    Private Shared Function OpenTidai() As frmTidai
        DatabaseTests.EmptyFunds()
        StandIn.UseSettings()
        Dim f As New frmTidai
        f.Show()
        Keys_.Ready(f)
        Return f
    End Function

    ''' <summary>
    ''' Starts a listing through the form's private InvokeCheckData handler and waits until its
    ''' Progress flag is clear; after 200 ms of pumping it waits again, so work that begins only
    ''' once messages are pumped is also waited out.
    ''' </summary>
    Private Shared Sub List(f As frmTidai)
        Priv.Call(f, "InvokeCheckData", f, EventArgs.Empty)
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress"))), "list")
        Ui.Pump(200)
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress"))), "list")
    End Sub

    Private Shared Function Rows(f As frmTidai) As List(Of DataRow)
        Return f.DS.Tables(0).Rows.Cast(Of DataRow).ToList()
    End Function

    <Fact>
    Public Sub ListShowsTheLedgerAndMarksSettledFarmers()
        Ui.Run(Sub()
                   Using f = OpenTidai()
                       Priv.Set(f, "ParamDay", Date.MinValue)
                       List(f)
                       ' With no date and no product code, both problems are reported, and
                       ' splitting the message texts into lines must give exactly these two.
                       Assert.Equal({"仕入日付を指定して下さい。", "商品を指定して下さい。"}, Ui.Messages.SelectMany(Function(m) m.Split({vbCrLf}, StringSplitOptions.None)))

                       ' A payment row for farmer 102 whose period covers today is what makes that
                       ' farmer's rows show as settled below.
                       StandIn.Exec("insert into [T12_支払] ([Ｎｏ],[農家顧客コード],[開始日],[終了日]) values (1,102,@p0,@p1);", Today.AddMonths(-1), Today)
                       Priv.Set(f, "ParamDay", Today)
                       Keys_.Type(f.LTextBox1, "3")
                       Keys_.Type(f.LTextBox2, "2")
                       List(f)
                       ' Expected amounts are area times unit price divided by 100, e.g. 1,500 ×
                       ' 2,000 / 100 = 30,000 and 1,200 × 1,800 / 100 = 21,600; only farmer 102
                       ' shows True.
                       Assert.Equal({"101|山田 太郎|30000|面積1,500㎡,単価\2,000|1|東1線|False",
                                     "101|山田 太郎|16000|面積800㎡,単価\2,000|2|東2線|False",
                                     "102|佐藤 花子|21600|面積1,200㎡,単価\1,800|1|西1線|True"},
                                    Rows(f).Select(Function(r) String.Join("|", {r("農家顧客コード"), r("農家顧客名"), r("金額"), r("備考"), r("耕地番号"), r("地名"), r("支払計算済み")})))
                       Assert.Equal({New Date(2026, 4, 1), New Date(2027, 3, 31)}, {CDate(Rows(f)(0)("開始日")), CDate(Rows(f)(0)("終了日"))})
                       ' the grid colours rows when its binding completes (Mono's grid does not raise that on a reset)
                       Priv.Call(f, "DataGridView_DataBindingComplete", f.LDGV, New DataGridViewBindingCompleteEventArgs(ComponentModel.ListChangedType.Reset))
                       ' Unsettled rows keep the default fore colour, while the settled row gets
                       ' some other colour.
                       Assert.Equal({Color.Empty, Color.Empty}, {f.LDGV.Rows(0).DefaultCellStyle.ForeColor, f.LDGV.Rows(1).DefaultCellStyle.ForeColor})
                       Assert.NotEqual(Color.Empty, f.LDGV.Rows(2).DefaultCellStyle.ForeColor)

                       ' F10 has no caption here: it must not close the screen
                       Priv.Call(f, "OnKeyDown", New KeyEventArgs(Keys.F10))
                       ' Messages are pumped briefly, so a close triggered by the key would
                       ' already have happened before the check.
                       Ui.Pump(300)
                       Assert.False(f.IsDisposed)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub RegisterTurnsTickedRentsIntoPurchasesWithStockSlips()
        Ui.Run(Sub()
                   Using f = OpenTidai()
                       StandIn.Exec("insert into [T12_支払] ([Ｎｏ],[農家顧客コード],[開始日],[終了日]) values (1,102,@p0,@p1);", Today.AddMonths(-1), Today)
                       Priv.Set(f, "ParamDay", Today)
                       Keys_.Type(f.LTextBox1, "3")
                       Keys_.Type(f.LTextBox2, "2")
                       List(f)

                       ' F6 ticks every row, the settled one too, which is refused
                       Keys_.Press(f, f.Button6)
                       ' Registering while a settled row is ticked is refused and writes no
                       ' purchase.
                       Keys_.Press(f, f.Button1)
                       Assert.Contains(Ui.Messages, Function(m) m.Contains("支払計算済みデータが含まれているため、実行出来ません。"))
                       Assert.Equal(0, CInt(StandIn.Scalar("select count(*) from [T10_仕入];")))

                       ' After Button7, only rows 0 and 1, farmer 101's two unsettled rents, are
                       ' ticked.
                       Keys_.Press(f, f.Button7)
                       Rows(f)(0)("対象") = True
                       Rows(f)(1)("対象") = True
                       Keys_.Press(f, f.Button1, 30000)
                       Dim purchases As New DataTable()
                       ' Ordering by amount descending puts the 30,000 row first, matching the
                       ' expected list.
                       Using da As New SqlClient.SqlDataAdapter("select * from [T10_仕入] order by [金額] DESC;", StandIn.Funds)
                           da.Fill(purchases)
                       End Using
                       ' Money columns come back as decimals with four places, so ".0000" is
                       ' stripped; each purchase has quantity 1, a unit price equal to the amount,
                       ' account 0, an empty JAN and the ledger remark as its description.
                       Assert.Equal({"101|30000|30000|1|0||面積1,500㎡,単価\2,000", "101|16000|16000|1|0||面積800㎡,単価\2,000"},
                                    purchases.Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", {r("農家顧客コード"), r("単価"), r("金額"), r("数量"), r("口座コード"), r("口座ＪＡＮ"), r("摘要")})).Select(Function(s) s.Replace(".0000", "")))
                       Assert.All(purchases.Rows.Cast(Of DataRow), Sub(r) Assert.True(CInt(r("伝票番号")) > 0))
                       ' the list shows each row's purchase number
                       Dim numbers = purchases.Rows.Cast(Of DataRow).Select(Function(r) ElreNix.DalbedexFuncClass.DenNoToStr(CInt(r("Ｎｏ")))).ToList()
                       ' Both sides are sorted, so the check holds whatever order the numbers were
                       ' assigned in.
                       Assert.Equal(numbers.OrderBy(Function(x) x), Rows(f).Take(2).Select(Function(r) CStr(r("伝票番号"))).OrderBy(Function(x) x))
                   End Using
               End Sub)
    End Sub

End Class
