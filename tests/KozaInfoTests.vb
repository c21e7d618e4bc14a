' These tests drive the account information form and its recorded-balance sub-form inside Ui.Run,
' then check the outcome by reading the funds database directly. OpenInfo empties the funds tables
' and the balance table before the form is created, so each test starts from known data. Load
' waits out any running background work, switches the private background mode to the list fetch
' and waits again. Balances turns stored balances into "account:MM/dd:amount" strings, and Enter
' fills the balance panel. One test covers adding, refusing a duplicate, modifying, deleting and
' filtering balances; the other checks the running balance the list computes.
Imports System.Reflection

''' <summary>口座情報一覧 (frmKozaInfo) and its recorded balances (frmKozaZandaka).</summary>
Public Class KozaInfoTests

    ''' <summary>
    ''' Clearing the data comes before the form is built so its first load already sees the empty
    ''' tables.
    ''' </summary>
    Private Shared Function OpenInfo() As frmKozaInfo
        DatabaseTests.EmptyFunds()
        StandIn.UseSettings()
        StandIn.Exec("delete from [T05_口座残高];")
        Dim f As New frmKozaInfo
        ' Any child form raised through OpenForm is shown with f as owner; the balance test
        ' depends on this to reach frmKozaZandaka after pressing Button7.
        AddHandler f.OpenForm, Sub(o, e) e.frm.Show(f)
        f.Show()
        Keys_.Ready(f)
        Return f
    End Function

    Private Shared Sub Load(f As frmKozaInfo)
        ' The first wait lets a load that is still running finish before the mode changes; the
        ' second wait, labelled "list", covers the fetch the new mode starts.
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress"))))
        Priv.Set(f, "BackgroundMode", Priv.Enum_(GetType(frmKozaInfo), "ENUM_BACKGROUND", "GetItiran"))
        Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(f, "Progress"))), "list")
    End Sub

    Private Shared Function Balances() As String()
        Dim dt As New DataTable()
        Using da As New SqlClient.SqlDataAdapter("select * from [T05_口座残高] order by [口座コード], [日付];", StandIn.Funds)
            da.Fill(dt)
        End Using
        ' A row for account 1 on a 5 March with 100000 becomes "1:03/05:100000"; ordering by
        ' account, then date, keeps the arrays the tests compare in a fixed order.
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) $"{r("口座コード")}:{CDate(r("日付")):MM/dd}:{r("残高金額")}").ToArray()
    End Function

    Private Shared Sub Enter(z As frmKozaZandaka, account As Integer, day As Date, amount As String, memo As String)
        Keys_.Pick(z.LComboBox2, account)
        z.LDateTimePicker1.Value = day
        ' After Value is set in code, OnValidating is called through reflection so the picker's
        ' validation runs as it does when focus leaves it.
        Priv.Call(z.LDateTimePicker1, "OnValidating", New ComponentModel.CancelEventArgs())
        Keys_.Type(z.LTextBox1, amount)
        Keys_.Type(z.LTextBox2, memo)
    End Sub

    <Fact>
    Public Sub RecordedBalancesAreAddedModifiedDeletedAndFiltered()
        Ui.Run(Sub()
                   Using f = OpenInfo()
                       Keys_.Press(f, f.Button7)
                       Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmKozaZandaka)() IsNot Nothing))
                       Dim z = Ui.Open(Of frmKozaZandaka)()
                       Keys_.Ready(z)
                       ' entering the panel loads the list first
                       z.LComboBox2.Focus()
                       ' Both conditions are needed before typing: Progress false means the load
                       ' has ended, and getFlag true means the list has been fetched.
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(z, "Progress")) AndAlso CBool(Priv.Get(z, "getFlag"))), "panel")
                       Dim d1 = Today.AddDays(-10), d2 = Today.AddDays(-3)
                       ' The amount typed with a thousands comma is stored as 100000, the same as
                       ' the plain "150000" in the next entry.
                       Enter(z, 1, d1, "100,000", "月初")
                       Keys_.Press(z, z.Button10)
                       Enter(z, 1, d2, "150000", "中旬")
                       Keys_.Press(z, z.Button10)
                       Assert.Equal({$"1:{d1:MM/dd}:100000", $"1:{d2:MM/dd}:150000"}, Balances())

                       Ui.Messages.Clear()
                       ' Same account and same day as an existing balance: a message is shown and
                       ' the table keeps two rows.
                       Enter(z, 1, d2, "1", "二重")
                       Keys_.Press(z, z.Button10)
                       Assert.NotEmpty(Ui.Messages)
                       Assert.Equal(2, Balances().Length)

                       ' Position 0 is the earlier day and position 1 the later one, as the
                       ' results of the modify and delete below show; the pump lets the panel show
                       ' the selected row before typing.
                       z.BS.Position = 0
                       Ui.Pump(200)
                       Keys_.Type(z.LTextBox1, "120,000")
                       Keys_.Press(z, z.Button11)
                       Assert.Equal({$"1:{d1:MM/dd}:120000", $"1:{d2:MM/dd}:150000"}, Balances())

                       z.BS.Position = 1
                       Ui.Pump(200)
                       Keys_.Press(z, z.Button9)
                       Assert.Equal({$"1:{d1:MM/dd}:120000"}, Balances())

                       ' A balance on account 2 is added so the filter has something to exclude;
                       ' moving focus to the grid after picking the filter account starts the
                       ' reload.
                       Enter(z, 2, d2, "7000", "別口座")
                       Keys_.Press(z, z.Button10)
                       Keys_.Pick(z.LComboBox1, 2)
                       z.LDGV.Focus()
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(z, "Progress")) AndAlso z.BS.Count = 1), "filter 2: " & z.BS.Count)
                       Keys_.Pick(z.LComboBox1, 1)
                       z.LDGV.Focus()
                       ' Under account 1 only the modified 120000 row remains, because the
                       ' later-day row was deleted above.
                       Assert.True(Ui.WaitFor(Function() Not CBool(Priv.Get(z, "Progress")) AndAlso z.BS.Count = 1 AndAlso CInt(CType(z.BS(0), DataRowView)("残高")) = 120000), "filter 1: " & z.BS.Count)
                       z.Close()
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub LedgerCarriesTheBalanceInAndRunsItThroughTheRange()
        Ui.Run(Sub()
                   Using f = OpenInfo()
                       ' Trace with the range from six days ago to today: opening 50,000 at day
                       ' -10; the 500 deposit at day -8 lies before the range and is folded into
                       ' the opening, giving 50,500; +3,000 at day -5 gives 53,500; the 1,000
                       ' withdrawal at day -3 gives 52,500; the 2,000 statement line at day -2
                       ' gives 54,500.
                       StandIn.Exec("insert into [T05_口座残高] ([口座コード],[日付],[残高金額],[摘要]) values (1,@p0,50000,N'残高');", Today.AddDays(-10))
                       StandIn.Exec("insert into [T02_入金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[入金区分],[金額],[摘要]) values (90000001,101,1,@p0,2,500,N'範囲前');", Today.AddDays(-8))
                       StandIn.Exec("insert into [T02_入金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[入金区分],[金額],[摘要]) values (90000002,101,1,@p0,2,3000,N'入金');", Today.AddDays(-5))
                       StandIn.Exec("insert into [T11_出金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[出金区分],[金額],[摘要]) values (90000003,102,1,@p0,1,1000,N'出金');", Today.AddDays(-3))
                       StandIn.Exec("insert into [T03_口座] ([Ｎｏ],[口座コード],[日付]) values (1,1,@p0);", Today)
                       StandIn.Exec("insert into [T04_口座明細] ([Ｎｏ],[明細Ｎｏ],[取扱日],[預り金額],[入出金区分],[摘要]) values (1,1,@p0,2000,1,N'振込');", Today.AddDays(-2))
                       ' This deposit is on account 2, so it must not appear in the account 1
                       ' ledger.
                       StandIn.Exec("insert into [T02_入金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[入金区分],[金額],[摘要]) values (90000004,101,2,@p0,2,9999,N'別口座');", Today.AddDays(-4))

                       ' With no account set, the load stops with a message asking for an account.
                       Load(f)
                       Assert.Contains("口座を指定して下さい。", Ui.Messages)

                       Priv.Set(f, "ParamKoza", 1)
                       ' ParamDay is set twice, with the ENUM_HANI values Kaisi and Syuryo as the
                       ' index, giving a range from six days ago to today.
                       Priv.Set(f, "ParamDay", Today.AddDays(-6), Priv.Enum_(GetType(frmKozaInfo), "ENUM_HANI", "Kaisi"))
                       Priv.Set(f, "ParamDay", Today, Priv.Enum_(GetType(frmKozaInfo), "ENUM_HANI", "Syuryo"))
                       Load(f)
                       ' opening 50,000 + 500 (the day before the range), then +3,000, −1,000, +2,000
                       Dim items = CType(Priv.Get(f, "aryItiran"), IEnumerable).Cast(Of Object)()
                       ' The item type is not public, so its Tekiyo and Zandaka fields are read by
                       ' reflection.
                       Dim running = items.Select(Function(i) $"{i.GetType().GetField("Tekiyo").GetValue(i)}:{i.GetType().GetField("Zandaka").GetValue(i)}").ToArray()
                       Assert.Equal({"入金:53500", "出金:52500", "振込:54500"}, running)
                   End Using
               End Sub)
    End Sub

End Class
