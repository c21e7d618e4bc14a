' Holds one detail row of a bill, with its raw values and tax class, plus read-only Disp
' properties that format them for the printed slip. What each Disp property shows depends on
' Kubun. Quantity, unit price and the tax mark appear only on rows with Kubun 4, and the amount is
' hidden for Kubun 1 or below. Clear, called by the constructor, resets the row and stores
' DBNull.Value in Hiduke.
Option Strict On
Option Explicit On
Option Infer Off

Namespace CsBill
''' <summary>
''' 「請求書」の明細データクラスレイアウト
''' </summary>
Public Class CsBillSikiriDataMeisai

    ''' <summary>行NO.</summary>
    Public Gyono As Integer

    '------------------
    ' TB_請求明細
    '------------------
    ''' <summary>区分</summary>
    Public Kubun As Short
    ''' <summary>日付</summary>
    Public Hiduke As Object
    ''' <summary>品名</summary>
    Public SyohinName As String
    ''' <summary>数量(Kubun=4の明細の単価の単位)</summary>
    Public Suryo As Integer
    ''' <summary>単価(Kubun=4の明細の単価)</summary>
    Public Tanka As Decimal
    ''' <summary>金額</summary>
    Public Kingaku As Integer
    ''' <summary>摘要</summary>
    Public Tekiyo As String

    ''' <summary>単位</summary>
    Public Tani As String

    '------------------
    ' TB_品目_S運賃
    '------------------

    ''' <summary>品目_S運賃の消費税課税区分</summary>
    Public ZeiKubun As Short?

    '-----------------------------
    ' 伝票の為だけの表示用プロパティー
    '-----------------------------
    Public ReadOnly Property DispHiduke() As String
        Get
            ' Equals is called on Hiduke, so it must hold DBNull.Value or a value CDate accepts,
            ' never Nothing; Clear therefore stores DBNull.Value. The / in the pattern becomes the
            ' current culture's date separator.
            If Me.Hiduke.Equals(DBNull.Value) Then
                Return ""
            Else
                Return CDate(Me.Hiduke).ToString("MM/dd")
            End If
        End Get
    End Property
    Public ReadOnly Property DispHidukeAll() As String
        Get
            If Me.Hiduke.Equals(DBNull.Value) Then
                Return ""
            Else
                Return CDate(Me.Hiduke).ToString("yyyy/MM/dd")
            End If
        End Get
    End Property
    Public ReadOnly Property DispSuryo() As String
        Get
            If Me.Kubun = 4 OrElse Me.Kubun = 4 Then
                Return Me.Suryo.ToString("#,##0")
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property DispTanka() As String
        Get
            If Me.Kubun = 4 OrElse Me.Kubun = 4 Then
                ' Whole prices print without decimals, so 1500 gives "1,500"; any fraction prints
                ' with four places, so 12.5 gives "12.5000".
                If Me.Tanka = Math.Floor(Me.Tanka) Then
                    Return Me.Tanka.ToString("#,##0")
                Else
                    Return Me.Tanka.ToString("#,##0.0000")
                End If
            Else
                Return ""
            End If
        End Get
    End Property
    Public ReadOnly Property DispKingaku() As String
        Get
            ' Rows with Kubun 1 or below show no amount. Others show Kingaku with thousands
            ' separators, so -3000 gives "-3,000".
            If Me.Kubun <= 1 OrElse Me.Kubun <= 1 Then
                Return ""
            Else
                Return Me.Kingaku.ToString("#,##0")
            End If
        End Get
    End Property

    Public ReadOnly Property DispKeigen() As String
        Get
            If (Me.Kubun = 4 OrElse Me.Kubun = 4) Then

                ' The mark is * only when ZeiKubun is 3 or 4. A missing ZeiKubun or any other
                ' value yields a single space, not an empty string.
                If (Me.ZeiKubun.HasValue = True) Then

                    Select Case (Me.ZeiKubun.Value)
                        Case 3 'EnumZeiKazeiKubun.NormalShouhiZei
                            Return "*"
                        Case 4 'EnumZeiKazeiKubun.KeigenShouhiZei
                            Return "*"
                        Case Else
                            Return " "
                    End Select

                Else
                    Return " "
                End If
            Else
                Return " "

            End If
        End Get

    End Property


    ''' <summary>コンストラクタ</summary>
    Public Sub New()
        Me.Clear()
    End Sub

    ''' <summary>クリア関数</summary>
    Public Sub Clear()

        Me.Gyono = 0

        Me.Kubun = 0
        Me.Hiduke = System.DBNull.Value
        Me.SyohinName = ""
        Me.Suryo = 0
        Me.Tanka = 0
        Me.Kingaku = 0
        Me.Tekiyo = ""
        Me.Tani = ""

        Me.ZeiKubun = Nothing
    End Sub

End Class
End Namespace
