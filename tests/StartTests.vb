' Checks start-up through My.MyApplication.LoadSettings, which fills the shared
' CsBillCommonClass.MyXMLData and MyXMLData2 and the ElreNix.DalbedexFuncClass log name and
' version from settings files in a given folder. Each test asks Settings.NewFolder for a folder
' and writes only the files it needs there. The last two tests run inside Ui.Run, so message boxes
' raised by loading or by the screens are answered, and their texts are collected in Ui.Messages
' for the asserts to search.
Imports System.IO

Public Class StartTests

    <Fact>
    Public Sub StartReadsBothSettingsFilesAndSetsTheLogName()
        Dim dir As String = Settings.NewFolder()
        Settings.Write(dir, New Dictionary(Of String, String) From {
            {"LogFolder", "/tmp/csbill-log"}, {"DBConnectionS", "Data Source=127.0.0.1,1;Initial Catalog=資金DB"},
            {"DataBlockID", "BLOCK-A"}, {"DataBlockNo", "7"}, {"KubunSimebi", "20"}, {"OpereName", "田中"}})
        ' The second settings file is written directly as XML; its flag text "1" is expected back
        ' as EnumPrintFlag.Print.
        File.WriteAllText(Path.Combine(dir, "CsBill_only.exe.xml"),
            "<Settings><NoHoujin>1234567890123</NoHoujin><NoHoujinPrintFlag>1</NoHoujinPrintFlag><NoTouroku>T1</NoTouroku><NoTourokuPrintFlag>0</NoTourokuPrintFlag></Settings>")

        My.MyApplication.LoadSettings(dir)

        With CsBillCommonClass.MyXMLData
            Assert.Equal("Data Source=127.0.0.1,1;Initial Catalog=資金DB", .DBConnectionS)
            Assert.Equal("BLOCK-A", .DataBlockID)
            ' Values arrive as text and are expected converted: "7" to the integer 7, and "20" to
            ' the Short 20S for KubunSimebi.
            Assert.Equal(7, .DataBlockNo)
            Assert.Equal(20S, .KubunSimebi)
            Assert.Equal("田中", .OpereName)
        End With
        Assert.Equal("1234567890123", CsBillCommonClass.MyXMLData2.NoHoujin)
        Assert.Equal(CsBillXMLClass2.EnumPrintFlag.Print, CsBillCommonClass.MyXMLData2.NoHoujinPrintFlag)
        Assert.Equal(Path.Combine("/tmp/csbill-log", "B"), ElreNix.DalbedexFuncClass.MyLogName)
        Assert.Equal(GetType(frmMain).Assembly.GetName().Version.ToString(), ElreNix.DalbedexFuncClass.MyEXEVersion)
    End Sub

    <Fact>
    Public Sub MissingFilesLeaveTheDefaultsAndAnIncompleteOneIsReported()
        Dim dir As String = Settings.NewFolder()
        Ui.Run(Sub()
                   My.MyApplication.LoadSettings(dir)
                   Assert.Empty(Ui.Messages)
                   ' With no files at all, nothing is reported and the connection string keeps the
                   ' value a fresh CsBillXMLClass has for the same folder.
                   Assert.Equal(New CsBillXMLClass(dir).DBConnectionS, CsBillCommonClass.MyXMLData.DBConnectionS)
                   Assert.Equal("", ElreNix.DalbedexFuncClass.MyLogName)

                   ' A file holding only LogFolder lacks DBConnectionS, so loading again must
                   ' report that item by name.
                   File.WriteAllText(Path.Combine(dir, "CsBill.exe.xml"), "<Settings><LogFolder>x</LogFolder></Settings>")
                   My.MyApplication.LoadSettings(dir)
                   Assert.Contains(Ui.Messages, Function(m) m.Contains("未設定項目:DBConnectionS"))
               End Sub)
    End Sub

    <Fact>
    Public Sub MenuOpensEachScreenAndClosingEverythingEndsTheHost()
        Ui.Run(Sub()
                   ' Nothing listens on port 1, so each screen reports its database error at once.
                   Dim dir As String = Settings.NewFolder()
                   ' Connect Timeout=2 keeps each failing connection to about two seconds, so the
                   ' waits below stay short.
                   Settings.Write(dir, New Dictionary(Of String, String) From {
                       {"DBConnectionS", "Data Source=127.0.0.1,1;Initial Catalog=資金DB;Connect Timeout=2"},
                       {"DBConnectionH", "Data Source=127.0.0.1,1;Initial Catalog=圃場DB;Connect Timeout=2"}, {"DataBlockID", "B"}})
                   My.MyApplication.LoadSettings(dir)
                   Dim host As New frmMain
                   host.Show()
                   Assert.True(Ui.WaitFor(Function() Ui.Open(Of frmMenu)() IsNot Nothing), "menu")
                   Dim menu As frmMenu = Ui.Open(Of frmMenu)()
                   Dim keys As New List(Of Tuple(Of Button, Type)) From {
                       Tuple.Create(Of Button, Type)(menu.Button1, GetType(frmSikin)),
                       Tuple.Create(Of Button, Type)(menu.Button2, GetType(frmSikiri)),
                       Tuple.Create(Of Button, Type)(menu.Button3, GetType(frmKoza)),
                       Tuple.Create(Of Button, Type)(menu.Button4, GetType(frmKozaInfo)),
                       Tuple.Create(Of Button, Type)(menu.Button5, GetType(frmTidai)),
                       Tuple.Create(Of Button, Type)(menu.Button6, GetType(frmSettei))}
                   ' Each menu button is clicked in turn and must bring up a visible form of the
                   ' paired type within WaitFor's default ten seconds.
                   For Each k In keys
                       k.Item1.PerformClick()
                       Assert.True(Ui.WaitFor(Function() Application.OpenForms.Cast(Of Form).Any(Function(f) f.GetType() Is k.Item2 AndAlso f.Visible)), k.Item2.Name)
                   Next
                   Dim screens = Application.OpenForms.Cast(Of Form).Where(Function(x) TypeOf x Is frmBase AndAlso Not TypeOf x Is frmMenu).ToList()
                   For Each f As Form In screens
                       ' Close is called again on each poll until the form is disposed, allowing
                       ' up to twenty seconds per screen; on failure the recorded message texts
                       ' show what the screen reported.
                       Assert.True(Ui.WaitFor(Function()
                                                  f.Close()
                                                  Return f.IsDisposed
                                              End Function, 20000), f.Name & ": " & String.Join(" | ", Ui.Messages))
                   Next
                   ' Closing every screen must leave the host running; only Button12 ends it,
                   ' after a confirmation question that Ui answers with its default Yes.
                   Assert.False(host.IsDisposed)
                   menu.Button12.PerformClick()
                   Assert.True(Ui.WaitFor(Function() host.IsDisposed), String.Join(" | ", Ui.Messages))
                   Assert.Contains("終了してよろしいですか？", Ui.Messages)
               End Sub)
    End Sub

End Class
