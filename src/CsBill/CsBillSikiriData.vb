' Holds one customer's bill for a closing period: billing totals, sales and purchase totals, tax
' settings, delivery-address and own-company text, and the list of detail rows. The read-only
' Name, KinGaku and Disp properties turn those raw fields into print text without changing them.
' New and Clear put every field into a blank state, taking the tax-stage, rounding and bank
' defaults from CsBillCommonClass.MyXMLData. MemberCopy then fills an instance from another one,
' relying on the detail list that Clear creates on construction.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Math
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
''' <summary>
''' 「請求書」のデータクラスレイアウト
''' </summary>
Public Class CsBillSikiriData

    ''' <summary>顧客コード</summary>
    Public No As Integer

    ''' <summary>今回締日</summary>
    Public Syuryobi As DateTime

    ''' <summary>[請求額]前回請求額</summary>
    Public SikiriZenkai As Integer

    ''' <summary>[請求額]消費税</summary>
    Public SikiriSyohizei As Integer
    ''' <summary>[請求額]消費税(標準分)</summary>
    Public SikiriSyohizeiNormal As Integer
    ''' <summary>[請求額]消費税(軽減分)</summary>
    Public SikiriSyohizeiKeigen As Integer

    ''' <summary>[請求額]今回請求額</summary>
    Public SikiriKonkai As Integer

    ''' <summary>[売上額]前回請求額</summary>
    Public SeikyuZenkai As Integer
    ''' <summary>[売上額]入金額</summary>
    Public SeikyuNyukin As Integer
    ''' <summary>[売上額]繰越額</summary>
    Public SeikyuKurikosi As Integer
    ''' <summary>[売上額]売上額</summary>
    Public SeikyuUriage As Integer
    ''' <summary>[売上額]消費税額</summary>
    Public SeikyuSyohizei As Integer
    ''' <summary>[売上額]消費税額(標準分)</summary>
    Public SeikyuSyohizeiNormal As Integer
    ''' <summary>[売上額]消費税額(軽減分)</summary>
    Public SeikyuSyohizeiKeigen As Integer
    ''' <summary>[売上額]今回請求額</summary>
    Public SeikyuKonkai As Integer


    ''' <summary>[支払額]前回支払額</summary>
    Public SiharaiZenkai As Integer
    ''' <summary>[支払額]支払額</summary>
    Public SiharaiNyukin As Integer
    ''' <summary>[支払額]繰越額</summary>
    Public SiharaiKurikosi As Integer
    ''' <summary>[支払額]仕入額</summary>
    Public SiharaiUriage As Integer
    ''' <summary>[支払額]消費税額</summary>
    Public SiharaiSyohizei As Integer
    ''' <summary>[支払額]消費税額(標準分)</summary>
    Public SiharaiSyohizeiNormal As Integer
    ''' <summary>[支払額]消費税額(軽減分)</summary>
    Public SiharaiSyohizeiKeigen As Integer
    ''' <summary>[支払額]今回支払額</summary>
    Public SiharaiKonkai As Integer


    ''' <summary>課税段階区分</summary>
    Public KazeiDankai As CsBillCommonClass.EnumKazeiDankai
    ''' <summary>端数処理区分</summary>
    Public Hasuu As CsBillCommonClass.EnumHasuu
    ''' <summary>消費税率</summary>
    Public Zeiritu As Decimal

    '2014/03/31 標準税率対応 ADD ------------------------------------------------------------->>>>
    ''' <summary>消費税率(軽減税率)</summary>
    Public ZeirituKeigen As Decimal
    '2014/03/31 標準税率対応 ADD -------------------------------------------------------------<<<<


    '2014/11/19 標準版にコピー ------------------------------------------------------------------>>>>
    ''' <summary>納品書用雇用者コード</summary>
    Public NoukaCode As Integer
    ''' <summary>納品書用納品先名称</summary>
    Public NoukaName As String
    ''' <summary>納品書用納品先郵便番号</summary>
    Public NoukaYubin As String
    ''' <summary>納品書用納品先住所１</summary>
    Public NoukaJyusyo1 As String
    ''' <summary>納品書用納品先住所２</summary>
    Public NoukaJyusyo2 As String
    '2014/11/19 標準版にコピー ------------------------------------------------------------------<<<<



    ''' <summary>自社名称</summary>
    Public MyName As String
    ''' <summary>自社郵便番号</summary>
    Public MyYubin As String
    ''' <summary>自社住所１</summary>
    Public MyJyusyo1 As String
    ''' <summary>自社住所２</summary>
    Public MyJyusyo2 As String
    ''' <summary>自社住所３</summary>
    Public MyJyusyo3 As String
    ''' <summary>自社電話番号</summary>
    Public MyTel As String
    ''' <summary>自社FAX番号</summary>
    Public MyFax As String
    ''' <summary>自社振込先１</summary>
    Public MyGinko1 As String
    ''' <summary>自社振込先２</summary>
    Public MyGinko2 As String

    ''' <summary>[請求額]前回</summary>
    Public ReadOnly Property ZenkaiName() As String
        Get
            ' The sign of SikiriZenkai picks the label: a negative balance reads 支払 and zero or
            ' more reads 請求, so a zero balance is labelled as a bill; ZenkaiKinGaku supplies the
            ' matching unsigned amount.
            If Me.SikiriZenkai < 0 Then
                Return "支払"
            Else
                Return "請求"
            End If
        End Get
    End Property
    ''' <summary>[請求額]今回</summary>
    Public ReadOnly Property KonkaiName() As String
        Get
            ' Same sign rule as ZenkaiName, applied to SikiriKonkai and paired with KonkaiKinGaku.
            If Me.SikiriKonkai < 0 Then
                Return "支払"
            Else
                Return "請求"
            End If
        End Get
    End Property

    ''' <summary>[請求額]前回金額</summary>
    Public ReadOnly Property ZenkaiKinGaku() As Integer
        Get
            ' The sign is dropped because ZenkaiName already carries it: SikiriZenkai = -1200
            ' prints as 支払 with 1200. Math.Abs throws OverflowException for Integer.MinValue.
            Return System.Math.Abs(Me.SikiriZenkai)
        End Get
    End Property
    ''' <summary>[請求額]今回金額</summary>
    Public ReadOnly Property KonkaiKinGaku() As Integer
        Get
            Return System.Math.Abs(Me.SikiriKonkai)
        End Get
    End Property

    ''' <summary>締年月日表示名</summary>
    Public ReadOnly Property DispSime() As String
        Get
            Dim ret As String
            ' Days 30 and 31 both print as month end, so a period closing on the 30th of a 31-day
            ' month also shows 末; any other day prints in full. {1,2} and {2,2} right-align month
            ' and day in two characters, so month 3 day 5 gives " 3月 5日". A cleared instance
            ' (DateTime.MinValue) prints year 0001, month 1, day 1.
            If Me.Syuryobi.Day >= 30 Then
                ret = String.Format("{0:0000}年{1,2}月 末", Me.Syuryobi.Year, Me.Syuryobi.Month)
            Else
                ret = String.Format("{0:0000}年{1,2}月{2,2}日", Me.Syuryobi.Year, Me.Syuryobi.Month, Me.Syuryobi.Day)
            End If
            Return ret
        End Get
    End Property

    ''' <summary>課税区分表示名</summary>
    Public ReadOnly Property DispDankai() As String
        Get

            Dim ret As String = ""

            ' Meisai and Denpyo share the label 伝票課税 and only Sime gives 請求時課税; any other
            ' KazeiDankai value leaves ret empty.
            Select Case Me.KazeiDankai
                Case CsBillCommonClass.EnumKazeiDankai.Meisai, CsBillCommonClass.EnumKazeiDankai.Denpyo
                    ret = "伝票課税"
                Case CsBillCommonClass.EnumKazeiDankai.Sime
                    ret = "請求時課税"
            End Select

            Return ret

        End Get
    End Property
    ''' <summary>端数処理区分</summary>
    Public ReadOnly Property DispHasuu() As String
        Get
            ' The label comes from CsBillFuncClass.GetAlias, given the EnumHasuu type and the
            ' current Hasuu value.
            Return CsBillFuncClass.GetAlias(GetType(CsBillCommonClass.EnumHasuu), Me.Hasuu)
        End Get
    End Property
    ''' <summary>消費税率</summary>
    Public ReadOnly Property DispZeiritu() As String
        Get
            Dim ret As String
            ' A whole-number rate prints without decimals, so 10 gives "10%". Otherwise one
            ' decimal place is kept, so 8.5 gives "8.5%" and 8.44 gives "8.4%".
            If Me.Zeiritu = System.Math.Floor(Me.Zeiritu) Then
                ret = Me.Zeiritu.ToString("0") + "%"
            Else
                ret = Me.Zeiritu.ToString("0.0") + "%"
            End If
            Return ret
        End Get
    End Property

    '2014/03/31 標準税率対応 ADD ------------------------------------------------------------->>>>
    ''' <summary>消費税率(軽減税率)</summary>
    Public ReadOnly Property DispZeirituKeigen() As String

        Get
            Dim ret As String
            ' Same formatting rule as DispZeiritu, applied to the reduced rate; a cleared instance
            ' shows "0%".
            If Me.ZeirituKeigen = System.Math.Floor(Me.ZeirituKeigen) Then
                ret = Me.ZeirituKeigen.ToString("0") + "%"
            Else
                ret = Me.ZeirituKeigen.ToString("0.0") + "%"
            End If
            Return ret
        End Get
    End Property
    '2014/03/31 標準税率対応 ADD -------------------------------------------------------------<<<<

    ''' <summary>明細データ</summary>
    Public Meisai As List(Of CsBillSikiriDataMeisai)

    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        ' Clear is what allocates the Meisai list, so every other member may assume it is non-null
        ' after construction.
        Me.Clear()
    End Sub

    ''' <summary>データクリア</summary>
    Public Sub Clear()

        Me.No = 0
        ' DateTime.MinValue marks an unset closing date; DispSime still formats it rather than
        ' returning blank.
        Me.Syuryobi = DateTime.MinValue

        Me.SikiriZenkai = 0
        Me.SikiriSyohizei = 0
        Me.SikiriSyohizeiNormal = 0
        Me.SikiriSyohizeiKeigen = 0
        Me.SikiriKonkai = 0

        Me.SeikyuZenkai = 0
        Me.SeikyuNyukin = 0
        Me.SeikyuKurikosi = 0
        Me.SeikyuUriage = 0
        Me.SeikyuSyohizei = 0
        Me.SeikyuSyohizeiNormal = 0
        Me.SeikyuSyohizeiKeigen = 0
        Me.SeikyuKonkai = 0

        Me.SiharaiZenkai = 0
        Me.SiharaiNyukin = 0
        Me.SiharaiKurikosi = 0
        Me.SiharaiUriage = 0
        Me.SiharaiSyohizei = 0
        Me.SiharaiSyohizeiNormal = 0
        Me.SiharaiSyohizeiKeigen = 0
        Me.SiharaiKonkai = 0

        ' These defaults are read from CsBillCommonClass.MyXMLData at the moment Clear runs, so a
        ' cleared instance follows the current settings. Zeiritu and ZeirituKeigen, by contrast,
        ' fall back to 0.
        Me.KazeiDankai = CsBillCommonClass.MyXMLData.KubunDankai
        Me.Hasuu = CsBillCommonClass.MyXMLData.KubunHasuu
        Me.Zeiritu = 0

        '2014/03/31 標準税率対応 ADD ------------------------------------------------------------->>>>
        Me.ZeirituKeigen = 0
        '2014/03/31 標準税率対応 ADD -------------------------------------------------------------<<<<


        '2014/11/19 標準版にコピー ------------------------------------------------------------------>>>>
        Me.NoukaCode = 0
        Me.NoukaName = ""
        Me.NoukaYubin = ""
        Me.NoukaJyusyo1 = ""
        Me.NoukaJyusyo2 = ""
        '2014/11/19 標準版にコピー ------------------------------------------------------------------<<<<


        Me.MyName = ""
        Me.MyYubin = ""
        Me.MyJyusyo1 = ""
        Me.MyJyusyo2 = ""
        Me.MyJyusyo3 = ""
        Me.MyTel = ""
        Me.MyFax = ""
        ' The bank lines come from the shared settings instead of being blanked like the other
        ' own-company fields.
        Me.MyGinko1 = CsBillCommonClass.MyXMLData.MyBank1
        Me.MyGinko2 = CsBillCommonClass.MyXMLData.MyBank2

        ' An existing list is emptied in place rather than replaced, so any code holding the same
        ' list object also sees it emptied.
        If Me.Meisai Is Nothing Then
            Me.Meisai = New List(Of CsBillSikiriDataMeisai)
        Else
            Me.Meisai.Clear()
        End If

    End Sub

    ''' <summary>クラスコピー関数</summary>
    Public Sub MemberCopy(ByVal dest As CsBillSikiriData)

        ' Data flows from the argument into this instance: every scalar and string field of dest
        ' overwrites the matching field of Me.
        With dest
            Me.No = .No
            Me.Syuryobi = .Syuryobi

            Me.SikiriZenkai = .SikiriZenkai
            Me.SikiriSyohizei = .SikiriSyohizei
            Me.SikiriSyohizeiNormal = .SikiriSyohizeiNormal
            Me.SikiriSyohizeiKeigen = .SikiriSyohizeiKeigen
            Me.SikiriKonkai = .SikiriKonkai

            Me.SeikyuZenkai = .SeikyuZenkai
            Me.SeikyuNyukin = .SeikyuNyukin
            Me.SeikyuKurikosi = .SeikyuKurikosi
            Me.SeikyuUriage = .SeikyuUriage
            Me.SeikyuSyohizei = .SeikyuSyohizei
            Me.SeikyuSyohizeiNormal = .SeikyuSyohizeiNormal
            Me.SeikyuSyohizeiKeigen = .SeikyuSyohizeiKeigen
            Me.SeikyuKonkai = .SeikyuKonkai

            Me.SiharaiZenkai = .SiharaiZenkai
            Me.SiharaiNyukin = .SiharaiNyukin
            Me.SiharaiKurikosi = .SiharaiKurikosi
            Me.SiharaiUriage = .SiharaiUriage
            Me.SiharaiSyohizei = .SiharaiSyohizei
            Me.SiharaiSyohizeiNormal = .SiharaiSyohizeiNormal
            Me.SiharaiSyohizeiKeigen = .SiharaiSyohizeiKeigen
            Me.SiharaiKonkai = .SiharaiKonkai

            Me.KazeiDankai = .KazeiDankai
            Me.Hasuu = .Hasuu
            Me.Zeiritu = .Zeiritu

            '2014/03/31 標準税率対応 ADD ------------------------------------------------------------->>>>
            Me.ZeirituKeigen = .ZeirituKeigen
            '2014/03/31 標準税率対応 ADD -------------------------------------------------------------<<<<
            '2014/11/19 標準版にコピー ------------------------------------------------------------------>>>>
            Me.NoukaCode = .NoukaCode
            Me.NoukaName = .NoukaName
            Me.NoukaYubin = .NoukaYubin
            Me.NoukaJyusyo1 = .NoukaJyusyo1
            Me.NoukaJyusyo2 = .NoukaJyusyo2
            '2014/11/19 標準版にコピー ------------------------------------------------------------------<<<<

            Me.MyName = .MyName
            Me.MyYubin = .MyYubin
            Me.MyJyusyo1 = .MyJyusyo1
            Me.MyJyusyo2 = .MyJyusyo2
            Me.MyJyusyo3 = .MyJyusyo3
            Me.MyTel = .MyTel
            Me.MyFax = .MyFax
            Me.MyGinko1 = .MyGinko1
            Me.MyGinko2 = .MyGinko2

            ' The row list is not replaced but emptied and refilled with the argument's row
            ' objects. Both instances then hold the same CsBillSikiriDataMeisai objects, so a
            ' change to one row shows in both. Me.Meisai is non-null here because the
            ' constructor's Clear created it.
            Me.Meisai.Clear()
            Me.Meisai.AddRange(.Meisai)

        End With

    End Sub


End Class
End Namespace
