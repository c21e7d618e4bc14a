Imports System.IO

''' <summary>Writes the settings files that the start reads, as 設定 would have saved them.</summary>
Public NotInheritable Class Settings

    Public Shared Function NewFolder() As String
        Dim dir As String = Path.Combine(Path.GetTempPath(), "csbill-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        Return dir
    End Function

    ''' <summary>CsBill.exe.xml with every item: the given values, 0 for the others.</summary>
    Public Shared Sub Write(dir As String, values As Dictionary(Of String, String))
        Dim items As String() = {"LogFolder", "DBConnectionS", "DBConnectionH", "DataBlockID", "DataBlockNo",
            "PrinterName_Nyukin", "PrinterLeftMargin_Nyukin", "PrinterTopMargin_Nyukin", "PrintPattern_Nyukin",
            "PrinterName_Syukin", "PrinterLeftMargin_Syukin", "PrinterTopMargin_Syukin", "PrintPattern_Syukin",
            "RetryInterval", "TimeOut", "TCP_IP", "TCP_Port", "PMSFolder", "KubunHasuu", "KubunDankai",
            "KubunHanbaiTorihiki", "KubunSiireTorihiki", "KubunSimebi", "KubunZei", "OpereCode", "OpereName",
            "OpereJAN", "MyBank1", "MyBank2"}
        ' Values are XML-escaped, so a value such as a<b is written as a&lt;b. Keys that are not
        ' in the items list are ignored, and an existing file in the folder is overwritten.
        File.WriteAllText(Path.Combine(dir, "CsBill.exe.xml"),
            "<Settings>" & String.Concat(items.Select(Function(n) $"<{n}>{If(values.ContainsKey(n), Security.SecurityElement.Escape(values(n)), "0")}</{n}>")) & "</Settings>")
    End Sub

End Class
