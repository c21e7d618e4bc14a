Namespace CsBill
''' <summary>
''' The menu that frmMain opens: its function keys open the screens that nothing else opens, and
''' closing it asks for confirmation.
''' </summary>
Public Class frmMenu

    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.endFlag = False
        Me.first = False
    End Sub

    Protected Overrides Sub ButtonClicked(ByVal btn As Button)
        If Me.Progress Then Exit Sub
        Dim t As String = ""
        If Not btn Is Nothing Then
            btn.Focus()
            t = Replace(btn.Text, vbCrLf, "")
        End If

        Select Case t
            Case "", "終了"
                Me.Close()
            Case "資金一覧"
                Me.OnOpenForm(New frmSikin)
            Case "仕切計算"
                Me.OnOpenForm(New frmSikiri)
            Case "CSV読込口座一覧"
                Me.OnOpenForm(New frmKoza)
            Case "口座情報一覧"
                Me.OnOpenForm(New frmKozaInfo)
            Case "地代一括仕入"
                Me.OnOpenForm(New frmTidai)
            Case "設定"
                Me.OnOpenForm(New frmSettei)
        End Select
    End Sub

End Class
End Namespace
