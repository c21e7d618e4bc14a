' Holds one slip's print fields. CsBillDenpyoPrint.GetData fills them and the PrintPage handler
' reads them. Clear restores the empty state, and MemberCopy overwrites this instance from another
' one.
Namespace CsBill
Public Class CsBillDenpyoData
    Public prnKubun As CsBillCommonClass.DenpyoPrintKubun
    Public prnLeftMargin As Single
    Public prnTopMargin As Single
    Public prnNo As Integer
    Public prnKozaNo As String
    Public prnKingaku As Integer
    Public prnSyohinCD As Integer
    Public prnSuryo As Integer
    Public prnHurigana As String
    ''' <summary>
    ''' The list is created once per instance and Clear only empties it, so it is never Nothing.
    ''' GetData appends six lines to it for each slip it loads.
    ''' </summary>
    Public prnNameAry As List(Of String) = New List(Of String)
    Public Sub New()
        Me.Clear()
    End Sub
    Public Sub Clear()
        prnKubun = CsBillCommonClass.DenpyoPrintKubun.None
        prnLeftMargin = 0
        prnTopMargin = 0
        prnNo = 0
        prnKozaNo = ""
        prnKingaku = 0
        prnSyohinCD = 0
        prnSuryo = 0

        prnHurigana = ""
        prnNameAry.Clear()
    End Sub


    ''' <summary>
    ''' Despite its name, dest is the source: its values overwrite this instance. The name lines are
    ''' copied into this object's own list, so later changes to dest's list do not reach this one.
    ''' </summary>
    Public Sub MemberCopy(dest As CsBillDenpyoData)
        With dest
            Me.prnKubun = .prnKubun
            Me.prnLeftMargin = .prnLeftMargin
            Me.prnTopMargin = .prnTopMargin
            Me.prnNo = .prnNo
            Me.prnKozaNo = .prnKozaNo
            Me.prnKingaku = .prnKingaku
            Me.prnSyohinCD = .prnSyohinCD
            Me.prnSuryo = .prnSuryo

            Me.prnHurigana = .prnHurigana
            Me.prnNameAry.Clear()
            Me.prnNameAry.AddRange(.prnNameAry)
        End With
    End Sub

End Class

End Namespace
