' Acts as a hidden root window that opens frmMenu at startup and keeps a list of every form opened
' through OpenForm. When the last listed form closes, this window closes too. Forms of type
' frmBase can ask for more forms through their OpenForm event. OpenForm connects that event to
' itself, and ClosedForm disconnects it.
Namespace CsBill
Public Class frmMain

    ''' <summary>
    ''' The application stays alive while this list is non-empty. When its count drops to zero,
    ''' ClosedForm closes this form.
    ''' </summary>
    Private OpenForms As New List(Of Form)


    Public Sub OpenForm(ByVal sender As Object, ByVal e As OpenFormEventArgs)
        Dim frmBase As Form = e.frm

        If Not frmBase Is Nothing Then
            AddHandler frmBase.FormClosed, AddressOf ClosedForm
            If TypeOf frmBase Is frmBase Then
                AddHandler CType(frmBase, frmBase).OpenForm, AddressOf OpenForm
            End If

            OpenForms.Add(frmBase)

            frmBase.Show(Me)
        End If

    End Sub

    Public Sub ClosedForm(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim frmBase As Form = sender

        If Not frmBase Is Nothing Then
            RemoveHandler frmBase.FormClosed, AddressOf ClosedForm
            If TypeOf frmBase Is frmBase Then
                RemoveHandler CType(frmBase, frmBase).OpenForm, AddressOf OpenForm
            End If

            OpenForms.Remove(frmBase)

            ' フォームが次々と閉じられる過程でアプリケーション終了
            If OpenForms.Count <= 0 Then
                Me.Close() ' ApplicationExit()だとアウト
            End If
        End If

    End Sub

    Private Sub frm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' Hidden from the start, so only the forms it opens are ever visible.
        Me.Hide()

    End Sub

    Private Sub frm_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown

        Dim frm As frmMenu = New frmMenu
        Dim arg As OpenFormEventArgs = New OpenFormEventArgs(frm)

        ' Opening frmMenu through OpenForm puts it in the list, so closing it can end the
        ' application.
        Me.OpenForm(Me, arg)

        frm.Activate()

    End Sub

End Class
End Namespace
