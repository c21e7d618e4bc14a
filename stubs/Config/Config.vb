' Stand-in for PMS's master maintenance (Config.exe -Fa|-Mac|-Fe|-C|-Mat|-P <DataBlockNo>): it shows
' which master and data block it was asked to maintain, records the request in Config.log in its
' working folder, and maintains nothing.
Imports System.Windows.Forms

Module Config
    Private ReadOnly Masters As New Dictionary(Of String, String) From {
        {"-Fa", "農家"}, {"-Mac", "機材"}, {"-Fe", "肥料"}, {"-C", "農薬"}, {"-Mat", "資材"}, {"-P", "商品"}}

    Sub Main(args As String())
        Dim master As String = Nothing
        If args.Length < 2 OrElse Not Masters.TryGetValue(args(0), master) Then master = "不明"
        Dim block As String = If(args.Length >= 2, args(1), "")
        IO.File.AppendAllText("Config.log", $"{String.Join(" ", args)} pid={Process.GetCurrentProcess().Id}{Environment.NewLine}")
        Dim f As New Form With {.Text = "PMS マスタメンテナンス", .Width = 420, .Height = 160}
        f.Controls.Add(New Label With {.Dock = DockStyle.Fill, .TextAlign = Drawing.ContentAlignment.MiddleCenter,
                                       .Text = $"{master}マスタ  ({args.FirstOrDefault()})" & vbCrLf & $"データブロック {block}"})
        Application.Run(f)
    End Sub
End Module
