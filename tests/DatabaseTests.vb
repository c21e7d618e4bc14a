Imports System.IO

''' <summary>What the screens read and write through the SQL Server stand-in.</summary>
Public Class DatabaseTests

    ''' <summary>
    ''' Deletes all rows of the nine tables in the loop, so rows left by an earlier test cannot show
    ''' up in Listed.
    ''' </summary>
    Friend Shared Sub EmptyFunds()
        For Each t In {"T04_口座明細", "T03_口座", "T09_仕切", "T07_請求", "T12_支払", "T01_売上", "T10_仕入", "T02_入金", "T11_出金"}
            StandIn.Exec($"delete from [{t}];")
        Next
    End Sub

    Private Shared Sub SeedFunds()
        EmptyFunds()
        StandIn.Exec("insert into [T01_売上] ([Ｎｏ],[日付],[農家顧客コード],[口座コード],[消費税率],[区分コード],[商品コード],[商品名],[単価],[数量],[金額],[消費税区分],[摘要]) values (90000001,@p0,101,1,10,0,1,N'化成肥料',2500,2,5000,1,N'売上A');", New Date(2026, 11, 1))
        StandIn.Exec("insert into [T10_仕入] ([Ｎｏ],[日付],[農家顧客コード],[口座コード],[消費税率],[区分コード],[商品コード],[商品名],[単価],[数量],[金額],[消費税区分],[摘要]) values (90000002,@p0,102,2,8,3,1,N'米',3500,1,3500,3,N'仕入B');", New Date(2026, 11, 2))
        StandIn.Exec("insert into [T02_入金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[入金区分],[金額],[摘要]) values (90000003,101,1,@p0,2,5000,N'入金C');", New Date(2026, 11, 3))
        StandIn.Exec("insert into [T11_出金] ([Ｎｏ],[農家顧客コード],[口座コード],[日付],[出金区分],[金額],[摘要]) values (90000004,102,2,@p0,1,3500,N'出金D');", New Date(2026, 12, 4))
    End Sub

    ''' <summary>
    ''' Returns the form's 備考 values sorted, so the assertions do not depend on the order of the
    ''' rows.
    ''' </summary>
    Private Shared Function Listed(f As frmSikin) As String()
        Return f.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("備考"))).OrderBy(Function(s) s).ToArray()
    End Function

    <Fact>
    Public Sub SikinListsRowsFilteredByDateFarmerAndAccount()
        SeedFunds()
        Ui.Run(Sub()
                   StandIn.UseSettings()
                   Using f As New frmSikin
                       f.Show()
                       Keys_.Ready(f)
                       Assert.Empty(Ui.Messages)
                       SikinTests.Reload(f)
                       Assert.Equal({"仕入B", "入金C", "出金D", "売上A"}, Listed(f))

                       ' The range 11-02 to 11-30 drops the sale of 11-01 and the payment of
                       ' 12-04, which leaves 仕入B and 入金C.
                       f(frmSikin.ENUM_HANI.Kaisi) = New Date(2026, 11, 2)
                       f(frmSikin.ENUM_HANI.Syuryo) = New Date(2026, 11, 30)
                       SikinTests.Reload(f)
                       Assert.Equal({"仕入B", "入金C"}, Listed(f))

                       ' Farmer 101 within that same range: 101's sale on 11-01 lies outside it,
                       ' so only 入金C remains.
                       Priv.Set(f, "ParamNouka", 101)
                       SikinTests.Reload(f)
                       Assert.Equal({"入金C"}, Listed(f))

                       ' Zero clears the farmer filter and MinValue to MaxValue opens the range,
                       ' so account 2 keeps the two rows seeded with it.
                       Priv.Set(f, "ParamNouka", 0)
                       f(frmSikin.ENUM_HANI.Kaisi) = Date.MinValue
                       f(frmSikin.ENUM_HANI.Syuryo) = Date.MaxValue
                       Priv.Set(f, "ParamKoza", 2)
                       SikinTests.Reload(f)
                       Assert.Equal({"仕入B", "出金D"}, Listed(f))
                       Assert.Empty(Ui.Messages)
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub SearchDialogsFindByPartOfANameHoldingLikeCharacters()
        Ui.Run(Sub()
                   StandIn.UseSettings()
                   Using d As New dlgSyohin
                       d.DispKubun = CsBillFuncClass.EnumSyohin.Noyaku
                       d.Show()
                       Ui.Pump(300)
                       ' _ and % are LIKE wildcards; the assertion expects only the product whose
                       ' name holds them as characters, while 剤 below expects two rows.
                       Priv.Set(d, "ParamName", "_100%")
                       Priv.Call(d, "DataGet")
                       Dim names = d.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("商品名"))).ToArray()
                       Assert.Equal({"除草剤_100%"}, names)
                       Priv.Set(d, "ParamName", "剤")
                       Priv.Call(d, "DataGet")
                       Assert.Equal(2, d.DS.Tables(0).Rows.Count)
                   End Using
                   Using d As New dlgNouka
                       d.Show()
                       Ui.Pump(300)
                       ' The search text holds an unclosed parenthesis; the query must still run
                       ' and match only NID 103.
                       Priv.Set(d, "ParamName", "農園(有")
                       Priv.Call(d, "DataGet")
                       Assert.Equal({103}, d.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("NID"))).ToArray())
                       Priv.Set(d, "ParamName", "ヤマダ")
                       Priv.Call(d, "DataGet")
                       Assert.Equal({101}, d.DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("NID"))).ToArray())
                   End Using
                   Assert.Empty(Ui.Messages)
               End Sub)
    End Sub

    <Fact>
    Public Sub ALockHeldPastLockTimeoutEndsInTheRetryMessage()
        SeedFunds()
        Ui.Run(Sub()
                   StandIn.UseSettings()
                   Using holder As New SqlClient.SqlConnection(StandIn.Funds)
                       holder.Open()
                       Dim tx = holder.BeginTransaction()
                       ' A no-op update still takes the row's write lock inside tx, and that lock
                       ' lasts until the Rollback after the form is gone.
                       Using lockIt As New SqlClient.SqlCommand("update [T01_売上] set [摘要]=[摘要] where [Ｎｏ]=90000001;", holder, tx)
                           lockIt.ExecuteNonQuery()
                       End Using
                       Using f As New frmSikin
                           f.Show()
                           Keys_.Ready(f)
                           SikinTests.Reload(f)
                           ' Selects 売上A, the row that holder has locked.
                           f.BS.Position = f.DS.Tables(0).Rows.IndexOf(f.DS.Tables(0).Rows.Cast(Of DataRow).First(Function(r) CStr(r("備考")) = "売上A"))
                           ' Stores UpdateFlag, looked up by name, in BackgroundMode; the wait
                           ' then allows 15 seconds for the retry message and prints every message
                           ' if it fails.
                           Priv.Set(f, "BackgroundMode", Priv.Enum_(GetType(frmSikin), "ENUM_BACKGROUND", "UpdateFlag"))
                           Assert.True(Ui.WaitFor(Function() Ui.Messages.Any(Function(m) m.Contains("再試行して下さい")), 15000), String.Join(" | ", Ui.Messages))
                       End Using
                       tx.Rollback()
                   End Using
               End Sub)
    End Sub

End Class

Public Class SetteiTests

    <Fact>
    Public Sub SetteiListsBlocksAndOperatorsSavesAndTheRestartReadsIt()
        ' The settings files are written to the exe folder, and the Finally deletes both so that
        ' later runs start without them.
        Dim exe = ElreNix.DalbedexFuncClass.GetExeFolder()
        Dim logDir = Settings.NewFolder()
        Try
            Ui.Run(Sub()
                       StandIn.UseSettings()
                       Using f As New frmSettei
                           f.Show()
                           Keys_.Ready(f)
                           Dim blocks = CType(f.LComboBox1.DataSource, List(Of ElreNix.LComboData))
                           Assert.Contains(blocks, Function(b) b.Disp = "みどり営農組合")

                           f.LTextBox10.Focus()
                           Priv.Set(f, "ActiveInput", f.LTextBox10)
                           Priv.Call(f, "SelectWindow")
                           Assert.True(Ui.WaitFor(Function() Ui.Open(Of dlgSyain)() IsNot Nothing), "operators")
                           Priv.Call(Ui.Open(Of dlgSyain)(), "DataGet")
                           Assert.Equal({"事務 一郎", "経理 二子"}, Ui.Open(Of dlgSyain)().DS.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("OP名"))).ToArray())
                           Ui.Open(Of dlgSyain)().Close()
                           Ui.Pump(200)

                           ' F8 on the log folder opens a folder browser
                           f.LTextBox3.Focus()
                           Priv.Set(f, "ActiveInput", f.LTextBox3)
                           Priv.Call(f, "SelectWindow")
                           Assert.Contains("dialog:", Ui.Messages.Last())

                           ' Both folder boxes get the new folder before Button1; the wait
                           ' succeeds once the form is disposed or hidden.
                           f.LTextBox3.Text = logDir
                           f.LTextBox8.Text = logDir
                           f.Button1.PerformClick()
                           Assert.True(Ui.WaitFor(Function() f.IsDisposed OrElse Not f.Visible), String.Join(" | ", Ui.Messages))
                       End Using
                       Assert.DoesNotContain(Ui.Messages, Function(m) m.Contains("範囲外"))
                       Assert.True(IO.File.Exists(IO.Path.Combine(exe, "CsBill.exe.xml")))

                       ' The reload proves the save round-trips: the log folder, the block ID
                       ' (trimmed of padding) and block number 1; LogPut then writes into B plus
                       ' today's yyyyMMdd .txt, which is read back as code page 932.
                       My.MyApplication.LoadSettings(exe)
                       Assert.Equal(logDir, CsBillCommonClass.MyXMLData.LogFolder)
                       Assert.Equal("BLOCK01", CsBillCommonClass.MyXMLData.DataBlockID.Trim())
                       Assert.Equal(1, CsBillCommonClass.MyXMLData.DataBlockNo)
                       ElreNix.DalbedexFuncClass.LogPut("テスト", "ログ出力")
                       Assert.Contains("ログ出力", IO.File.ReadAllText(IO.Path.Combine(logDir, "B" & Now.ToString("yyyyMMdd") & ".txt"), Text.Encoding.GetEncoding(932)))
                   End Sub)
        Finally
            IO.File.Delete(IO.Path.Combine(exe, "CsBill.exe.xml"))
            IO.File.Delete(IO.Path.Combine(exe, "CsBill_only.exe.xml"))
        End Try
    End Sub

End Class
