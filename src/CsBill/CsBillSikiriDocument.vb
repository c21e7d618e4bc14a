' Prints a bill by extending PrintDocument, holding its own copy of the bill data with the page
' and row counters that printing advances. Init(data) copies the bill into prnData, zeroes the
' counters and computes the page count from the row count and printMax, which is fixed at 26 rows
' per page.
Option Strict On
Option Explicit On
Option Infer Off

Imports ElreNix

Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Namespace CsBill
''' <summary>
''' 「請求書」印刷クラス
''' </summary>
Public Class CsBillSikiriDocument

    Inherits PrintDocument

    ''' <summary>１ページの最大行数まで</summary>
    Public ReadOnly printMax As Integer

    '印刷関係
    ''' <summary>印刷ページ総数</summary>
    Public printPageSum As Integer

    ''' <summary>印刷ページNo</summary>
    Public printPageNo As Integer
    ''' <summary>印刷データNo</summary>
    Public printDataNo As Integer

    ''' <summary>「請求書」印刷データクラス</summary>
    Public prnData As CsBillSikiriData

    Public ReadOnly Property DispPageSum() As Integer
        Get
            ' With no rows printPageSum is 0, yet the page total is shown as 1.
            If Me.printPageSum <= 0 Then
                Return 1
            Else
                Return Me.printPageSum
            End If
        End Get
    End Property

    ''' <summary>コンストラクタ</summary>
    Sub New()
        ' LetterSize チラシラシイ
        Me.printMax = 26
        Me.Init()
    End Sub

    ''' <summary>
    ''' コンストラクタ（初期設定）
    ''' </summary>
    Sub New(ByVal data As CsBillSikiriData)
        ' LetterSize チラシラシイ
        Me.printMax = 26

        ' printMax is assigned before Init because Init divides by it to count pages.
        Me.Init(data)

    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>初期設定</summary>
    Public Sub Init()

        ' Unlike Init(data), this overload leaves printPageNo, printDataNo and printPageSum
        ' untouched.
        If Me.prnData Is Nothing Then
            Me.prnData = New CsBillSikiriData
        Else
            Me.prnData.Clear()
        End If

    End Sub

    ''' <summary>
    ''' 初期設定（データコピー設定）
    ''' </summary>
    Public Sub Init(ByVal data As CsBillSikiriData)

        If Me.prnData Is Nothing Then
            Me.prnData = New CsBillSikiriData
        End If

        '印刷関係
        Me.printPageNo = 0
        Me.printDataNo = 0

        Me.prnData.MemberCopy(data)
        ' The page count is rounded up: 27 rows give 27 \ 26 = 1 plus 1 for the remainder, so 2
        ' pages, while 52 rows give exactly 2.
        Me.printPageSum = Me.prnData.Meisai.Count \ Me.printMax
        If Me.prnData.Meisai.Count Mod Me.printMax > 0 Then
            Me.printPageSum += 1
        End If

    End Sub


End Class
End Namespace
