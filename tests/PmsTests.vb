' These tests check the stock slips that frmSikin writes to the field database when sales and
' purchases are saved, and the external configuration program started from the master keys. Slip
' joins slip header and detail on slip number and data block ID and returns "kind:quantity:name",
' or Nothing when the slip is gone. The first test follows one sale and one purchase through a
' quantity edit, an edit that drops the sale's slip, and a deletion. The second test reads a log
' of "switch pid=N" lines written by the started program.
Imports System.IO

''' <summary>What 資金一覧 hands to PMS: stock slips through StockIO.dll, master maintenance through Config.exe.</summary>
Public Class PmsTests

    ''' <summary>Kind, quantity and product of stock slip no, or Nothing when it is gone.</summary>
    Private Shared Function Slip(no As Integer) As String
        Dim dt As New DataTable()
        Using da As New SqlClient.SqlDataAdapter("select H.[処理区分], M.[数量], M.[資材名] from [T_ZAIKO_DEN] as H inner join [T_ZAIKO_MEI] as M on M.[伝票番号]=H.[伝票番号] and M.[データブロックID]=H.[データブロックID] where H.[伝票番号]=@no;", StandIn.Field)
            da.SelectCommand.Parameters.AddWithValue("@no", no)
            da.Fill(dt)
        End Using
        ' SingleOrDefault returns Nothing when no row matches and throws if a slip has more than
        ' one detail row.
        Return dt.Rows.Cast(Of DataRow).Select(Function(r) $"{r(0)}:{r(1)}:{r(2)}").SingleOrDefault()
    End Function

    <Fact>
    Public Sub SalesAndPurchasesPostStockSlipsThatFollowEditsAndDeletes()
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       SikinTests.NewSale(f, f.Button2, "101", "0", "1", "3", "在庫売上")
                       Keys_.Press(f, f.Button10)
                       SikinTests.NewSale(f, f.Button4, "102", "0", "2", "4", "在庫仕入")
                       Keys_.Press(f, f.Button10)
                       Dim sale = CInt(SikinTests.Row("T01_売上", "在庫売上")("伝票番号"))
                       Dim purchase = CInt(SikinTests.Row("T10_仕入", "在庫仕入")("伝票番号"))
                       ' The two slip numbers must both be set and must differ, so each saved row
                       ' has its own slip.
                       Assert.True(sale > 0 AndAlso purchase > 0 AndAlso sale <> purchase, $"{sale} {purchase} {String.Join(" | ", Ui.Messages)}")
                       Assert.Equal("52:3:化成肥料 14-14-14", Slip(sale))
                       Assert.Equal("51:4:苦土石灰", Slip(purchase))

                       SikinTests.SelectRow(f, "在庫売上")
                       Keys_.Type(f.LTextBox6, "5")
                       Keys_.Press(f, f.Button11)
                       ' Changing the quantity from 3 to 5 keeps the same slip number and updates
                       ' its detail row.
                       Assert.Equal(sale, CInt(SikinTests.Row("T01_売上", "在庫売上")("伝票番号")))
                       Assert.Equal("52:5:化成肥料 14-14-14", Slip(sale))

                       SikinTests.SelectRow(f, "在庫売上")
                       ' Saving with LTextBox4 set to "0" leaves no stock slip for the sale.
                       Keys_.Type(f.LTextBox4, "0")
                       Keys_.Press(f, f.Button11)
                       Assert.Null(Slip(sale))

                       SikinTests.Tick(f, "在庫仕入")
                       ' Deleting the ticked purchase removes both the purchase row and its slip.
                       Keys_.Press(f, f.Button9)
                       Assert.Null(SikinTests.Row("T10_仕入", "在庫仕入"))
                       Assert.Null(Slip(purchase))
                   End Using
               End Sub)
    End Sub

    <Fact>
    Public Sub MasterKeysStartConfigWithTheirSwitchAndTheDataBlock()
        Dim log = Path.Combine(StandIn.Top, "stubs", "PMSFolder", "Config.log")
        ' Deleting the log first makes the count of six lines come only from this run.
        File.Delete(log)
        Ui.Run(Sub()
                   Using f = SikinTests.Open()
                       Keys_.Press(f, f.Button1)
                       For Each b In {f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7}
                           Keys_.Press(f, b)
                       Next
                       ' The programs start on their own, so the test waits up to 30 seconds for
                       ' all six log lines.
                       Assert.True(Ui.WaitFor(Function() File.Exists(log) AndAlso File.ReadAllLines(log).Length = 6, 30000), String.Join(" | ", Ui.Messages))
                       Dim lines = File.ReadAllLines(log)
                       For Each l In lines
                           ' Each line ends in "pid=N"; that process is killed so no started
                           ' program is left running.
                           Process.GetProcessById(CInt(l.Split("="c).Last())).Kill()
                       Next
                       ' The lines can arrive in any order, so " pid=…" is cut off (for example
                       ' "-Mac 1 pid=4242" becomes "-Mac 1") and the lines are sorted by their
                       ' switch's position in the expected list.
                       Assert.Equal({"-Fa 1", "-Mac 1", "-Fe 1", "-C 1", "-Mat 1", "-P 1"}, lines.Select(Function(l) l.Substring(0, l.IndexOf(" pid=", StringComparison.Ordinal))).OrderBy(Function(x) Array.IndexOf({"-Fa", "-Mac", "-Fe", "-C", "-Mat", "-P"}, x.Split(" "c)(0))))

                       ' The second press, with the folder cleared and the data block still 0,
                       ' shows the folder message, so the folder check comes before the data block
                       ' check; the log staying at six lines shows neither press started a
                       ' program.
                       CsBillCommonClass.MyXMLData.DataBlockNo = 0
                       Keys_.Press(f, f.Button2)
                       Assert.Contains("データブロックIDの設定がないため、起動出来ません。", Ui.Messages)
                       CsBillCommonClass.MyXMLData.PMSFolder = ""
                       Keys_.Press(f, f.Button2)
                       Assert.Contains("PMSシステムフォルダの設定がないため、起動出来ません。", Ui.Messages)
                       Assert.Equal(6, File.ReadAllLines(log).Length)
                   End Using
               End Sub)
    End Sub

End Class
