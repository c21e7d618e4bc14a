' Loads and saves two CsBill-specific settings, each a text value plus a print flag, in
' CsBill_only.exe.xml inside the directory given to the constructor. Write always replaces the
' file with a Settings element holding four child elements, with flags stored as numbers. Read
' accepts those same four element names. It returns NoData without touching any field when the
' file is absent, and throws ApplicationException when any element is missing. MemberCopy moves
' the setting values between instances but keeps each instance's own file path.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Xml
Imports System.IO
Imports System.Text
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Public Class CsBillXMLClass2

#Region " ■定数 "

    ''' <summary>設定ファイル名</summary>
    Private Shared ReadOnly pc_strConfigName As String = "CsBill_only.exe.xml"

    ''' <summary>UTF8エンコーダー / デコーダ </summary>
    Private Shared ReadOnly pc_encUTF8N As Encoding = New UTF8Encoding(False)

#End Region

#Region " ■列挙体 "

    ''' <summary>印字項目の印字フラグ列挙体</summary>
    Public Enum EnumPrintFlag As Short
        ''' <summary>
        ''' NoPrint and Print take the default values 0 and 1; these numbers are what Write stores
        ''' and what Read accepts back.
        ''' </summary>
        <ElreNix.Alias("印字しない")> NoPrint
        <ElreNix.Alias("印字する")> Print
    End Enum

#End Region

#Region " ■コンストラクタ "

    ''' <summary>コンストラクタ</summary>
    Public Sub New(ByVal strFilePath As String)
        ' Clear only initialises a path that is not set yet, so calling Clear later keeps the file
        ' name for Read and Write.
        Me.Clear()    'まずは初期化
        Me.p_strFileName = Path.Combine(strFilePath, CsBillXMLClass2.pc_strConfigName)    '設定ファイルへのフルパスを自動設定
    End Sub

#End Region

#Region " ■メンバー変数 "
    ''' <summary>
    ''' Set once by the constructor and used by both Read and Write; MemberCopy does not copy it.
    ''' </summary>
    Private p_strFileName As String    '設定ファイルへのフルパス

#End Region

#Region " ■パブリックプロパティ "

    ''' <summary>設定ファイル名</summary>
    Public ReadOnly Property ConfigName() As String
        Get
            Return CsBillXMLClass2.pc_strConfigName
        End Get
    End Property

    ''' <summary>設定ファイルへのフルパス</summary>
    Public ReadOnly Property ConfigFullName() As String
        Get
            Return Me.p_strFileName
        End Get
    End Property

#End Region

#Region " ■印字項目 "

    ''' <summary>[NO房陣株]印字有無</summary>
    Public NoHoujinPrintFlag As CsBillXMLClass2.EnumPrintFlag

    ''' <summary>[NO登録]印字有無</summary>
    Public NoTourokuPrintFlag As CsBillXMLClass2.EnumPrintFlag

#End Region

#Region " ■設定項目 "

    ''' <summary>[NO房陣株]</summary>
    Public NoHoujin As String

    ''' <summary>[NO登録]</summary>
    Public NoTouroku As String

#End Region

#Region " ■クリア "

    ''' <summary>
    ''' クリア
    ''' </summary>
    ''' <remarks>印字フラグ項目は初期値とする</remarks>
    Public Sub Clear()

        Me.NoHoujin = ""
        Me.NoHoujinPrintFlag = CsBillXMLClass2.EnumPrintFlag.NoPrint

        Me.NoTouroku = ""
        Me.NoTourokuPrintFlag = CsBillXMLClass2.EnumPrintFlag.NoPrint


        If Me.p_strFileName Is Nothing Then Me.p_strFileName = ""

    End Sub

#End Region

#Region " ■クラスコピー関数"

    ''' <summary>クラスコピー関数</summary>
    Public Sub MemberCopy(ByVal clsDest As CsBillXMLClass2)

        With clsDest

            Me.NoHoujin = .NoHoujin
            Me.NoHoujinPrintFlag = .NoHoujinPrintFlag

            Me.NoTouroku = .NoTouroku
            Me.NoTourokuPrintFlag = .NoTourokuPrintFlag


        End With

    End Sub

#End Region

