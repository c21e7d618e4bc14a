' Holds the row model for a list whose entries are typed by a processing kind, and computes the
' unit prices, tax and amounts of Uriage and Siire rows. Each row is an ItiranClass made of Nouka,
' Syohin, Uriage, Nyukin, Sikiri and Koza sub-objects, which ItiranClass.Init builds or resets.
' NoukaClass and SyohinClass are then filled from DataRow records through SetMember. The shared
' UriageClass methods form a recalculation chain. SetDate feeds SetZei; SetZei and SetZeiKubun
' dispatch to SetTanka_Utizei or SetTanka_Sotozei, which goes through SetTanka_Zeigaku; every path
' ends in SetKingaku, so Tanka, Hontai, Syohizei and Kingaku stay consistent after a change of
' date, rate, tax kind or unit price. Rounding is fixed for Uriage and follows the Nouka's Hasuu
' for Siire, and any result that fails an overflow check is shown as a warning and stored as 0.
Imports ElreNix.DalbedexFuncClass
Imports CsBill.CsBillFuncClass
Imports CsBill.CsBillCommonClass
Imports CsBill.CsBillZeiClass

Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

    '行追加クラス
    Partial Public Class ItiranClass
        ''' <summary>
        ''' Selects which sub-object the display properties read. Uriage and Siire share the Uriage
        ''' object, and Nyukin and Syukin share Nyukin. Every shared UriageClass method returns
        ''' without effect unless this is Uriage or Siire.
        ''' </summary>
        Public Kubun As ENUM_SYORI                  '区分
        Public ReadOnly Property DispMeisaiNo() As Short
            Get
                ' Only the Kouza kind has a detail number, taken from Koza; every other kind
                ' yields 0.
                Dim wRtn As Short = 0
                Select Case Kubun
                    Case ENUM_SYORI.Kouza
                        wRtn = Koza.MeisaiNo
                    Case Else
                End Select
                Return wRtn
            End Get
        End Property
        Public ReadOnly Property DispDate() As Date
            Get
                ' Starts at Date.MinValue, which is what unlisted kinds return. Each listed kind
                ' reads its date from the sub-object holding its data; for example, Sikiri uses
                ' its Syuryobi.
                Dim wRtn As Date = System.DateTime.MinValue
                Select Case Kubun
                    Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                        wRtn = Uriage.Hiduke
                    Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                        wRtn = Nyukin.Hiduke
                    Case ENUM_SYORI.Sikiri
                        wRtn = Sikiri.Syuryobi
                    Case ENUM_SYORI.Kouza
                        wRtn = Koza.Toriatukaibi
                End Select
                Return wRtn
            End Get
        End Property
        Public Tekiyo As String                     '摘要
        Public Kakunin As EnumKakunin               '確認区分
        ''' <summary>
        ''' These six sub-objects are Nothing until Init runs. DispDate, DispMeisaiNo, MemberCopy
        ''' and the UriageClass methods dereference them without checks.
        ''' </summary>
        Public Nouka As NoukaClass                  '農家
        Public Syohin As SyohinClass                '商品
        Public Uriage As UriageClass                '売上
        Public Nyukin As NyukinClass                '入金
        Public Sikiri As SikiriClass                '締め切り
        Public Koza As KozaClass                    '口座
        '初期化処理
        Public Sub Init(ByVal kub As ENUM_SYORI)
            ' Resets the row for kind kub. Sub-objects are created only on the first call and
            ' re-initialised in place afterwards, so a caller holding a reference to, say, Syohin
            ' keeps seeing the same object. Uriage receives the kind so that its Genkin default
            ' follows Uriage or Siire.
            Kubun = kub
            Tekiyo = ""
            Kakunin = EnumKakunin.Mi
            If Nouka Is Nothing = True Then
                Nouka = New NoukaClass
            Else
                Nouka.Init()
            End If
            If Syohin Is Nothing = True Then
                Syohin = New SyohinClass
            Else
                Syohin.Init()
            End If
            If Uriage Is Nothing = True Then
                Uriage = New UriageClass(Kubun)
            Else
                Uriage.Init(Kubun)
            End If
            If Nyukin Is Nothing = True Then
                Nyukin = New NyukinClass
            Else
                Nyukin.Init()
            End If
            If Sikiri Is Nothing = True Then
                Sikiri = New SikiriClass
            Else
                Sikiri.Init()
            End If
            If Koza Is Nothing = True Then
                Koza = New KozaClass
            Else
                Koza.Init()
            End If
        End Sub
        ''' <summary>
        ''' Builds a new ItiranClass and fills each sub-object from that sub-object's own
        ''' MemberCopy, so all six must be non-Nothing on the source row, which Init ensures.
        ''' </summary>
        Public Function MemberCopy() As ItiranClass
            Dim cls As ItiranClass

            cls = New ItiranClass
            With cls
                .Kubun = Kubun
                .Tekiyo = Tekiyo
                .Kakunin = Kakunin
                .Nouka = Nouka.MemberCopy()
                .Syohin = Syohin.MemberCopy()
                .Uriage = Uriage.MemberCopy()
                .Nyukin = Nyukin.MemberCopy()
                .Sikiri = Sikiri.MemberCopy()
                .Koza = Koza.MemberCopy()
            End With
            Return cls
        End Function
    End Class

    '農家クラス
    Public Class NoukaClass
        ''' <summary>
        ''' Holds one record loaded by SetMember. Each Name_ property turns the matching enum or
        ''' number into display text through a GetAlias_ helper.
        ''' </summary>
        Public Code As Integer                  '農家コード
        Public Name As String                   '農家名
        Public JAN As String                    'ＪＡＮ
        Public ReadOnly Property Name_HanbaiKazei() As String
            Get
                Return GetAlias_NoukaKazei(HanbaiKazei)
            End Get
        End Property
        Public HanbaiKazei As EnumNoukaKazei    '販売課税　0:課税,1:非課税
        Public ReadOnly Property Name_SiireKazei() As String
            Get
                Return GetAlias_NoukaKazei(SiireKazei)
            End Get
        End Property
        Public SiireKazei As EnumNoukaKazei     '仕入課税　0:課税,1:非課税
        Public ReadOnly Property Name_HanbaiTorihiki() As String
            Get
                Return GetAlias_Genkin(HanbaiTorihiki)
            End Get
        End Property
        Public HanbaiTorihiki As EnumGenkin     '販売取引　1:現金,0:掛け
        Public ReadOnly Property Name_SiireTorihiki() As String
            Get
                Return GetAlias_Genkin(SiireTorihiki)
            End Get
        End Property
        Public SiireTorihiki As EnumGenkin      '仕入取引　1:現金,0:掛け
        Public ReadOnly Property Name_KazeiDankai() As String
            Get
                Return GetAlias_KazeiDankai(KazeiDankai)
            End Get
        End Property
        Public KazeiDankai As EnumKazeiDankai   '課税段階 0:伝票 1:明細 
        Public ReadOnly Property Name_Hasuu() As String
            Get
                Return GetAlias_Hasuu(Hasuu)
            End Get
        End Property
        Public Hasuu As EnumHasuu               '端数処理 0:四捨五入 1:切上 2:切捨
        Public ReadOnly Property Name_Simebi() As String
            Get
                Dim sRtn As String = ""
                ' Only Simebi1 is shown. A value of 0 or less gives an empty string, 1 to 29 gives
                ' the day followed by 日 (15 gives "15日"), and 30 or more gives the month-end text,
                ' so 30 and 31 display alike.
                If Me.Simebi1 > 0 Then
                    If Me.Simebi1 < 30 Then
                        sRtn = Me.Simebi1.ToString() + "日"
                    Else
                        sRtn = "月末"
                    End If
                End If
                Return sRtn
            End Get
        End Property
        Public Simebi1 As Integer               '締日１
        Public Simebi2 As Integer               '締日２
        Public Simebi3 As Integer               '締日３
        Public Bunrui As String                 '分類名

        '設定値
        Sub New()
            Init()
        End Sub
        '初期化処理
        Public Sub Init()
            ' Clears the code and text fields and sets both Kazei fields to EnumNothing. The
            ' trading, rounding and closing-day defaults are copied from MyXMLData, so a row with
            ' no record still carries them.
            Me.Code = 0
            Me.Name = ""
            Me.JAN = ""
            Me.HanbaiKazei = EnumNothing
            Me.SiireKazei = EnumNothing
            Me.HanbaiTorihiki = MyXMLData.KubunHanbaiTorihiki
            Me.SiireTorihiki = MyXMLData.KubunSiireTorihiki
            Me.KazeiDankai = MyXMLData.KubunDankai
            Me.Hasuu = MyXMLData.KubunHasuu
            Me.Simebi1 = MyXMLData.KubunSimebi
            Me.Simebi2 = 0
            Me.Simebi3 = 0
            Me.Bunrui = ""
        End Sub
        ''' <summary>
        ''' Copies every field value into a fresh instance; the values set by the constructor's Init
        ''' are all overwritten.
        ''' </summary>
        Public Function MemberCopy() As NoukaClass
            Dim cls As NoukaClass

            cls = New NoukaClass
            With cls
                .Code = Me.Code
                .Name = Me.Name
                .JAN = Me.JAN
                .HanbaiKazei = Me.HanbaiKazei
                .SiireKazei = Me.SiireKazei
                .HanbaiTorihiki = Me.HanbaiTorihiki
                .SiireTorihiki = Me.SiireTorihiki
                .KazeiDankai = Me.KazeiDankai
                .Hasuu = Me.Hasuu
                .Simebi1 = Me.Simebi1
                .Simebi2 = Me.Simebi2
                .Simebi3 = Me.Simebi3
                .Bunrui = Me.Bunrui
            End With
            Return cls
        End Function
        Public Sub SetMember(ByVal drw As DataRow)
            ' Init runs first, so any DBNull column keeps its Init default and a Nothing row
            ' leaves the record fully reset. NID and 農家名 are read without a DBNull check, so the
            ' row must supply them. Each enum column is converted via Integer, then Short, before
            ' assignment.
            Me.Init()
            If drw Is Nothing = False Then
                Me.Code = CType(drw("NID"), Integer)
                Me.Name = RTrim(drw("農家名").ToString())
                If drw("JAN").Equals(System.DBNull.Value) = False Then Me.JAN = drw("JAN").ToString()
                If drw("販売課税").Equals(System.DBNull.Value) = False Then Me.HanbaiKazei = CShort(CType(drw("販売課税"), Integer))
                If drw("仕入れ課税").Equals(System.DBNull.Value) = False Then Me.SiireKazei = CShort(CType(drw("仕入れ課税"), Integer))
                If drw("販売取引").Equals(System.DBNull.Value) = False Then Me.HanbaiTorihiki = CShort(CType(drw("販売取引"), Integer))
                If drw("仕入れ取引").Equals(System.DBNull.Value) = False Then Me.SiireTorihiki = CShort(CType(drw("仕入れ取引"), Integer))
                If drw("課税段階").Equals(System.DBNull.Value) = False Then Me.KazeiDankai = CShort(CType(drw("課税段階"), Integer))
                If drw("端数処理").Equals(System.DBNull.Value) = False Then Me.Hasuu = CShort(CType(drw("端数処理"), Integer))
                If drw("締め日１").Equals(System.DBNull.Value) = False Then Me.Simebi1 = CType(drw("締め日１"), Integer)
                If drw("締め日２").Equals(System.DBNull.Value) = False Then Me.Simebi2 = CType(drw("締め日２"), Integer)
                If drw("締め日３").Equals(System.DBNull.Value) = False Then Me.Simebi3 = CType(drw("締め日３"), Integer)
                ' CName is read only when the row's table has that column; rows from queries
                ' without it leave Bunrui empty.
                If drw.Table.Columns.Contains("CName") = True Then
                    If drw("CName").Equals(System.DBNull.Value) = False Then Me.Bunrui = RTrim(drw("CName").ToString())
                End If
            End If
        End Sub

    End Class

    '商品クラス
    Public Class SyohinClass
        ''' <summary>
        ''' Kubun is preserved by SetMember across its internal Init, so a category set before
        ''' loading a record survives the load.
        ''' </summary>
        Public Kubun As EnumSyohin          '区分 0:肥料　1:農薬 2:家畜・畜産 3:その他
        Public Code As Integer              '商品コード
        Public Name As String               '商品名
        Public JAN As String                'ＪＡＮ
        Public KubunName As String          '商品種別
        Public Tani As String               '単位
        Public ReadOnly Property Name_ZeiKubun() As String
            Get
                Return GetAlias_SyohiZei(ZeiKubun)
            End Get
        End Property
        Public ZeiKubun As EnumSyohiZei     '消費税区分　0:内税　1:外税　2:非課税
        Public TankaSyuko As Decimal        '出庫単価
        Public TankaZaiko As Decimal        '在庫単価
        ''' <summary>
        ''' Default indexer giving the unit price for a processing kind: Uriage uses TankaSyuko,
        ''' Siire uses TankaZaiko, and any other kind gets 0. SetTanka reads it as
        ''' Syohin.Tanka(Kubun).
        ''' </summary>
        Default Public ReadOnly Property Tanka(ByVal kub As ENUM_SYORI) As Decimal
            Get
                Dim r As Decimal
                Select Case kub
                    Case ENUM_SYORI.Uriage
                        r = Me.TankaSyuko
                    Case ENUM_SYORI.Siire
                        r = Me.TankaZaiko
                    Case Else
                        r = 0
                End Select
                Return r
            End Get
        End Property
        Public Basyo As Integer             '場所コード
        Public Syubetu As Integer           '種別コード
        Public KamokuKasi As String         '貸方科目
        Public HojyoKasi As String          '貸方補助
        Public KamokuKari As String         '借方科目
        Public HojyoKari As String          '借方補助

        '設定値
        Sub New()
            Init()
        End Sub
        '初期化処理
        Public Sub Init()
            Me.Kubun = EnumSyohin.Hiryo
            Me.Code = 0
            Me.Name = ""
            Me.JAN = ""
            Me.KubunName = ""
            Me.Tani = ""
            ' ZeiKubun defaults to MyXMLData.KubunZei rather than to a fixed enum value.
            Me.ZeiKubun = MyXMLData.KubunZei
            Me.TankaSyuko = 0
            Me.TankaZaiko = 0
            Me.Basyo = 0
            Me.Syubetu = 0
            Me.KamokuKasi = ""
            Me.HojyoKasi = ""
            Me.KamokuKari = ""
            Me.HojyoKari = ""
        End Sub
        Public Function MemberCopy() As SyohinClass
            Dim cls As SyohinClass

            cls = New SyohinClass
            With cls
                .Kubun = Me.Kubun
                .Code = Me.Code
                .Name = Me.Name
                .JAN = Me.JAN
                .KubunName = Me.KubunName
                .Tani = Me.Tani
                .ZeiKubun = Me.ZeiKubun
                .TankaSyuko = Me.TankaSyuko
                .TankaZaiko = Me.TankaZaiko
                .Basyo = Me.Basyo
                .Syubetu = Me.Syubetu
                .KamokuKasi = Me.KamokuKasi
                .HojyoKasi = Me.HojyoKasi
                .KamokuKari = Me.KamokuKari
                .HojyoKari = Me.HojyoKari
            End With
            Return cls
        End Function
        Public Sub SetMember(ByVal drw As DataRow, ByVal skub As ENUM_SYORI)
            ' With a row, everything except Kubun is reset and reloaded. 商品コード, 商品名, 商品区分名 and
            ' 種別コード are read without a DBNull check; the other columns are read only when they are
            ' not DBNull.
            If drw Is Nothing = False Then
                Dim eNow As EnumSyohin
                eNow = Me.Kubun
                Me.Init()
                Me.Kubun = eNow
                Me.Code = CType(drw("商品コード"), Integer)
                Me.Name = RTrim(drw("商品名").ToString())
                If drw("商品ＪＡＮ").Equals(System.DBNull.Value) = False Then Me.JAN = drw("商品ＪＡＮ").ToString()
                Me.KubunName = RTrim(drw("商品区分名").ToString())
                If drw("単位").Equals(System.DBNull.Value) = False Then Me.Tani = RTrim(drw("単位").ToString())
                If drw("消費税区分").Equals(System.DBNull.Value) = False Then
                    Me.ZeiKubun = CShort(CType(drw("消費税区分"), Integer))
                    ' For the Uriage kind, any tax kind from the row other than UtiZei is replaced
                    ' by MyXMLData.KubunZei. A row holding UtiZei_Keigen therefore also gets that
                    ' default, since only UtiZei itself is kept. Other kinds keep the row's value.
                    If skub = ENUM_SYORI.Uriage Then
                        '売上の場合
                        If Me.ZeiKubun <> EnumSyohiZei.UtiZei Then Me.ZeiKubun = MyXMLData.KubunZei
                    End If
                End If
                If drw("出庫単価").Equals(System.DBNull.Value) = False Then Me.TankaSyuko = CType(drw("出庫単価"), Decimal)
                If drw("入庫単価").Equals(System.DBNull.Value) = False Then Me.TankaZaiko = CType(drw("入庫単価"), Decimal)
                If drw("場所コード").Equals(System.DBNull.Value) = False Then Me.Basyo = CType(drw("場所コード"), Integer)
                Me.Syubetu = CType(drw("種別コード"), Integer)
                If drw("出庫貸方科目").Equals(System.DBNull.Value) = False Then Me.KamokuKasi = drw("出庫貸方科目").ToString()
                If drw("出庫貸方補助").Equals(System.DBNull.Value) = False Then Me.HojyoKasi = drw("出庫貸方補助").ToString()
                If drw("入庫借方科目").Equals(System.DBNull.Value) = False Then Me.KamokuKari = drw("入庫借方科目").ToString()
                If drw("入庫借方補助").Equals(System.DBNull.Value) = False Then Me.HojyoKari = drw("入庫借方補助").ToString()
            Else
                ' With no row, Kubun, Name, Tani and ZeiKubun are saved across Init. Codes, prices
                ' and account fields return to their defaults while those four keep their values.
                Dim eNow As EnumSyohin = Me.Kubun
                Dim sn As String = Me.Name
                Dim st As String = Me.Tani
                Dim z As Short = Me.ZeiKubun
                Me.Init()
                Me.Kubun = eNow
                Me.Name = sn
                Me.Tani = st
                Me.ZeiKubun = z
            End If
        End Sub
    End Class

    '売上クラス
    Public Class UriageClass
        ''' <summary>
        ''' Holds the money figures of an Uriage or Siire row. As the shared methods below compute
        ''' them, Tanka is the tax-inclusive unit price, Hontai the tax-exclusive one and Syohizei
        ''' their difference. Kingaku is the whole-number line amount from Suryo times Tanka.
        ''' </summary>
        Public No As Integer                '通番
        Public Hiduke As Date               '日付
        Public KozaCode As Integer          '取引先コード
        Public KozaJAN As String            '取引先ＪＡＮ
        '
        Public Genkin As EnumGenkin         '現金区分　1:現金,0:掛け
        Public ReadOnly Property Name_Genkin() As String
            Get
                Return GetAlias_Genkin(Genkin)
            End Get
        End Property
        Public Zeiritu As Decimal           '消費税率
        Public Tanka As Decimal             '単価
        Public Suryo As Integer             '数量
        Public Kingaku As Integer           '金額
        Public Hontai As Decimal            '本体（税抜）                   
        Public Syohizei As Decimal          '消費税
        Public Denpyo As Integer            '伝票番号

        Sub New()
            ' The parameterless constructor passes EnumNothing, so Genkin falls to
            ' EnumGenkin.Genkin. MemberCopy uses it and then overwrites every field.
            Init(EnumNothing)
        End Sub
        Sub New(ByVal kub As ENUM_SYORI)
            Init(kub)
        End Sub
        '初期化処理
        Public Sub Init(ByVal kub As ENUM_SYORI)
            Me.No = 0

            ' Hiduke starts at SysDate(), and Zeiritu is looked up for that date right away, so a
            ' new row already has a rate matching its date.
            Me.Hiduke = SysDate()
            Me.KozaCode = 0
            Me.KozaJAN = ""
            ' Genkin follows the processing kind: Uriage and Siire take their defaults from
            ' MyXMLData, and any other kind gets EnumGenkin.Genkin.
            If kub = ENUM_SYORI.Uriage Then
                Me.Genkin = MyXMLData.KubunHanbaiTorihiki
            ElseIf kub = ENUM_SYORI.Siire Then
                Me.Genkin = MyXMLData.KubunSiireTorihiki
            Else
                Me.Genkin = EnumGenkin.Genkin
            End If
            Me.Zeiritu = FindZeiritu(datZei, Me.Hiduke, True)
            Me.Tanka = 0
            Me.Suryo = 0
            Me.Kingaku = 0
            Me.Hontai = 0
            Me.Syohizei = 0
            Me.Denpyo = 0
        End Sub
        Public Function MemberCopy() As UriageClass
            Dim cls As UriageClass

            cls = New UriageClass()
            With cls
                .No = Me.No
                .Hiduke = Me.Hiduke
                .KozaCode = Me.KozaCode
                .KozaJAN = Me.KozaJAN
                .Genkin = Me.Genkin
                .Zeiritu = Me.Zeiritu
                .Tanka = Me.Tanka
                .Suryo = Me.Suryo
                .Kingaku = Me.Kingaku
                .Hontai = Me.Hontai
                .Syohizei = Me.Syohizei
                .Denpyo = Me.Denpyo
            End With
            Return cls
        End Function

        '日付設定
        Public Shared Sub SetDate(ByVal cls As ItiranClass, ByVal d As Date)
            ' Recomputes only when the date actually changes. The new date is stored as given,
            ' even Date.MinValue, but the rate lookup then uses SysDate() instead. The rate is
            ' looked up for the row's tax kind, or for HiKazei when Syohin is Nothing. SetZei then
            ' recalculates prices only if that rate differs from the current one.
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                If cls.Uriage.Hiduke.Equals(d) = False Then
                    cls.Uriage.Hiduke = d
                    If d.Equals(Date.MinValue) Then d = SysDate()
                    Dim ez As CsBillCommonClass.EnumSyohiZei = CsBillCommonClass.EnumSyohiZei.HiKazei
                    If cls.Syohin Is Nothing = False Then
                        ez = cls.Syohin.ZeiKubun
                    End If
                    Dim z As Decimal = FindZeiritu(datZei, d, ez)
                    SetZei(cls, z)
                End If
            End If
        End Sub
        '税率設定
        Public Shared Sub SetZei(ByVal cls As ItiranClass, ByVal r As Decimal)
            ' Stores r and recomputes only when the rate changes. Tax-inclusive kinds keep Tanka
            ' and derive a new Hontai through SetTanka_Utizei. Tax-exclusive kinds keep Hontai and
            ' derive new tax and Tanka through SetTanka_Sotozei. HiKazei only stores the rate.
            ' Syohin must not be Nothing here.
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                If r.Equals(cls.Uriage.Zeiritu) = False Then
                    cls.Uriage.Zeiritu = r
                    Select Case cls.Syohin.ZeiKubun
                        Case CsBillCommonClass.EnumSyohiZei.UtiZei, CsBillCommonClass.EnumSyohiZei.UtiZei_Keigen
                            '内税の場合、単価を取り直す
                            UriageClass.SetTanka_Utizei(cls)
                        Case CsBillCommonClass.EnumSyohiZei.SotoZei, CsBillCommonClass.EnumSyohiZei.SotoZei_Keigen
                            '外税の場合
                            UriageClass.SetTanka_Sotozei(cls)
                        Case Else
                            '非課税の場合、なにもしない
                    End Select
                End If
            End If
        End Sub
        '消費税区分設定
        Public Shared Sub SetZeiKubun(ByVal cls As ItiranClass, ByVal eKub As CsBillCommonClass.EnumSyohiZei)
            ' A change of tax kind always reloads Zeiritu for the row date (SysDate() when the
            ' date is Date.MinValue) and stores it without the change test SetZei uses, then
            ' rederives the prices. HiKazei goes through SetTanka_Utizei, which sets Hontai equal
            ' to Tanka and the tax to 0.
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                If cls.Syohin.ZeiKubun.Equals(eKub) = False Then
                    cls.Syohin.ZeiKubun = eKub
                    Dim d As Date = SysDate()
                    If cls.Uriage.Hiduke.Equals(Date.MinValue) = False Then d = cls.Uriage.Hiduke
                    Dim r As Decimal = FindZeiritu(datZei, d, eKub)
                    cls.Uriage.Zeiritu = r
                    Select Case cls.Syohin.ZeiKubun
                        Case CsBillCommonClass.EnumSyohiZei.UtiZei, CsBillCommonClass.EnumSyohiZei.UtiZei_Keigen
                            '内税の場合、単価を取り直す
                            UriageClass.SetTanka_Utizei(cls)
                        Case CsBillCommonClass.EnumSyohiZei.SotoZei, CsBillCommonClass.EnumSyohiZei.SotoZei_Keigen
                            '外税の場合
                            UriageClass.SetTanka_Sotozei(cls)
                        Case CsBillCommonClass.EnumSyohiZei.HiKazei
                            UriageClass.SetTanka_Utizei(cls)
                        Case Else
                    End Select
                End If
            End If
        End Sub
        '単価設定
        Public Shared Sub SetTanka(ByVal cls As ItiranClass)
            ' Recomputes all figures from the product's master price tk. For tax-exclusive kinds,
            ' tk is the base and Tanka is tk plus tax; for other kinds, Tanka is tk as is. Hontai
            ' is tk except for tax-inclusive kinds, where the tax is removed. Syohizei is their
            ' difference, and SetKingaku then updates the amount.
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                Dim tk As Decimal = cls.Syohin.Tanka(cls.Kubun)
                Dim r As Decimal
                '内税込み単価設定
                r = 0
                Select Case cls.Syohin.ZeiKubun
                    Case CsBillCommonClass.EnumSyohiZei.SotoZei, CsBillCommonClass.EnumSyohiZei.SotoZei_Keigen
                        Dim wTan As Decimal
                        ' Worked example: tk 1000 at Zeiritu 10 gives 1000 * 110 / 100 = 1100.
                        ' Scaling by 10000 around NumericFix keeps four decimals. So tk 99.99999
                        ' gives 109.999989, which scales to 1099999.89, rounds down for Uriage to
                        ' 1099999 and comes back as 109.9999.
                        wTan = tk * ((100 + cls.Uriage.Zeiritu) / 100)
                        '小数点並び
                        Dim rtype As ElreNix.DalbedexFuncClass.LNumericFix
                        ' Uriage always rounds this figure down. Siire follows the Nouka's Hasuu,
                        ' and any value other than SisyaGonyu or Kiriage also rounds down.
                        If cls.Kubun = ENUM_SYORI.Uriage Then
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                        Else
                            Select Case cls.Nouka.Hasuu
                                Case CsBillCommonClass.EnumHasuu.SisyaGonyu
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.Round
                                Case CsBillCommonClass.EnumHasuu.Kiriage
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                                Case Else
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                            End Select
                        End If
                        r = ElreNix.DalbedexFuncClass.NumericFix(wTan * 10000, rtype) / 10000
                    Case Else
                        r = tk
                End Select
                ' When IsOverFlowDecimal flags the result, a warning is shown and the field is set
                ' to 0 instead of the computed value. Later steps still run using that 0.
                If CsBillFuncClass.IsOverFlowDecimal(r) = True Then
                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "(内税)単価が設定可能値を超過しました。設定できません。", "単価超過")
                    cls.Uriage.Tanka = 0
                Else
                    cls.Uriage.Tanka = r
                End If
                '本体価格
                r = 0
                Select Case cls.Syohin.ZeiKubun
                    Case CsBillCommonClass.EnumSyohiZei.UtiZei, CsBillCommonClass.EnumSyohiZei.UtiZei_Keigen
                        Dim wTan As Decimal
                        Dim rtype As ElreNix.DalbedexFuncClass.LNumericFix
                        ' Worked example: a tax-inclusive tk of 1100 at rate 10 gives 1100 / 1.1 =
                        ' 1000, so Hontai is 1000, Tanka 1100 and Syohizei 100.
                        wTan = tk / (1 + (cls.Uriage.Zeiritu / 100))
                        ' The base price is rounded opposite to the tax setting: Uriage rounds up,
                        ' and for Siire Kiriage rounds down while the default rounds up. Since
                        ' Syohizei is Tanka minus Hontai, the tax share then moves in the
                        ' direction the setting names.
                        If cls.Kubun = ENUM_SYORI.Uriage Then
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                        Else
                            Select Case cls.Nouka.Hasuu
                                Case CsBillCommonClass.EnumHasuu.SisyaGonyu
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.Round
                                Case CsBillCommonClass.EnumHasuu.Kiriage
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                                Case Else
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                            End Select
                        End If
                        r = ElreNix.DalbedexFuncClass.NumericFix(wTan * 10000, rtype) / 10000
                    Case Else
                        r = tk
                End Select
                If CsBillFuncClass.IsOverFlowDecimal(r) = True Then
                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "本体単価が設定可能値を超過しました。設定できません。", "本体単価超過")
                    cls.Uriage.Hontai = 0
                Else
                    cls.Uriage.Hontai = r
                End If
                '消費税
                r = cls.Uriage.Tanka - cls.Uriage.Hontai
                If CsBillFuncClass.IsOverFlowDecimal(r) = True Then
                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "消費税が設定可能値を超過しました。設定できません。", "消費税超過")
                    cls.Uriage.Syohizei = 0
                Else
                    cls.Uriage.Syohizei = r
                End If
                '金額再計算
                SetKingaku(cls)
            End If
        End Sub
        '単価設定(内税)
        Public Shared Sub SetTanka_Utizei(ByVal cls As ItiranClass)
            ' Keeps the current Uriage.Tanka and derives Hontai and Syohizei from it at the
            ' current Zeiritu. Tax-inclusive kinds strip the tax, and HiKazei takes Tanka as
            ' Hontai. Any other kind leaves r at 0, so Hontai becomes 0 and all of Tanka is stored
            ' as Syohizei.
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                Dim r As Decimal
                '本体価格
                r = 0
                Select Case cls.Syohin.ZeiKubun
                    Case CsBillCommonClass.EnumSyohiZei.UtiZei, CsBillCommonClass.EnumSyohiZei.UtiZei_Keigen
                        Dim wTan As Decimal
                        Dim rtype As ElreNix.DalbedexFuncClass.LNumericFix
                        ' Dividing by 100 + rate and then multiplying by 100 removes the tax; for
                        ' example, Tanka 1080 at rate 8 gives 1080 / 108 * 100 = 1000.
                        wTan = cls.Uriage.Tanka / (100 + cls.Uriage.Zeiritu) * 100
                        ' Within this method Kubun is Uriage or Siire, so this test gives Uriage
                        ' the same fixed rounding up as SetTanka, and Siire again uses the
                        ' inverted Hasuu mapping.
                        If Not cls.Kubun = ENUM_SYORI.Siire Then
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                        Else
                            Select Case cls.Nouka.Hasuu
                                Case CsBillCommonClass.EnumHasuu.SisyaGonyu
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.Round
                                Case CsBillCommonClass.EnumHasuu.Kiriage
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                                Case Else
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                            End Select
                        End If
                        r = ElreNix.DalbedexFuncClass.NumericFix(wTan * 10000, rtype) / 10000
                    Case CsBillCommonClass.EnumSyohiZei.HiKazei
                        r = cls.Uriage.Tanka
                End Select
                If CsBillFuncClass.IsOverFlowDecimal(r) = True Then
                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "本体単価が設定可能値を超過しました。設定できません。", "本体単価超過")
                    cls.Uriage.Hontai = 0
                Else
                    cls.Uriage.Hontai = r
                End If
                '消費税
                r = cls.Uriage.Tanka - cls.Uriage.Hontai
                If CsBillFuncClass.IsOverFlowDecimal(r) = True Then
                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "消費税が設定可能値を超過しました。設定できません。", "消費税超過")
                    cls.Uriage.Syohizei = 0
                Else
                    cls.Uriage.Syohizei = r
                End If
                '金額再計算
                SetKingaku(cls)
            End If
        End Sub
        '単価設定(外税)
        Public Shared Sub SetTanka_Sotozei(ByVal cls As ItiranClass)
            ' For tax-exclusive kinds, keeps Hontai and recomputes Syohizei as Hontai times the
            ' rate; other kinds keep their current Syohizei. SetTanka_Zeigaku then rebuilds Tanka
            ' and the amount.
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                Select Case cls.Syohin.ZeiKubun
                    Case CsBillCommonClass.EnumSyohiZei.SotoZei, CsBillCommonClass.EnumSyohiZei.SotoZei_Keigen
                        '消費税再計算
                        Dim wZei As Decimal
                        Dim rtype As ElreNix.DalbedexFuncClass.LNumericFix
                        ' Worked example: Hontai 1000 at rate 8 gives 80, so SetTanka_Zeigaku sets
                        ' Tanka to 1080. Hontai 333 at rate 10 gives 33.3, which four-decimal
                        ' rounding keeps as 33.3.
                        wZei = cls.Uriage.Hontai * cls.Uriage.Zeiritu / 100
                        '小数点並び
                        If cls.Kubun = ENUM_SYORI.Uriage Then
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                        Else
                            ' For Siire the tax follows Hasuu directly: SisyaGonyu rounds, Kiriage
                            ' rounds up and anything else rounds down. This is the same mapping
                            ' SetTanka uses for the tax-inclusive unit price.
                            Select Case cls.Nouka.Hasuu
                                Case CsBillCommonClass.EnumHasuu.SisyaGonyu
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.Round
                                Case CsBillCommonClass.EnumHasuu.Kiriage
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                                Case Else
                                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                            End Select
                        End If
                        Dim r As Decimal = ElreNix.DalbedexFuncClass.NumericFix(wZei * 10000, rtype) / 10000
                        If CsBillFuncClass.IsOverFlowDecimal(r) = True Then
                            ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "消費税が設定可能値を超過しました。設定できません。", "消費税超過")
                            cls.Uriage.Syohizei = 0
                        Else
                            cls.Uriage.Syohizei = r
                        End If
                End Select
                '単価を再計算
                SetTanka_Zeigaku(cls)
            End If
        End Sub
        ''' <summary>
        ''' Sets Tanka to Hontai plus Syohizei for tax-exclusive kinds only; other kinds keep their
        ''' Tanka. SetKingaku runs in every case, so the amount matches whatever Tanka now holds.
        ''' </summary>
        Public Shared Sub SetTanka_Zeigaku(ByVal cls As ItiranClass)
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                Select Case cls.Syohin.ZeiKubun
                    Case CsBillCommonClass.EnumSyohiZei.SotoZei, CsBillCommonClass.EnumSyohiZei.SotoZei_Keigen
                        Dim w As Decimal = cls.Uriage.Hontai + cls.Uriage.Syohizei
                        If CsBillFuncClass.IsOverFlowDecimal(w) = True Then
                            ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "(内税)単価が設定可能値を超過しました。設定できません。", "単価超過")
                            cls.Uriage.Tanka = 0
                        Else
                            cls.Uriage.Tanka = w
                        End If
                End Select
                '金額再計算（金額は表示のみ行う）
                SetKingaku(cls)
            End If

        End Sub
        '金額設定
        Public Shared Sub SetKingaku(ByVal cls As ItiranClass)
            If cls.Kubun = ENUM_SYORI.Uriage OrElse cls.Kubun = ENUM_SYORI.Siire Then
                ' Integer Suryo times Decimal Tanka is computed in Decimal. Worked example: Suryo
                ' 3 and Tanka 109.9999 give 329.9997, which rounds down to 329 for Uriage; for
                ' Siire with SisyaGonyu it would round to 330.
                Dim d As Decimal = CType(cls.Uriage.Suryo * cls.Uriage.Tanka, Decimal)
                '小数点並び(金額)
                Dim rtype As ElreNix.DalbedexFuncClass.LNumericFix
                If cls.Kubun = ENUM_SYORI.Uriage Then
                    rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                Else
                    Select Case cls.Nouka.Hasuu
                        Case CsBillCommonClass.EnumHasuu.SisyaGonyu
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.Round
                        Case CsBillCommonClass.EnumHasuu.Kiriage
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundUp
                        Case Else
                            rtype = ElreNix.DalbedexFuncClass.LNumericFix.RoundDown
                    End Select
                End If
                ' Unlike the unit prices, the amount is rounded to a whole number. It is then
                ' checked against the Integer range before conversion to Integer, and an
                ' out-of-range result is stored as 0 with a warning.
                Dim r As Decimal = ElreNix.DalbedexFuncClass.NumericFix(d, rtype)
                If CsBillFuncClass.IsOverFlowInt(r) = True Then
                    ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, "金額が設定可能値を超過しました。設定できません。", "金額超過")
                    cls.Uriage.Kingaku = 0
                Else
                    cls.Uriage.Kingaku = CType(r, Integer)
                End If
            End If
        End Sub
    End Class

    '入金額クラス
    Public Class NyukinClass
        ''' <summary>
        ''' Kubun is a Short initialised from EnumGenkin.Genkin rather than typed as the enum.
        ''' MemberCopy copies all six fields into a new instance.
        ''' </summary>
        Public No As Integer            '通番
        Public Hiduke As Date           '支払日付
        Public KozaCode As Integer      '取引先コード
        Public Kubun As Short           '区分 1:現金 0:手形
        Public Kingaku As Integer       '金額

        Public KozaName As String       '口座名

        '設定値
        Sub New()
            Init()
        End Sub
        '初期化処理
        Public Sub Init()
            Me.No = 0
            ' Hiduke starts at SysDate(), so DispDate for Nyukin and Syukin rows shows the current
            ' date until it is set.
            Me.Hiduke = SysDate()
            Me.KozaCode = 0
            Me.Kubun = EnumGenkin.Genkin
            Me.Kingaku = 0
            Me.KozaName = ""
        End Sub
        Public Function MemberCopy() As NyukinClass
            Dim cls As NyukinClass

            cls = New NyukinClass()
            With cls
                .No = Me.No
                .Hiduke = Me.Hiduke
                .KozaCode = Me.KozaCode
                .Kubun = Me.Kubun
                .Kingaku = Me.Kingaku
                .KozaName = Me.KozaName
            End With
            Return cls
        End Function
    End Class

    '締め切りクラス
    Partial Public Class SikiriClass
        Inherits SikiriDetailClass

        '設定値
        Sub New()
            ' The constructor runs this class's Init, so the base fields, Seikyu and Siharai all
            ' exist from the start.
            Init()
        End Sub
        '初期化処理
        Public Shadows Sub Init()
            ' Shadows rather than overrides the base Init. The base fields are reset first; Seikyu
            ' and Siharai are created on the first call and reset in place on later calls. A call
            ' through a SikiriDetailClass reference runs only the base Init and leaves these two
            ' untouched.
            MyBase.Init()
            If Seikyu Is Nothing = True Then
                Seikyu = New SikiriDetailClass
            Else
                Seikyu.Init()
            End If
            If Siharai Is Nothing = True Then
                Siharai = New SikiriDetailClass
            Else
                Siharai.Init()
            End If
        End Sub

    End Class

End Class
End Namespace
