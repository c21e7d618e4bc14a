' Holds the data classes and enums used by frmSikin. SikiriClass extends SikiriDetailClass with
' two nested details, Seikyu and Siharai. KozaClass holds one line of its own fields. Each class's
' constructor calls Init to reset the fields, and MemberCopy returns a new instance filled field
' by field. The Disp properties report an unset date, Date.MinValue, as DBNull or an empty string
' instead of a date.
Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

    Partial Public Class SikiriClass
        Inherits SikiriDetailClass

        ''' <summary>
        ''' The constructor leaves these Nothing, and MemberCopy calls MemberCopy on both, so each
        ''' must be assigned before a SikiriClass is copied.
        ''' </summary>
        Public Seikyu, Siharai As SikiriDetailClass

        ''' <summary>
        ''' Copies the inherited value fields and gives the copy its own Seikyu and Siharai
        ''' instances. Changing a detail of the copy therefore leaves this object's details
        ''' unchanged.
        ''' </summary>
        Public Function MemberCopy() As SikiriClass

            Dim work As SikiriClass = New SikiriClass

            With work
                .No = No
                .Kaisibi = Kaisibi
                .Syuryobi = Syuryobi
                .Zenkai = Zenkai
                .Nyukin = Nyukin
                .Kurikosi = Kurikosi
                .Uriage = Uriage
                .Syohizei = Syohizei
                .Konkai = Konkai
                .TorihikiKazei = TorihikiKazei
                .TorihikiKeigen = TorihikiKeigen
                .TorihikiHiKazei = TorihikiHiKazei
                .SyohizeiKazei = SyohizeiKazei
                .SyohizeiKeigen = SyohizeiKeigen
                .Seikyu = Seikyu.MemberCopy
                .Siharai = Siharai.MemberCopy
            End With

            Return work

        End Function

    End Class

    Public Class SikiriDetailClass

        Public No As Integer
        Public Kaisibi, Syuryobi As Date
        Public Zenkai, Nyukin, Kurikosi, Uriage As Integer
        Public Syohizei, Konkai As Integer
        Public TorihikiKazei, TorihikiKeigen, TorihikiHiKazei As Integer
        Public SyohizeiKazei, SyohizeiKeigen As Integer

        Sub New()

            Init()

        End Sub

        Public ReadOnly Property DispKaisibi() As Object
            Get
                ' Compares only the date part, so a Kaisibi at Date.MinValue with any time of day
                ' still yields DBNull.Value. Any other value is returned boxed as a Date.
                If Me.Kaisibi.Date.Equals(Date.MinValue.Date) Then
                    Return DBNull.Value
                Else
                    Return Me.Kaisibi
                End If
            End Get
        End Property

        Public ReadOnly Property DispSyuryobi() As Object
            Get
                If Me.Syuryobi.Date.Equals(Date.MinValue.Date) Then
                    Return DBNull.Value
                Else
                    Return Me.Syuryobi
                End If
            End Get
        End Property

        Public Sub Init()

            ' Assigning Nothing to an Integer gives 0 and to a Date gives Date.MinValue, which is
            ' the value the Disp properties treat as unset.
            No = Nothing
            Kaisibi = Nothing
            Syuryobi = Nothing
            Zenkai = Nothing
            Nyukin = Nothing
            Kurikosi = Nothing
            Uriage = Nothing
            Syohizei = Nothing
            Konkai = Nothing
            TorihikiKazei = Nothing
            TorihikiKeigen = Nothing
            TorihikiHiKazei = Nothing
            SyohizeiKazei = Nothing
            SyohizeiKeigen = Nothing

        End Sub

        Public Function MemberCopy() As SikiriDetailClass

            ' Every field is an Integer or a Date, both value types, so later assignments on the
            ' copy do not affect this instance.
            Dim work As SikiriDetailClass = New SikiriDetailClass

            With work
                .No = No
                .Kaisibi = Kaisibi
                .Syuryobi = Syuryobi
                .Zenkai = Zenkai
                .Nyukin = Nyukin
                .Kurikosi = Kurikosi
                .Uriage = Uriage
                .Syohizei = Syohizei
                .Konkai = Konkai
                .TorihikiKazei = TorihikiKazei
                .TorihikiKeigen = TorihikiKeigen
                .TorihikiHiKazei = TorihikiHiKazei
                .SyohizeiKazei = SyohizeiKazei
                .SyohizeiKeigen = SyohizeiKeigen
            End With

            Return work

        End Function

    End Class

    Public Class KozaClass

        Public No As Integer
        Public MeisaiNo As Short
        Public KozaCode As Integer
        Public KozaName, KozaJAN As String
        Public Bango, MeisaiKubun, Kisanbi, TorihikiKubun As String
        Public Toriatukaibi As Date
        Public Siharai, Azukari, Suryo, DenNo As Integer

        Sub New()

            Init()

        End Sub

        Public ReadOnly Property DispToriatukaibi() As String
            Get
                ' Unlike DispKaisibi, this compares the full value including time, so only exactly
                ' Date.MinValue gives an empty string. In the format string, "/" is the culture's
                ' date separator, not a literal slash.
                If Me.Toriatukaibi.Equals(Date.MinValue) Then
                    Return ""
                Else
                    Return Me.Toriatukaibi.ToString("yyyy/MM/dd")
                End If
            End Get
        End Property

        Public ReadOnly Property IsAzukari() As Boolean
            Get
                ' Any nonzero value counts, negatives included; for example, Azukari = -500 gives
                ' True.
                If Me.Azukari <> 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public ReadOnly Property IsSiharai() As Boolean
            Get
                ' Same rule as IsAzukari: Siharai = -1 gives True and 0 gives False.
                If Me.Siharai <> 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property

        Public Sub Init()

            No = Nothing
            MeisaiNo = Nothing
            KozaCode = Nothing
            ' Strings reset to empty rather than Nothing, so a new or reset instance holds no null
            ' strings.
            KozaName = ""
            KozaJAN = ""
            Bango = ""
            MeisaiKubun = ""
            Kisanbi = ""
            TorihikiKubun = ""
            Toriatukaibi = Nothing
            Siharai = Nothing
            Azukari = Nothing
            Suryo = Nothing
            DenNo = Nothing

        End Sub

        Public Function MemberCopy() As KozaClass

            ' String fields end up referring to the same immutable strings, and the remaining
            ' fields are value types, so reassigning a field on the copy leaves this instance as
            ' it was.
            Dim work As KozaClass = New KozaClass

            With work
                .No = No
                .MeisaiNo = MeisaiNo
                .KozaCode = KozaCode
                .KozaName = KozaName
                .KozaJAN = KozaJAN
                .Bango = Bango
                .MeisaiKubun = MeisaiKubun
                .Kisanbi = Kisanbi
                .TorihikiKubun = TorihikiKubun
                .Toriatukaibi = Toriatukaibi
                .Siharai = Siharai
                .Azukari = Azukari
                .Suryo = Suryo
                .DenNo = DenNo
            End With

            Return work

        End Function

    End Class

    Private Enum ENUM_BACKGROUND As Integer
        ''' <summary>
        ''' With no explicit values, the members number from 0 in declaration order, so None is the
        ''' default of an uninitialised ENUM_BACKGROUND variable.
        ''' </summary>
        <ElreNix.Alias("")> None
        <ElreNix.Alias("基本情報取得")> GetBaseData
        <ElreNix.Alias("一覧データ取得")> GetItiran
        <ElreNix.Alias("確認フラグ更新")> UpdateFlag
        <ElreNix.Alias("追加")> InsertData
        <ElreNix.Alias("修正")> UpdateData
        <ElreNix.Alias("一括削除チェック")> DeleteDataCheck
        <ElreNix.Alias("一括削除")> DeleteData
        <ElreNix.Alias("StockIO削除")> DeleteStockIO
        <ElreNix.Alias("StockIO更新")> UpdateStockIO
        <ElreNix.Alias("StockIO登録")> InsertStockIO
        <ElreNix.Alias("売上一括作成チェック")> CreateUriageCheck
        <ElreNix.Alias("仕入一括作成チェック")> CreateSiireCheck
        <ElreNix.Alias("売上一括作成")> CreateUriage
        <ElreNix.Alias("仕入一括作成")> CreateSiire
        <ElreNix.Alias("入金申込書印刷")> PrintUriage
        <ElreNix.Alias("払戻請求書印刷")> PrintSiire
        <ElreNix.Alias("仕切書印刷")> PrintSikiri
        <ElreNix.Alias("弥生CSV出力")> PutYayoi
    End Enum

    ''' <summary>
    ''' Targets of DataNouka and DataSyohin: each value is the number of the LTextBox it reads.
    ''' </summary>
    Private Enum ENUM_GETDATA As Integer
        ''' <summary>
        ''' The values are explicit and not consecutive, and none is 0, so a default ENUM_GETDATA
        ''' variable matches none of these names.
        ''' </summary>
        GetBaseData = 1
        InputUriage = 2
        SyohinUriage = 4
        InputNyukin = 10
        InputKouza = 13
        SyohinKouza = 15
    End Enum

    ''' <summary>
    ''' Declared Friend rather than Private, so it is visible outside frmSikin within the assembly.
    ''' Kaisi is 0 and Syuryo is 1.
    ''' </summary>
    Friend Enum ENUM_HANI As Integer
        Kaisi
        Syuryo
    End Enum

    Private Enum ENUM_KIRIKAE As Integer
        ''' <summary>
        ''' One is 0 and Four is 3, so these values are one below the ordinal the names spell.
        ''' </summary>
        <ElreNix.Alias("切替１")> One
        <ElreNix.Alias("切替２")> Two
        <ElreNix.Alias("切替３")> Three
        <ElreNix.Alias("切替４")> Four
    End Enum

    Private Enum ENUM_SEIKYUKUBUN As Integer
        ''' <summary>
        ''' Seikyu is 0 and Siharai is 1, matching declaration order.
        ''' </summary>
        <ElreNix.Alias("請求")> Seikyu
        <ElreNix.Alias("支払")> Siharai
    End Enum

    ''' <summary>
    ''' Public, unlike most of these enums. Each alias takes a second argument such as T01, but the
    ''' enum values themselves run 0 to 5 in declaration order; for example, Sikiri is 4 although
    ''' its code is T09.
    ''' </summary>
    Public Enum ENUM_SYORI As Integer
        <ElreNix.Alias("売上", "T01")> Uriage
        <ElreNix.Alias("入金", "T02")> Nyukin
        <ElreNix.Alias("仕入", "T10")> Siire
        <ElreNix.Alias("出金", "T11")> Syukin
        <ElreNix.Alias("仕切", "T09")> Sikiri
        <ElreNix.Alias("口座", "T04")> Kouza
    End Enum

End Class
End Namespace