#Region " ■書込み "

    ''' <summary>設定ファイルに書込み</summary>
    Public Sub Write()

        'ディレクトリ作成
        Dim dir_name As String = Path.GetDirectoryName(Me.p_strFileName)
        ' The directory is created when missing, because FileStream does not create directories
        ' and would otherwise throw DirectoryNotFoundException.
        If Not IO.Directory.Exists(dir_name) Then
            IO.Directory.CreateDirectory(dir_name)
        End If

        '存在しない場合でも新規作成で上書き書込み
        Using fs As New FileStream(Me.p_strFileName, FileMode.Create)
            ' FileMode.Create truncates an existing file. The encoding was built with False, so
            ' the file is UTF-8 without a byte order mark.
            Using xtw As New XmlTextWriter(fs, CsBillXMLClass2.pc_encUTF8N)
                Try
                    'インデントの設定
                    xtw.Formatting = Formatting.Indented
                    xtw.Indentation = 4

                    '"Settings"要素の書込み（他の要素をまとめる役割） 
                    xtw.WriteStartElement("Settings")

                    '各設定項目の書込み
                    xtw.WriteElementString("NoHoujin", Me.NoHoujin)
                    ' Flags are written as their Short number, so Print gives "1", the form Read
                    ' parses back through StrToL.
                    xtw.WriteElementString("NoHoujinPrintFlag", CShort(Me.NoHoujinPrintFlag).ToString)
                    xtw.WriteElementString("NoTouroku", Me.NoTouroku)
                    xtw.WriteElementString("NoTourokuPrintFlag", CShort(Me.NoTourokuPrintFlag).ToString)


                    '"Settings"要素の終了タグを書き込む 
                    xtw.WriteEndElement()

                    'XmlTextWriterが内部で保持しているデータをすべてファイルに書き込む
                    xtw.Flush()
                Finally
                    'XmlTextWriterを閉じる
                    xtw.Close()
                End Try
            End Using
        End Using

    End Sub

#End Region

#Region " ■読込み "

    ''' <summary>設定ファイルから読込み</summary>
    ''' <returns>RetCode.Success / NoData</returns>
    ''' <remarks>設定ファイルが存在しない場合はNoData</remarks>
    Public Function Read() As ElreNix.DalbedexFuncClass.RetCode

        ' Each expected element name is removed when met, so whatever remains after the loop names
        ' the missing items. A repeated element simply overwrites the earlier value, and removing
        ' a name twice does nothing.
        Dim not_read_list As New List(Of String)(New String() { _
            "NoHoujin", "NoHoujinPrintFlag", _
            "NoTouroku", "NoTourokuPrintFlag" _
            })    '未読込みデータリスト

        'ファイルの存在チェック
        If Not File.Exists(Me.p_strFileName) Then Return RetCode.NoData

        '列挙体型取得
        Dim PrintFlag_type As Type = GetType(CsBillXMLClass2.EnumPrintFlag)

        Using fs As New FileStream(Me.p_strFileName, FileMode.Open, FileAccess.Read)
            Using xtr As New XmlTextReader(fs)
                Try
                    '外部リソースを解決しない
                    xtr.XmlResolver = Nothing

                    '空白を読み飛ばす
                    xtr.WhitespaceHandling = WhitespaceHandling.None

                    Dim node_name As String
                    Dim i_val As Short

                    ' Elements are matched by local name at any depth, so their position under
                    ' Settings is not checked. ReadString returns the element's text, or an empty
                    ' string for an empty element.
                    Do While xtr.Read()
                        '要素ノードか調べる
                        If xtr.NodeType = XmlNodeType.Element Then
                            node_name = xtr.LocalName
                            Select Case node_name

                                Case "NoHoujin" : Me.NoHoujin = xtr.ReadString() : not_read_list.Remove(node_name)
                                Case "NoHoujinPrintFlag"
                                    i_val = CShort(StrToL(xtr.ReadString()))
                                    ' i_val is a Short because Enum.IsDefined requires a value of
                                    ' the enum's underlying type. An undefined number such as 5
                                    ' leaves the flag at its previous value, yet the name still
                                    ' counts as read, so no exception follows.
                                    If [Enum].IsDefined(PrintFlag_type, i_val) Then Me.NoHoujinPrintFlag = CType(i_val, CsBillXMLClass2.EnumPrintFlag)
                                    not_read_list.Remove(node_name)
                                Case "NoTouroku" : Me.NoTouroku = xtr.ReadString() : not_read_list.Remove(node_name)
                                Case "NoTourokuPrintFlag"
                                    i_val = CShort(StrToL(xtr.ReadString()))
                                    If [Enum].IsDefined(PrintFlag_type, i_val) Then Me.NoTourokuPrintFlag = CType(i_val, CsBillXMLClass2.EnumPrintFlag)
                                    not_read_list.Remove(node_name)

                            End Select
                        End If
                    Loop
                Finally
                    'XmlTextReaderを閉じる
                    xtr.Close()
                End Try
            End Using

            '未読込みデータがある？
            If 0 < not_read_list.Count Then
                ' Values read before this point are already stored in the fields, so a partly
                ' valid file still changes them. The message lists the missing names joined by
                ' commas, such as NoTouroku,NoTourokuPrintFlag.
                Throw New ApplicationException(String.Format("CsBill固有設定ファイルの形式が正しくありません。(未設定項目:{0})", String.Join(",", not_read_list.ToArray())))    '例外をスロー
            End If

        End Using

        Return RetCode.Success

    End Function

#End Region

End Class
End Namespace
