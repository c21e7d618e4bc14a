' Holds the shared enumerations, whose Alias attributes carry display text, and the shared
' configuration objects that the printing code reads. MyXMLData must be assigned before
' GetDataBlockID or any print call runs, because those members dereference it directly without a
' Nothing check.
Imports ElreNix
Imports ElreNix.DalbedexFuncClass

Imports System.Runtime
Imports System.Xml.Serialization

Namespace CsBill
Public Class CsBillCommonClass

#Region "ENUM"
    Public Enum EnumNetConfig As Integer
        <[Alias]("LAN")> LAN = 1
        <[Alias]("Bluetooth")> Bluetooth = 2
        <[Alias]("LAN+Bluetooth")> All = 3
    End Enum

    ''' <summary>
    '''現金/掛け区分
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum EnumGenkin As Short
        <[Alias]("現金")> Genkin = 0
        <[Alias]("掛け")> Kake = 1
    End Enum

    Public Enum DenpyoPrintKubun
        <AliasAttribute("", "不明")> None = 0
        <AliasAttribute("入金申込書", "売上")> Nyukin = 1
        <AliasAttribute("払戻請求書", "仕入")> Syukin = 2
    End Enum

    ''' <summary>
    ''' 入金書式パターン
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum DenpyoPrintPatternN
        <[Alias]("JAバンク用紙")> One = 0
    End Enum

    ''' <summary>
    ''' 出金書式パターン
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum DenpyoPrintPatternS
        <[Alias]("JAバンク用紙")> One = 0
    End Enum

#End Region
#Region "XMLMember"

    ''' <summary>
    ''' プリンタ設定当のXMLのデータ格納用クラス
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared MyXMLData As CsBillXMLClass
    Public Shared MyXMLData2 As CsBillXMLClass2

#End Region

    Public Shared Function GetDataBlockID() As String
        ' The result is cut to 40 by MojiCut. It raises NullReferenceException if MyXMLData was
        ' never assigned.
        Return MojiCut(MyXMLData.DataBlockID, 40, True)
    End Function


    ''' <summary>
    ''' Only UtiZei_Keigen (3) and SotoZei_Keigen (4) make CsBillZeiClass.FindZeiritu return the
    ''' reduced rate. Every other member gets the standard rate.
    ''' </summary>
    Public Enum EnumSyohiZei As Short
        <[Alias]("なし")> HiKazei = 0
        <[Alias]("内税")> UtiZei = 1
        <[Alias]("外税")> SotoZei = 2
        <[Alias]("内税8％")> UtiZei_Keigen = 3
        <[Alias]("外税8％")> SotoZei_Keigen = 4
    End Enum

    Public Enum EnumKazeiDankai As Short
        <[Alias]("明細")> Meisai = 0
        <[Alias]("伝票")> Denpyo = 1
        <[Alias]("締め")> Sime = 2
    End Enum

    Public Enum EnumHasuu As Short
        <[Alias]("切り捨て")> Kirisute = 0
        <[Alias]("四捨五入")> SisyaGonyu = 1
        <[Alias]("切り上げ")> Kiriage = 2
    End Enum

End Class

End Namespace
