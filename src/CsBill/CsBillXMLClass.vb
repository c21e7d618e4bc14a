' Holds the application's settings in public fields, gives them defaults, and saves them to or
' loads them from an XML file named CsBill.exe.xml in a folder chosen at construction. New calls
' Clear for defaults and then fixes the file path. Write turns every field into a child element of
' a Settings root and stores enum settings as their integer codes. Read walks the file, assigns
' each recognised element to its field, and throws if any of the 29 required elements never
' appeared. MemberCopy copies settings between two instances without touching either file path, so
' a copy can be edited and copied back.
Namespace CsBill
Public Class CsBillXMLClass

    Public LogFolder As String
    Public DBConnectionS As String
    Public DBConnectionH As String
    Public DataBlockID As String
    Public DataBlockNo As Integer

    '## 入金データ設定（DB:SOUKINSUB2 更新）
    Public PrinterName_Nyukin As String                             '## プリンター名称
    Public PrinterLeftMargin_Nyukin As Single                       '## 印刷の左マージン
    Public PrinterTopMargin_Nyukin As Single                        '## 印刷の上マージン
    Public PrintPattern_Nyukin As CsBillCommonClass.DenpyoPrintPatternN    '## 印刷パターン

    '## 出金データ設定（DB:URITATE2 更新）
    Public PrinterName_Syukin As String                             '## プリンター名
    Public PrinterLeftMargin_Syukin As Single			            '## 印刷の左マージン
    Public PrinterTopMargin_Syukin As Single			            '## 印刷の上マージン
    Public PrintPattern_Syukin As CsBillCommonClass.DenpyoPrintPatternS   '## 印刷パターン

    '## 通信設定
    Public RetryInterval As Integer
    Public TimeOut As Integer
    Public TCP_IP As String
    Public TCP_Port As Integer
    ''' <summary>
    ''' Written by Write but optional for Read: a file without a BluetoothPort element leaves
    ''' whatever value the instance already held.
    ''' </summary>
    Public BluetoothPort As String

    ''' <summary>
    ''' Like BluetoothPort, Write always writes it but Read does not require it, so its value
    ''' survives a load from a file that lacks it.
    ''' </summary>
    Public NetConfig As CsBillCommonClass.EnumNetConfig

    Public PMSFolder As String

    '## 区分設定
    Public KubunHasuu As CsBillCommonClass.EnumHasuu
    Public KubunDankai As CsBillCommonClass.EnumKazeiDankai
    Public KubunHanbaiTorihiki As CsBillCommonClass.EnumGenkin
    Public KubunSiireTorihiki As CsBillCommonClass.EnumGenkin
    Public KubunSimebi As Short
    Public KubunZei As CsBillCommonClass.EnumSyohiZei

    '## オペレータ設定
    Public OpereCode As Short                                       '## オペレーターコード
    Public OpereName As String                                      '## オペレーター名
    Public OpereJAN As String                                       '## データ区分毎のオペレーターコード

    '## 自社口座
    Public MyBank1 As String						                '## 自社口座３１．自社１
    Public MyBank2 As String						                '## 自社口座３２．自社２

    ''' <summary>
    ''' Full path of the settings file, fixed by New. Clear only sets it to an empty string while it
    ''' is still Nothing, and MemberCopy never copies it.
    ''' </summary>
    Private filename As String

    ''' <summary>
    ''' Shared file name that New combines with the folder it is given; ConfigName returns it
    ''' unchanged.
    ''' </summary>
    Private Shared ReadOnly confName As String = "CsBill.exe.xml"                       '## 設定ファイル名
    ''' <summary>
    ''' The UTF-8 encoding is created with False so Write emits no byte order mark; Read lets
    ''' XmlTextReader detect the encoding from the stream.
    ''' </summary>
    Private Shared ReadOnly ENCODE_UTF8N As System.Text.Encoding = New System.Text.UTF8Encoding(False)	   '## 設定ファイル文字コード(BOMなしUTF8)

    ''' <summary>
    ''' Clear runs before the path is set; it keeps a path that is already set, so a later Clear
    ''' leaves the file path in place. For example, New("C:\App") gives
    ''' "C:\App\CsBill.exe.xml".
    ''' </summary>
    Public Sub New(ByVal fpath As String)
        Me.Clear()
        Me.filename = System.IO.Path.Combine(fpath, confName)
    End Sub

    ''' <summary>
    ''' Returns only the bare file name, the same for every instance; ConfigFullName gives the path
    ''' that Read and Write actually use.
    ''' </summary>
    Public ReadOnly Property ConfigName As String
        Get
            Return confName
        End Get
    End Property

    Public ReadOnly Property ConfigFullName As String
        Get
            Return Me.filename
        End Get
    End Property

    ''' <summary>
    ''' Restores every setting to its built-in default. Read only overwrites fields whose elements
    ''' it finds, so calling Clear before Read decides what BluetoothPort and NetConfig hold when
    ''' the file lacks them.
    ''' </summary>
    Public Sub Clear()
        Me.LogFolder = ""
        ' Both default connection strings use a local SQL Server Express instance with Windows
        ' integrated security, one catalog each; Write stores them verbatim as element text.
        Me.DBConnectionS = "Data Source=.\sqlexpress;Initial Catalog=資金DB;Integrated Security=True"
        Me.DBConnectionH = "Data Source=.\sqlexpress;Initial Catalog=圃場DB;Integrated Security=True"
        Me.DataBlockID = ""
        Me.DataBlockNo = 0

        '## 入金データ設定
        Me.PrinterName_Nyukin = ""
        ' Both slip kinds share the same margin defaults, 19 left and 25 top, held as Single.
        Me.PrinterLeftMargin_Nyukin = 19
        Me.PrinterTopMargin_Nyukin = 25
        Me.PrintPattern_Nyukin = CsBillCommonClass.DenpyoPrintPatternN.One

        '## 出金データ設定
        Me.PrinterName_Syukin = ""
        Me.PrinterLeftMargin_Syukin = 19
        Me.PrinterTopMargin_Syukin = 25
        Me.PrintPattern_Syukin = CsBillCommonClass.DenpyoPrintPatternS.One

        '## 通信設定
        Me.RetryInterval = 30
        Me.TimeOut = 120
        Me.TCP_IP = ""
        ' Port 50555 and NetConfig LAN stay in effect unless the file supplies TCP_Port or
        ' NetConfig.
        Me.TCP_Port = 50555
        Me.BluetoothPort = ""

        Me.NetConfig = CsBillCommonClass.EnumNetConfig.LAN
        ' The default PMS folder is a fixed absolute path; Read replaces it with whatever the
        ' PMSFolder element holds, even an empty string.
        Me.PMSFolder = "C:\Program Files\AGInfo\PMS"

        '## 区分設定
        Me.KubunHasuu = CsBillCommonClass.EnumHasuu.Kirisute
        Me.KubunDankai = CsBillCommonClass.EnumKazeiDankai.Meisai
        Me.KubunHanbaiTorihiki = CsBillCommonClass.EnumGenkin.Genkin
        Me.KubunSiireTorihiki = CsBillCommonClass.EnumGenkin.Genkin
        ' KubunSimebi is a Short, written as a plain number and parsed back from text by Read.
        Me.KubunSimebi = 30
        Me.KubunZei = CsBillCommonClass.EnumSyohiZei.UtiZei

        '## オペレーター設定
        Me.OpereCode = 0
        Me.OpereName = ""
        Me.OpereJAN = ""

        '## 自社口座
        Me.MyBank1 = ""
        Me.MyBank2 = ""

        ' The path is only initialised here when none is set yet; New sets it, and calling Clear
        ' on a built object keeps its file path.
        If Me.filename Is Nothing Then Me.filename = ""
    End Sub


    ''' <summary>
    ''' Copies every setting field from the given instance into this one, field by field, so
    ''' afterwards this object holds the argument's values. The private file path is not copied, so
    ''' each object still reads and writes its own file. Passing Nothing throws on the first member
    ''' access inside the With block.
    ''' </summary>
    Public Sub MemberCopy(ByVal destination As CsBillXMLClass)
        With destination
            Me.LogFolder = .LogFolder
            Me.DBConnectionS = .DBConnectionS
            Me.DBConnectionH = .DBConnectionH
            Me.DataBlockID = .DataBlockID
            Me.DataBlockNo = .DataBlockNo

            '## 入金データ設定
            Me.PrinterName_Nyukin = .PrinterName_Nyukin
            Me.PrinterLeftMargin_Nyukin = .PrinterLeftMargin_Nyukin
            Me.PrinterTopMargin_Nyukin = .PrinterTopMargin_Nyukin
            Me.PrintPattern_Nyukin = .PrintPattern_Nyukin

            '## 出金データ設定
            Me.PrinterName_Syukin = .PrinterName_Syukin
            Me.PrinterLeftMargin_Syukin = .PrinterLeftMargin_Syukin
            Me.PrinterTopMargin_Syukin = .PrinterTopMargin_Syukin
            Me.PrintPattern_Syukin = .PrintPattern_Syukin

            '## 通信設定
            Me.RetryInterval = .RetryInterval
            Me.TimeOut = .TimeOut
            Me.TCP_IP = .TCP_IP
            Me.TCP_Port = .TCP_Port
            Me.BluetoothPort = .BluetoothPort
            Me.NetConfig = .NetConfig

            Me.PMSFolder = .PMSFolder

            '## 区分設定
            Me.KubunHasuu = .KubunHasuu
            Me.KubunDankai = .KubunDankai
            Me.KubunHanbaiTorihiki = .KubunHanbaiTorihiki
            Me.KubunSiireTorihiki = .KubunSiireTorihiki
            Me.KubunSimebi = .KubunSimebi
            Me.KubunZei = .KubunZei

            '## オペレーター設定
            Me.OpereCode = .OpereCode
            Me.OpereName = .OpereName
            Me.OpereJAN = .OpereJAN

            '## 自社口座
            Me.MyBank1 = .MyBank1
            Me.MyBank2 = .MyBank2
        End With
    End Sub


    Public Sub Write()
        Dim FOLDER As String

        ' GetDirectoryName drops the file name; CreateDirectory also creates any missing parent
        ' folders.
        FOLDER = System.IO.Path.GetDirectoryName(Me.filename)
        If System.IO.Directory.Exists(FOLDER) = False Then
            System.IO.Directory.CreateDirectory(FOLDER)
        End If

        ' FileMode.Create makes a new file or empties an existing one, so the old contents are
        ' gone as soon as this stream opens.
        Using fs As New System.IO.FileStream(Me.filename, IO.FileMode.Create)
            Using w As New System.Xml.XmlTextWriter(fs, ENCODE_UTF8N)

                Try
                    '## インデントをつける
                    w.Formatting = System.Xml.Formatting.Indented
                    ' Four spaces per nesting level, one element per line. Read skips whitespace,
                    ' so the layout has no effect on loading.
                    w.Indentation = 4
                    ' Settings is the single root. Read does not check its name and matches child
                    ' elements by name at any depth.
                    w.WriteStartElement("Settings")

                    w.WriteElementString("LogFolder", Me.LogFolder)

                    w.WriteElementString("DBConnectionS", Me.DBConnectionS)
                    w.WriteElementString("DBConnectionH", Me.DBConnectionH)
                    w.WriteElementString("DataBlockID", Me.DataBlockID)                     '## データブロックＩＤ
                    w.WriteElementString("DataBlockNo", Me.DataBlockNo.ToString)                         '## データブロックＮｏ

                    '## 入金データ設定
                    w.WriteElementString("PrinterName_Nyukin", Me.PrinterName_Nyukin)       '## プリンター名称
                    w.WriteElementString("PrinterLeftMargin_Nyukin", Me.PrinterLeftMargin_Nyukin.ToString)      '## 印刷の左マージン
                    w.WriteElementString("PrinterTopMargin_Nyukin", Me.PrinterTopMargin_Nyukin.ToString)       '## 印刷の上マージン
                    ' CInt writes the enum's underlying number rather than its member name, which
                    ' is the form Read parses back.
                    w.WriteElementString("PrintPattern_Nyukin", CInt(Me.PrintPattern_Nyukin).ToString)       '## 印刷パターン

                    '## 出金データ設定
                    w.WriteElementString("PrinterName_Syukin", Me.PrinterName_Syukin)       '## プリンター名
                    w.WriteElementString("PrinterLeftMargin_Syukin", Me.PrinterLeftMargin_Syukin.ToString)      '## 印刷の左マージン
                    w.WriteElementString("PrinterTopMargin_Syukin", Me.PrinterTopMargin_Syukin.ToString)          '## 印刷の上マージン
                    w.WriteElementString("PrintPattern_Syukin", CInt(Me.PrintPattern_Syukin).ToString)          '## 印刷パターン

                    '## 通信設定
                    w.WriteElementString("RetryInterval", Me.RetryInterval.ToString)
                    w.WriteElementString("TimeOut", Me.TimeOut.ToString)
                    w.WriteElementString("TCP_IP", Me.TCP_IP)
                    w.WriteElementString("TCP_Port", Me.TCP_Port.ToString)

                    w.WriteElementString("PMSFolder", Me.PMSFolder)

                    '## 区分設定
                    w.WriteElementString("KubunHasuu", CShort(Me.KubunHasuu).ToString)     '## ハスウ区分
                    w.WriteElementString("KubunDankai", CShort(Me.KubunDankai).ToString)     '## 消費税計算_段階計算区分
                    w.WriteElementString("KubunHanbaiTorihiki", CShort(Me.KubunHanbaiTorihiki).ToString)     '## 継続取引用売上請求区分
                    w.WriteElementString("KubunSiireTorihiki", CShort(Me.KubunSiireTorihiki).ToString)     '## 継続取引用仕入請求区分
                    w.WriteElementString("KubunSimebi", Me.KubunSimebi.ToString)     '## 仮締区分（日付）
                    w.WriteElementString("KubunZei", CShort(Me.KubunZei).ToString)     '## 内税計算区分

                    '## オペレーター設定
                    w.WriteElementString("OpereCode", Me.OpereCode.ToString)     '## オペレーターコード
                    w.WriteElementString("OpereName", Me.OpereName)     '## オペレーター名
                    w.WriteElementString("OpereJAN", Me.OpereJAN)     '## データ区分毎のオペレーターコード

                    '## 自社口座
                    w.WriteElementString("MyBank1", Me.MyBank1)
                    w.WriteElementString("MyBank2", Me.MyBank2)

                    ' BluetoothPort and NetConfig come last. Read matches by element name, so
                    ' their position does not matter, and neither is in Read's required list.
                    w.WriteElementString("BluetoothPort", Me.BluetoothPort)

                    w.WriteElementString("NetConfig", CInt(Me.NetConfig).ToString)

                    w.WriteEndElement()

                    ' Flush pushes the buffered XML to the stream before Close.
                    w.Flush()

                Finally
                    ' Close runs in Finally, so the file is released even if a write throws,
                    ' before the exception leaves the Using blocks.
                    w.Close()
                End Try
            End Using
        End Using
    End Sub


    ''' <summary>
    ''' Loads settings from the file into this instance. It returns NoData with no field changed
    ''' when the file does not exist, and Success otherwise. A malformed document lets the reader's
    ''' XmlException propagate, and a document lacking any required element throws
    ''' ApplicationException. Fields are assigned as elements are met, so after an exception the
    ''' instance may hold a mix of file values and earlier values.
    ''' </summary>
    Public Function Read() As ElreNix.DalbedexFuncClass.RetCode
        Dim retc As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success

        ' Starts with the 29 required element names. Each matching element removes its name, and
        ' any names left at the end are reported. BluetoothPort and NetConfig are not listed, so
        ' files without them still load.
        Dim missing As New List(Of String)
        missing.AddRange(New String() {"LogFolder", _
                                       "DBConnectionS", _
                                       "DBConnectionH", _
                                       "DataBlockID", _
                                       "DataBlockNo", _
                                       "PrinterName_Nyukin", _
                                       "PrinterLeftMargin_Nyukin", _
                                       "PrinterTopMargin_Nyukin", _
                                       "PrintPattern_Nyukin", _
                                       "PrinterName_Syukin", _
                                       "PrinterLeftMargin_Syukin", _
                                       "PrinterTopMargin_Syukin", _
                                       "PrintPattern_Syukin", _
                                       "RetryInterval", _
                                       "TimeOut", _
                                       "TCP_IP", _
                                       "TCP_Port", _
                                       "PMSFolder", _
                                       "KubunHasuu", _
                                       "KubunDankai", _
                                       "KubunHanbaiTorihiki", _
                                       "KubunSiireTorihiki", _
                                       "KubunSimebi", _
                                       "KubunZei", _
                                       "OpereCode", _
                                       "OpereName", _
                                       "OpereJAN", _
                                       "MyBank1", _
                                       "MyBank2"})

        ' A missing file is not an error here: the caller gets NoData and the current field values
        ' remain.
        If System.IO.File.Exists(Me.filename) = False Then
            retc = ElreNix.DalbedexFuncClass.RetCode.NoData
        Else
            ' FileShare.Read lets other readers open the file at the same time but blocks writers
            ' while it is loading.
            Using fs As New System.IO.FileStream(Me.filename, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)
                Using r As New System.Xml.XmlTextReader(fs)
                    Try
                        Dim localName As String
                        Dim val As String

                        '#### Without Validate
                        '## do not resolve external resources
                        r.XmlResolver = Nothing
                        '## ignore white space
                        r.WhitespaceHandling = System.Xml.WhitespaceHandling.None

                        '## read from top to bottom
                        While r.Read()
                            '## skip other than ELEMENT
                            If r.NodeType <> System.Xml.XmlNodeType.Element Then
                                Continue While
                            End If

                            ' Matching uses LocalName, so a namespace prefix does not stop an
                            ' element being recognised. The Settings root and any unknown element
                            ' fall through the Select without effect.
                            localName = r.LocalName

                            '## reading with LocalName
                            Select Case localName
                                Case "LogFolder"
                                    ' ReadString returns the element's text content and leaves the
                                    ' reader at its end tag; an empty element yields an empty
                                    ' string.
                                    Me.LogFolder = r.ReadString()

                                    ' Removing a name that is already gone does nothing, so a
                                    ' repeated element is accepted and its last value wins.
                                    missing.Remove(localName)

                                Case "DBConnectionS"
                                    Me.DBConnectionS = r.ReadString()

                                    missing.Remove(localName)

                                Case "DBConnectionH"
                                    Me.DBConnectionH = r.ReadString()

                                    missing.Remove(localName)

                                Case "DataBlockID"
                                    Me.DataBlockID = r.ReadString()

                                    missing.Remove(localName)

                                Case "DataBlockNo"
                                    val = r.ReadString()
                                    ' The text is passed to StrToL and the result stored; every
                                    ' integer and enum field below follows the same pattern.
                                    Me.DataBlockNo = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "PrinterName_Nyukin" : 'プリンター
                                    Me.PrinterName_Nyukin = r.ReadString()

                                    missing.Remove(localName)

                                Case "PrinterLeftMargin_Nyukin" : 'プリンター左マージン
                                    val = r.ReadString()
                                    ' Margins go through StrToDc, and the result is stored in the
                                    ' Single field.
                                    Me.PrinterLeftMargin_Nyukin = ElreNix.DalbedexFuncClass.StrToDc(val)

                                    missing.Remove(localName)

                                Case "PrinterTopMargin_Nyukin" : 'プリンター上マージン
                                    val = r.ReadString()
                                    Me.PrinterTopMargin_Nyukin = ElreNix.DalbedexFuncClass.StrToDc(val)

                                    missing.Remove(localName)

                                Case "PrintPattern_Nyukin"   : '印刷パターン
                                    val = r.ReadString()

                                    ' The parsed number is stored directly in the enum field, so
                                    ' the field takes whatever integer the file holds, including
                                    ' one with no named member.
                                    Me.PrintPattern_Nyukin = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "PrinterName_Syukin" : 'プリンター
                                    Me.PrinterName_Syukin = r.ReadString()

                                    missing.Remove(localName)

                                Case "PrinterLeftMargin_Syukin" : 'プリンター左マージン
                                    val = r.ReadString()
                                    Me.PrinterLeftMargin_Syukin = ElreNix.DalbedexFuncClass.StrToDc(val)

                                    missing.Remove(localName)

                                Case "PrinterTopMargin_Syukin" : 'プリンター上マージン
                                    val = r.ReadString()
                                    Me.PrinterTopMargin_Syukin = ElreNix.DalbedexFuncClass.StrToDc(val)

                                    missing.Remove(localName)

                                Case "PrintPattern_Syukin"   : '印刷パターン
                                    val = r.ReadString()

                                    Me.PrintPattern_Syukin = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "RetryInterval"
                                    val = r.ReadString()

                                    Me.RetryInterval = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "TimeOut"
                                    val = r.ReadString()

                                    Me.TimeOut = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "TCP_IP"
                                    Me.TCP_IP = r.ReadString()

                                    missing.Remove(localName)

                                Case "TCP_Port"
                                    val = r.ReadString()
                                    Me.TCP_Port = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "PMSFolder"
                                    Me.PMSFolder = r.ReadString()

                                    missing.Remove(localName)

                                Case "KubunHasuu"
                                    val = r.ReadString()
                                    Me.KubunHasuu = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "KubunDankai"
                                    val = r.ReadString()
                                    Me.KubunDankai = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "KubunHanbaiTorihiki"
                                    val = r.ReadString()
                                    Me.KubunHanbaiTorihiki = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "KubunSiireTorihiki"
                                    val = r.ReadString()
                                    Me.KubunSiireTorihiki = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "KubunSimebi"
                                    val = r.ReadString()
                                    ' The value from StrToL is stored in the Short field
                                    ' KubunSimebi.
                                    Me.KubunSimebi = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "KubunZei"
                                    val = r.ReadString()
                                    Me.KubunZei = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "OpereCode"
                                    val = r.ReadString()
                                    Me.OpereCode = ElreNix.DalbedexFuncClass.StrToL(val)

                                    missing.Remove(localName)

                                Case "OpereName"
                                    Me.OpereName = r.ReadString()

                                    missing.Remove(localName)

                                Case "OpereJAN"
                                    Me.OpereJAN = r.ReadString()

                                    missing.Remove(localName)

                                Case "MyBank1"
                                    Me.MyBank1 = r.ReadString()

                                    missing.Remove(localName)

                                Case "MyBank2"
                                    Me.MyBank2 = r.ReadString()

                                    missing.Remove(localName)

                                Case "BluetoothPort"
                                    '## backward compatibility (not required)
                                    Me.BluetoothPort = r.ReadString()

                                ' NetConfig is also outside the missing list; without this element
                                ' the field keeps its previous value.
                                Case "NetConfig"
                                    val = r.ReadString()
                                    Me.NetConfig = ElreNix.DalbedexFuncClass.StrToL(val)

                            End Select
                        End While

                    Finally
                        ' Closing in Finally releases the reader even when an XmlException escapes
                        ' the loop.
                        r.Close()
                    End Try
                End Using

                '## detect missing configuration(s)
                If 0 < missing.Count Then
                    ' This runs after the reader is closed. The message lists the remaining names
                    ' joined by commas, so a file lacking only MyBank1 and MyBank2 reports
                    ' 未設定項目:MyBank1,MyBank2. Values read before this point stay assigned.
                    Throw New ApplicationException(String.Format("設定ファイルの形式が正しくありません。(未設定項目:{0})", String.Join(",", missing.ToArray)))        '## Throw
                End If
            End Using
        End If

        ' This line is reached only without an exception, so Success means every required element
        ' was present.
        Return retc
    End Function
End Class
End Namespace
