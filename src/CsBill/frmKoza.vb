' Lists the account statements already imported into T03_口座, imports a new statement from a CSV
' file into T03_口座 and T04_口座明細, and deletes a selected import. Every database step runs on the BW
' background worker. Assigning BackgroundMode starts the worker, DoWork calls the one method that
' matches that mode and gets back a CsBillException result, and the completion handler either
' reports the result or assigns the next mode. This chains GetBaseData into GetItiran, InsertCheck
' into InsertData and DeleteCheck into DeleteData, and each successful write ends in a list
' refresh. The exec fields, clsHeader, clsMeisai, dayNyukin, daySyukin and activeKey carry state
' from the UI thread into the worker, and from a check step into the write step that follows it.
Imports ElreNix
Imports System.Text.RegularExpressions

Namespace CsBill
''' <summary>
''' Shows the imported statements in LDGV through BS and DS.Tables(0) and drives the import and
''' delete flows. It overrides ButtonSet and ButtonClicked of frmBase.
''' </summary>
Public Class frmKoza
    Inherits CsBill.frmBase

    ''' <summary>
    ''' One row of the list. GetItiran fills it from a T03_口座 row joined to the account name.
    ''' InsertCheck also uses it as the header it builds and InsertData writes.
    ''' </summary>
    Public Class ItiranClass
        Public No As Integer
        Public KozaCode As Integer
        Public Hiduke As Date
        Public Meisai As Integer
        Public Nyukin As Integer
        Public Syukin As Integer
        Public Tekiyo As String
        Public Nen As Short
        Public KozaName As String

        Public Sub New()
            Init()
        End Sub
        ''' <summary>
        ''' Formats No through DenNoToStr for the 番号 grid column. SetGrid puts the raw No into the
        ''' separate Ｎｏ column, which BS.Find matches against.
        ''' </summary>
        Public ReadOnly Property DispNo() As String
            Get
                Return DalbedexFuncClass.DenNoToStr(No)
            End Get
        End Property
        ''' <summary>
        ''' Date.MinValue marks an unset date, so it is turned into DBNull and the grid cell stays
        ''' empty instead of showing the minimum date.
        ''' </summary>
        Public ReadOnly Property DispHiduke() As Object
            Get
                If Hiduke.Equals(Date.MinValue) Then
                    Return DBNull.Value
                Else
                    Return Hiduke
                End If
            End Get
        End Property
        ''' <summary>
        ''' Puts every field back to its empty value. Nen defaults to the current year from
        ''' DalbedexFuncClass.SysDate, narrowed to Short. InsertCheck calls this to reuse clsHeader
        ''' from one import to the next.
        ''' </summary>
        Public Sub Init()
            No = 0
            KozaCode = 0
            Hiduke = Date.MinValue
            Meisai = 0
            Nyukin = 0
            Syukin = 0
            Tekiyo = ""
            Nen = DalbedexFuncClass.SysDate.Year
            KozaName = ""
        End Sub
        ''' <summary>
        ''' Returns a new instance with each field assigned from this one. All fields are value
        ''' types or immutable strings, so later changes to the copy do not reach the original.
        ''' </summary>
        Public Function MemberCopy() As ItiranClass
            Dim cls As New ItiranClass()

            With cls
                .No = Me.No
                .KozaCode = Me.KozaCode
                .Hiduke = Me.Hiduke
                .Meisai = Me.Meisai
                .Nyukin = Me.Nyukin
                .Syukin = Me.Syukin
                .Tekiyo = Me.Tekiyo
                .Nen = Me.Nen
                .KozaName = Me.KozaName
            End With

            Return cls
        End Function
    End Class

    ''' <summary>
    ''' One statement row. It holds the raw CSV text fields (Bango to Tekiyo) as read, the values
    ''' parsed from them (ToriatukaiBi, SiharaiGaku, AzukariGaku, Nyusyukin, DenpyoNo) and data
    ''' copied from a matching T01_売上 or T10_仕入 row. InsertData passes all of them to sp_T04_口座明細登録.
    ''' </summary>
    Public Class MeisaiClass
        Public MeisaiNo As Short
        Public Bango As String
        Public MeisaiKubun As String
        Public Toriatukai As String
        Public Kisanbi As String
        Public Siharai As String
        Public Azukari As String
        Public Torihiki As String
        Public Tekiyo As String
        Public NoukaCode As Integer
        Public ToriatukaiBi As Date
        Public SiharaiGaku As Integer
        Public AzukariGaku As Integer
        Public Kakunin As CsBillFuncClass.EnumKakunin
        Public Kubun As CsBillFuncClass.EnumSyohin
        Public SyohinCode As Integer
        Public Suryo As Short
        Public SyohinName As String
        Public Nyusyukin As CsBillFuncClass.EnumNyuSyukin
        Public DenpyoNo As Integer
        Public Zandaka As Integer
        Public NoukaName As String
        Public NoukaBunrui As String
        Public DenpyoExists As Boolean

        Public Sub New()
            Init()
        End Sub
        ''' <summary>
        ''' Same MinValue-to-DBNull rule as ItiranClass.DispHiduke, for the row's parsed date.
        ''' </summary>
        Public ReadOnly Property DispToriatukaiBi() As Object
            Get
                If ToriatukaiBi.Equals(Date.MinValue) Then
                    Return DBNull.Value
                Else
                    Return ToriatukaiBi
                End If
            End Get
        End Property
        ''' <summary>
        ''' True only when Kakunin is Zumi; Mi and any other value give False.
        ''' </summary>
        Public ReadOnly Property DispKakunin() As Boolean
            Get
                Return Kakunin = CsBillFuncClass.EnumKakunin.Zumi
            End Get
        End Property
        ''' <summary>
        ''' DispSiharai and DispAzukari exclude each other. A row with a nonzero AzukariGaku shows
        ''' only that amount, and any other row shows SiharaiGaku, even when it is zero. Example:
        ''' AzukariGaku 0 and SiharaiGaku 0 give 0 here and DBNull from DispAzukari.
        ''' </summary>
        Public ReadOnly Property DispSiharai() As Object
            Get
                If IsAzukari Then
                    Return DBNull.Value
                Else
                    Return SiharaiGaku
                End If
            End Get
        End Property
        Public ReadOnly Property DispAzukari() As Object
            Get
                If IsAzukari Then
                    Return AzukariGaku
                Else
                    Return DBNull.Value
                End If
            End Get
        End Property
        ''' <summary>
        ''' Decided by the amount alone, not by Nyusyukin, so a negative AzukariGaku also counts as
        ''' azukari.
        ''' </summary>
        Public ReadOnly Property IsAzukari() As Boolean
            Get
                If AzukariGaku <> 0 Then
                    Return True
                Else
                    Return False
                End If
            End Get
        End Property
        ''' <summary>
        ''' Defaults are Kakunin Mi, Kubun Hiryo and Nyusyukin None. A row with neither amount
        ''' therefore keeps None, which takes it out of the voucher lookup and the earliest-date
        ''' tracking during import.
        ''' </summary>
        Public Sub Init()
            MeisaiNo = 0
            Bango = ""
            MeisaiKubun = ""
            Toriatukai = ""
            Kisanbi = ""
            Siharai = ""
            Azukari = ""
            Torihiki = ""
            Tekiyo = ""
            NoukaCode = 0
            ToriatukaiBi = Date.MinValue
            SiharaiGaku = 0
            AzukariGaku = 0
            Kakunin = CsBillFuncClass.EnumKakunin.Mi
            Kubun = CsBillFuncClass.EnumSyohin.Hiryo
            SyohinCode = 0
            Suryo = 0
            SyohinName = ""
            Nyusyukin = CsBillFuncClass.EnumNyuSyukin.None
            DenpyoNo = 0
            Zandaka = 0
            NoukaName = ""
            NoukaBunrui = ""
            DenpyoExists = False
        End Sub
        ''' <summary>
        ''' Field-by-field copy like ItiranClass.MemberCopy. A field added to the class has to be
        ''' added here and in Init as well, or copies will silently drop it.
        ''' </summary>
        Public Function MemberCopy() As MeisaiClass
            Dim cls As New MeisaiClass

            With cls
                .MeisaiNo = Me.MeisaiNo
                .Bango = Me.Bango
                .MeisaiKubun = Me.MeisaiKubun
                .Toriatukai = Me.Toriatukai
                .Kisanbi = Me.Kisanbi
                .Siharai = Me.Siharai
                .Azukari = Me.Azukari
                .Torihiki = Me.Torihiki
                .Tekiyo = Me.Tekiyo
                .NoukaCode = Me.NoukaCode
                .ToriatukaiBi = Me.ToriatukaiBi
                .SiharaiGaku = Me.SiharaiGaku
                .AzukariGaku = Me.AzukariGaku
                .Kakunin = Me.Kakunin
                .Kubun = Me.Kubun
                .SyohinCode = Me.SyohinCode
                .Suryo = Me.Suryo
                .SyohinName = Me.SyohinName
                .Nyusyukin = Me.Nyusyukin
                .DenpyoNo = Me.DenpyoNo
                .Zandaka = Me.Zandaka
                .NoukaName = Me.NoukaName
                .NoukaBunrui = Me.NoukaBunrui
                .DenpyoExists = Me.DenpyoExists
            End With

            Return cls
        End Function
        ''' <summary>
        ''' Clears the three farmer fields first, so passing Nothing leaves them empty. NID and 農家名
        ''' are required columns. CName is read only when the row's table has that column and the
        ''' value is not DBNull. Names are right-trimmed.
        ''' </summary>
        Public Sub SetNouka(ByVal drw As DataRow)
            NoukaCode = 0
            NoukaName = ""
            NoukaBunrui = ""

            If Not drw Is Nothing Then
                NoukaCode = drw("NID")
                NoukaName = RTrim(drw("農家名").ToString)
                If drw.Table.Columns.Contains("CName") AndAlso Not drw("CName").Equals(DBNull.Value) Then
                    NoukaBunrui = RTrim(drw("CName").ToString)
                End If
            End If
        End Sub
        ''' <summary>
        ''' With Nothing only SyohinCode is reset to 0, and SyohinName keeps whatever value it had
        ''' before.
        ''' </summary>
        Public Sub SetSyohin(ByVal drw As DataRow)
            If Not drw Is Nothing Then
                SyohinCode = drw("商品コード")
                SyohinName = RTrim(drw("商品名").ToString)
            Else
                SyohinCode = 0
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Number of leading LDGV columns kept by Init(True); every column after the fourth is removed
    ''' at load.
    ''' </summary>
    Private Shared ReadOnly DispColumnCount As Integer = 4

    ''' <summary>
    ''' Current background mode. It is read and written only through BackgroundMode under bSync,
    ''' because DoWork reads it on the worker thread while the UI thread may assign it.
    ''' </summary>
    Private bmode As ENUM_BACKGROUND = ENUM_BACKGROUND.None
    Private bSync As New Object
    ''' <summary>
    ''' Getter and setter both lock bSync. Assigning any mode other than None starts the worker, so
    ''' the mode is stored before RunWorkerAsync. It must then stay unchanged until
    ''' RunWorkerCompleted, which reads it again to decide how to handle the result.
    ''' </summary>
    Private Property BackgroundMode() As ENUM_BACKGROUND
        Get
            Dim ret As ENUM_BACKGROUND
            SyncLock Me.bSync
                ret = Me.bmode
            End SyncLock
            Return ret
        End Get
        Set(value As ENUM_BACKGROUND)
            SyncLock Me.bSync
                '以前の状態の保持
                Dim pt As ENUM_BACKGROUND = Me.bmode
                '状態の設定
                Me.bmode = value
                ' Relies on the enum-to-Boolean conversion: None is 0 and tests False, and every
                ' other mode tests True. Example: assigning GetItiran shows the access message,
                ' sets Progress, clears the list and grid, then starts BW.
                If Me.bmode Then
                    Me.LabelMsg.Text = "ただいまデータアクセス中です"
                    Me.Progress = True

                    ' Clearing happens here on the UI thread before the worker starts. GetItiran
                    ' therefore appends to an empty aryItiran, and DS.Tables(0) is not touched
                    ' while the worker runs.
                    If Me.bmode = ENUM_BACKGROUND.GetItiran Then
                        Me.InitData(ElreNix.DalbedexFuncClass.ClearState.Data)
                    End If

                    ' BackgroundWorker refuses to start while it is still busy. Each new mode is
                    ' therefore assigned once the previous run has ended, which is when the
                    ' completion handler assigns the next step of a chain.
                    Me.BW.RunWorkerAsync()
                Else
                    ' None only turns Progress off; the data and the message label are left as
                    ' they are.
                    Me.Progress = False
                End If
            End SyncLock
        End Set
    End Property
    ''' <summary>
    ''' Each value names one background job. Its Alias text becomes desc in RunWorkerCompleted and
    ''' prefixes the error and log messages. None has to stay the first, zero-valued member because
    ''' the setter tests the mode as a Boolean.
    ''' </summary>
    Private Enum ENUM_BACKGROUND
        <ElreNix.Alias("")>
        None
        <ElreNix.Alias("基本情報取得")>
        GetBaseData
        <ElreNix.Alias("一覧データ取得")>
        GetItiran
        <ElreNix.Alias("CSV読込実行チェック")>
        InsertCheck
        <ElreNix.Alias("CSV読込実行")>
        InsertData
        <ElreNix.Alias("CSV読込削除チェック")>
        DeleteCheck
        <ElreNix.Alias("CSV読込削除")>
        DeleteData
    End Enum

    ''' <summary>
    ''' Shared by every frmKoza instance. GetBase reloads it each time a form is shown, and
    ''' InputWindow hands the same list to the input dialog.
    ''' </summary>
    Private Shared datKoza As List(Of CsBillKozaClass)
    ''' <summary>
    ''' Source list for the grid. Each grid row stores its index into this list in 格納No, so the list
    ''' and DS.Tables(0) must always be rebuilt together.
    ''' </summary>
    Private aryItiran As List(Of ItiranClass)

    ''' <summary>
    ''' Ｎｏ of the header to act on or to reselect. ButtonClicked sets it before DeleteCheck, and
    ''' InsertData sets it to the new No. The GetItiran completion uses it to restore the selection
    ''' and then resets it to 0.
    ''' </summary>
    Private activeKey As Integer = 0
    ''' <summary>
    ''' Maps the current BS position to its DataRowView, reads 格納No and returns that aryItiran
    ''' element itself. With no valid position, or an index outside the list, it returns a new empty
    ''' ItiranClass with No 0 rather than Nothing.
    ''' </summary>
    Private ReadOnly Property ActiveData() As ItiranClass
        Get
            Dim cls As New ItiranClass
            Dim idx As Integer = Me.BS.Position
            Dim drw As DataRow = Nothing
            If idx >= 0 AndAlso idx < BS.Count Then
                drw = DirectCast(BS.Item(idx), DataRowView).Row
            End If

            If Not drw Is Nothing Then
                Dim no As Integer = drw("格納No")
                If no >= 0 AndAlso no < aryItiran.Count Then
                    cls = aryItiran.Item(no)
                End If
            End If

            Return cls
        End Get
    End Property

    ''' <summary>
    ''' Values captured from frmKoza_Input in InputWindowClosed on the UI thread and read by
    ''' InsertCheck on the worker thread. execNen supplies the year that is put in front of each CSV
    ''' date.
    ''' </summary>
    Private execDay As Date
    Private execKoza As Integer
    Private execNen As Short
    Private execTekiyo As String
    Private execFile As String

    ''' <summary>
    ''' Built by InsertCheck and kept across the confirmation prompt until InsertData writes them.
    ''' Nothing else may change them between those two runs.
    ''' </summary>
    Private clsHeader As ItiranClass
    Private clsMeisai As List(Of MeisaiClass)

    ''' <summary>
    ''' Called twice. Load passes True to trim the grid columns, and Shown passes False to clear
    ''' everything and start the GetBaseData then GetItiran chain.
    ''' </summary>
    Private Sub Init(load As Boolean)
        If load Then
            ' Columns are removed from the end, so the first DispColumnCount columns keep their
            ' positions.
            Do While Me.LDGV.ColumnCount > DispColumnCount
                Me.LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            Loop
        Else
            Me.InitData(ElreNix.DalbedexFuncClass.ClearState.All)
            ' Only starts the worker; the list itself is loaded after GetBaseData reports Success.
            Me.BackgroundMode = ENUM_BACKGROUND.GetBaseData
        End If
    End Sub
    ''' <summary>
    ''' Whether the list and grid are cleared depends on where kub stands relative to
    ''' ClearState.Data in that enum's order. ButtonSet runs in every case, so the buttons follow
    ''' BS.Count. getFlag goes False here and back to True at the end of GetItiran.
    ''' </summary>
    Private Sub InitData(ByVal kub As ElreNix.DalbedexFuncClass.ClearState)
        If kub <= ElreNix.DalbedexFuncClass.ClearState.Data Then
            If Me.aryItiran Is Nothing Then
                Me.aryItiran = New List(Of ItiranClass)
            Else
                Me.aryItiran.Clear()
            End If
            ' GridSuspend and GridResume bracket the row changes, and AcceptChanges leaves the
            ' table with no pending row states.
            Me.LDGV.GridSuspend()
            With Me.DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            Me.LDGV.GridResume(False)
            Me.getFlag = False
        End If
        Me.ButtonSet()
    End Sub
    ''' <summary>
    ''' Runs on the UI thread after GetItiran and turns each aryItiran item into one row of
    ''' DS.Tables(0). 格納No receives the item's position in aryItiran, so ActiveData can find it
    ''' again however BS orders the rows. Example: the third item gets 格納No 2.
    ''' </summary>
    Private Sub SetGrid()
        Me.LDGV.GridSuspend()

        If Not aryItiran Is Nothing AndAlso aryItiran.Count > 0 Then
            Dim n As Integer = 0
            For Each cls As ItiranClass In aryItiran
                Dim drw As DataRow = Me.DS.Tables(0).NewRow

                drw("番号") = cls.DispNo
                drw("読込日付") = cls.DispHiduke
                drw("口座名") = cls.KozaName
                drw("年") = cls.Nen
                drw("摘要") = cls.Tekiyo
                drw("格納No") = n
                drw("Ｎｏ") = cls.No
                drw("口座コード") = cls.KozaCode

                Me.DS.Tables(0).Rows.Add(drw)

                n += 1
            Next

            ' Accepting the added rows keeps the table free of pending changes, as InitData also
            ' does.
            Me.DS.Tables(0).AcceptChanges()
        End If

        Me.LDGV.GridResume(False)
        Me.ButtonSet()
    End Sub

    ''' <summary>
    ''' Opens frmKoza_Input modelessly, owned by this form, and hands it the shared account list.
    ''' The result arrives through FormClosed, which ClosedForm forwards to InputWindowClosed.
    ''' </summary>
    Private Sub InputWindow()
        Dim dlg As New frmKoza_Input

        dlg.KozaData = frmKoza.datKoza

        AddHandler dlg.FormClosed, AddressOf Me.ClosedForm
        dlg.Show(Me)
    End Sub
    ''' <summary>
    ''' Detaches the handler and copies the five inputs into the exec fields only when the dialog
    ''' closed with OK. It then restores focus to ActiveInput and this form, and only after that
    ''' starts InsertCheck.
    ''' </summary>
    Private Sub InputWindowClosed(ByVal dlg As Form)
        ' ActiveInput is captured before anything else and reselected once the dialog is gone.
        Dim ctl As Control = Me.ActiveInput
        RemoveHandler dlg.FormClosed, AddressOf Me.ClosedForm

        Dim er As DialogResult = dlg.DialogResult

        Dim setFlag As Boolean = False
        If er = DialogResult.OK Then
            ' The type test keeps any other dialog routed through ClosedForm from filling the exec
            ' fields.
            If TypeOf dlg Is frmKoza_Input Then
                Dim dlgkoza As frmKoza_Input = DirectCast(dlg, frmKoza_Input)
                Me.execDay = dlgkoza.InputDay
                Me.execKoza = dlgkoza.InputKoza
                Me.execNen = dlgkoza.InputNen
                Me.execTekiyo = dlgkoza.InputTekiyo
                Me.execFile = dlgkoza.InputFile
                setFlag = True
            End If
        End If

        ctl.Select()
        Me.Activate()

        If setFlag Then
            Me.BackgroundMode = ENUM_BACKGROUND.InsertCheck
        End If
    End Sub

    ''' <summary>
    ''' Button7 and Button9 need a row to work on, so they are enabled only while BS holds at least
    ''' one row. SetGrid and InitData call this after every change of the rows.
    ''' </summary>
    Protected Overrides Sub ButtonSet()
        If Me.BS.Count > 0 Then
            Me.Button7.Enabled = True
            Me.Button9.Enabled = True
        Else
            Me.Button7.Enabled = False
            Me.Button9.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Ignored while Progress is set, so no button starts a second background run. The caption with
    ''' line breaks removed selects the action, and a btn of Nothing behaves like 終了 and closes the
    ''' form.
    ''' </summary>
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
            Case "CSV読込実行"
                ' Validate runs after btn.Focus. The action goes ahead only if focus actually
                ' reached the button, so a control that kept focus after validation blocks it. All
                ' three actions use the same guard.
                Me.Validate()

                If Me.ActiveControl.Equals(btn) Then
                    Me.InputWindow()
                    Me.ActiveInput.Focus()
                End If

                Return
            Case "口座明細"
                Me.Validate()

                If Me.ActiveControl.Equals(btn) Then
                    ' The child form receives the selected list item itself through ActiveData, or
                    ' an empty item with No 0 when no row is selected.
                    Dim childForm As New frmKozaMeisai
                    childForm.DispHeader = Me.ActiveData
                    Me.OnOpenForm(childForm)
                    Me.ActiveInput.Focus()
                End If

                Return
            Case "CSV読込削除"
                Me.Validate()

                If Me.ActiveControl.Equals(btn) Then
                    ' activeKey is set before the mode, because DeleteCheck and DeleteData read it
                    ' on the worker thread. With no row selected, ActiveData yields No 0.
                    Dim cls As ItiranClass = Me.ActiveData
                    If Not cls Is Nothing Then
                        Me.activeKey = cls.No
                        Me.BackgroundMode = ENUM_BACKGROUND.DeleteCheck
                    End If
                    Me.ActiveInput.Focus()
                End If

                Return
        End Select
    End Sub

    ''' <summary>
    ''' FormClosed handler for dialogs opened by InputWindow; sender is the form that closed.
    ''' </summary>
    Private Sub ClosedForm(ByVal sender As Object, ByVal e As FormClosedEventArgs)
        Dim dlg As Form = DirectCast(sender, Form)

        If Not dlg Is Nothing Then
            InputWindowClosed(dlg)
        End If
    End Sub
    Private Sub frm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Init(True)
    End Sub
    ''' <summary>
    ''' Load only trims columns, so data access starts here, with the form already on screen when
    ''' Progress and the access message appear.
    ''' </summary>
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Me.Init(False)
    End Sub

    ''' <summary>
    ''' Runs on the worker thread and calls the one method that matches the mode. Each method
    ''' returns a CsBillException carrying the result code, user message, log text and any caught
    ''' exception, and that becomes e.Result. An exception a method does not catch reaches
    ''' RunWorkerCompleted as e.Error.
    ''' </summary>
    Private Sub BackgroundWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BW.DoWork
        Select Case Me.BackgroundMode
            Case ENUM_BACKGROUND.GetBaseData
                e.Result = GetBase()
            Case ENUM_BACKGROUND.GetItiran
                e.Result = GetItiran()
            Case ENUM_BACKGROUND.InsertCheck
                e.Result = Me.InsertCheck()
            Case ENUM_BACKGROUND.InsertData
                e.Result = Me.InsertData()
            Case ENUM_BACKGROUND.DeleteCheck
                e.Result = Me.DeleteCheck()
            Case ENUM_BACKGROUND.DeleteData
                e.Result = Me.DeleteData()
            Case Else
                Return
        End Select
    End Sub
    ''' <summary>
    ''' Runs on the UI thread, and desc is the Alias of the mode that just finished. Each result
    ''' either chains to the next mode and returns at once, or falls through to the end. The end
    ''' sets the mode back to None and, after a failed GetBaseData, closes the form.
    ''' </summary>
    Private Sub BackgroundWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BW.RunWorkerCompleted
        Dim desc As String = CsBillFuncClass.GetAlias(GetType(ENUM_BACKGROUND), Me.BackgroundMode)

        Dim which As Boolean = False

        ' GetBase catches nothing itself, so an exception inside GetAllKoza arrives here. This
        ' branch never sets which, so the form stays open after such an error.
        If Not e.Error Is Nothing Then
            Dim mes As String = String.Format("{0}に失敗しました。{1}<{2}>{1}[{3}]", desc, vbCrLf, e.Error.GetType.ToString, e.Error.Message)
            Dim ps As String = String.Format("Background-Error({0}):<{1}>{2}{3}{4}", desc, e.Error.GetType.ToString, e.Error.Message, vbCrLf, e.Error.StackTrace)
            MesLogPut(-1, ps, mes, desc)
        Else
            Select Case Me.BackgroundMode
                Case ENUM_BACKGROUND.GetBaseData
                    If Not e.Result Is Nothing Then
                        Dim clsRet As CsBillException = DirectCast(e.Result, CsBillException)
                        Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                        ' Success moves straight on to loading the list. Any other code sets
                        ' which, so the form closes once the mode is back to None.
                        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
                            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
                            Return
                        Else
                            which = True
                        End If
                    End If
                ' The grid is filled here, on the UI thread, from the aryItiran items the worker
                ' collected.
                Case ENUM_BACKGROUND.GetItiran
                    Me.SetGrid()
                    If Me.BS.Count > 0 Then
                        Dim idx As Integer = 0
                        ' activeKey holds the No to reselect, coming from InsertData or from the
                        ' deleted row. BS.Find returns -1 when that No is gone, and the code then
                        ' falls back to the first row. Example: after deleting No 15 the refresh
                        ' finds no 15 and selects row 0.
                        If Not Me.activeKey = 0 Then
                            idx = Me.BS.Find("Ｎｏ", Me.activeKey)
                            If idx < 0 Then
                                idx = 0
                            End If
                        End If
                        Me.BS.Position = idx
                    End If

                    ' Reset so that a later refresh does not reselect a stale No.
                    Me.activeKey = 0

                    If Me.first Then
                        Me.first = False
                    End If

                    Me.LDGV.Focus()


                    If Not e.Result Is Nothing Then
                        Dim clsRet As CsBillException = DirectCast(e.Result, CsBillException)
                        Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                    End If
                Case ENUM_BACKGROUND.InsertCheck
                    If Not e.Result Is Nothing Then
                        Dim clsRet As CsBillException = DirectCast(e.Result, CsBillException)
                        ' NoData here means the file is missing or has no new rows. It is only
                        ' reported, and InsertData does not run.
                        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
                            Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                            Me.BackgroundMode = ENUM_BACKGROUND.InsertData
                            Return
                        ElseIf clsRet.ResCode = DalbedexFuncClass.RetCode.Abort Then
                            Me.MesLogPut(clsRet.ResCode, clsRet.LogString, "", desc)
                            If DalbedexFuncClass.MesDisp(DalbedexFuncClass.MesKubun.QuesNo, clsRet.Message, "読込確認") = DialogResult.Yes Then
                                Me.BackgroundMode = ENUM_BACKGROUND.InsertData
                                Return
                            End If
                        Else
                            ' Err, Exception and other codes are only reported. clsHeader and
                            ' clsMeisai stay as built, and nothing writes them.
                            Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                        End If
                    End If
                Case ENUM_BACKGROUND.InsertData
                    If Not e.Result Is Nothing Then
                        Dim clsRet As CsBillException = DirectCast(e.Result, CsBillException)
                        Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                        ' Only a committed import refreshes the list, and activeKey then selects
                        ' the new header. msg may carry the count of duplicated voucher numbers.
                        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
                            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
                            Return
                        End If
                    End If
                Case ENUM_BACKGROUND.DeleteCheck
                    If Not e.Result Is Nothing Then
                        Dim clsRet As CsBillException = DirectCast(e.Result, CsBillException)
                        ' A clean check still asks for confirmation with QuesYes, and Abort asks
                        ' with the message from DeleteCheck using QuesNo. Answering No in either
                        ' case leaves the data untouched.
                        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
                            Me.MesLogPut(clsRet.ResCode, clsRet.LogString, "", desc)
                            If DalbedexFuncClass.MesDisp(DalbedexFuncClass.MesKubun.QuesYes, "削除してよろしいですか？", "削除確認") = DialogResult.Yes Then
                                Me.BackgroundMode = ENUM_BACKGROUND.DeleteData
                                Return
                            End If
                        ElseIf clsRet.ResCode = DalbedexFuncClass.RetCode.Abort Then
                            Me.MesLogPut(clsRet.ResCode, clsRet.LogString, "", desc)
                            If DalbedexFuncClass.MesDisp(DalbedexFuncClass.MesKubun.QuesNo, clsRet.Message, "削除確認") = DialogResult.Yes Then
                                Me.BackgroundMode = ENUM_BACKGROUND.DeleteData
                                Return
                            End If
                        Else
                            Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                        End If
                    End If
                Case ENUM_BACKGROUND.DeleteData
                    If Not e.Result Is Nothing Then
                        Dim clsRet As CsBillException = DirectCast(e.Result, CsBillException)
                        Me.MesLogPut(clsRet.ResCode, clsRet.LogString, clsRet.Message, desc)
                        ' NoData from the delete is handled like Success and still refreshes the
                        ' list.
                        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success OrElse clsRet.ResCode = DalbedexFuncClass.RetCode.NoData Then
                            Me.BackgroundMode = ENUM_BACKGROUND.GetItiran
                            Return
                        End If
                    End If
            End Select
        End If

        ' Reached by every path that does not chain. Progress is turned off first, and only then
        ' does a failed base load close the form.
        Me.BackgroundMode = ENUM_BACKGROUND.None
        If which Then
            Me.InvokeClose()
        End If
    End Sub

    ''' <summary>
    ''' Reloads the shared account list. The only failure detected here is datKoza still being
    ''' Nothing after GetAllKoza, which returns Exception and makes the completion handler close the
    ''' form. On success msg and ps stay empty.
    ''' </summary>
    Private Function GetBase() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing


        Call CsBillFuncClass.GetAllKoza(datKoza)

        If datKoza Is Nothing Then
            procFlag = DalbedexFuncClass.RetCode.Exception
            ps = "GetBase-Error:口座情報取得失敗"
            msg = "基本情報取得に失敗しました。(口座情報取得失敗)"
        End If

        Dim ex As New CsBillException(procFlag, msg, ps, th)
        Return ex
    End Function
    ''' <summary>
    ''' Reads every T03_口座 header joined to the account name from uf_圃場DB_口座, ordered by date
    ''' descending, then account code, then Ｎｏ descending. It appends one ItiranClass per row to
    ''' aryItiran, which the setter has already emptied. Zero rows give NoData, which the completion
    ''' handler only logs.
    ''' </summary>
    Private Function GetItiran() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Const tblname As String = "T03"

        Try
            Dim i As Integer
            Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                csCon.Open()

                Using csCmd As New SqlClient.SqlCommand
                    Dim sdr As SqlClient.SqlDataReader
                    csCmd.Connection = csCon
                    csCmd.CommandType = CommandType.Text
                    ' SQLSetString is put in front as a separate statement, as in every text
                    ' command of this file.
                    csCmd.CommandText = String.Format("{0}; " &
                                                      "select " &
                                                      "  T.[Ｎｏ], " &
                                                      "  T.[口座コード], " &
                                                      "  T.[日付], " &
                                                      "  T.[明細数], " &
                                                      "  T.[入金金額], " &
                                                      "  T.[出金金額], " &
                                                      "  T.[摘要], " &
                                                      "  T.[年], " &
                                                      "  M.[AccountName] " &
                                                      "from [T03_口座] as T " &
                                                      "left outer join [uf_圃場DB_口座]() as M " &
                                                      "  on M.[AccountID]=T.[口座コード] " &
                                                      "order by T.[日付] DESC, T.[口座コード], T.[Ｎｏ] DESC;",
                                                      ElreNix.DalbedexFuncClass.SQLSetString)

                    sdr = csCmd.ExecuteReader()

                    Using sdr
                        If sdr.HasRows Then
                            Do While sdr.Read
                                Dim cls As New ItiranClass
                                With cls
                                    ' Columns are read by position in select order, so the select
                                    ' list and these reads must change together. Only AccountName
                                    ' may be DBNull. A null in any other column throws and ends in
                                    ' the catch below, leaving the rows read so far in aryItiran.
                                    i = 0
                                    .No = sdr.GetInt32(i) : i += 1
                                    .KozaCode = sdr.GetInt32(i) : i += 1
                                    .Hiduke = sdr.GetDateTime(i) : i += 1
                                    .Meisai = sdr.GetInt32(i) : i += 1
                                    .Nyukin = sdr.GetInt32(i) : i += 1
                                    .Syukin = sdr.GetInt32(i) : i += 1
                                    .Tekiyo = sdr.GetString(i) : i += 1
                                    .Nen = sdr.GetInt16(i) : i += 1
                                    If Not sdr.IsDBNull(i) Then .KozaName = sdr.GetString(i)
                                    i += 1
                                End With

                                Me.aryItiran.Add(cls)
                            Loop
                        End If
                    End Using
                End Using

                If Me.aryItiran.Count <= 0 Then
                    procFlag = DalbedexFuncClass.RetCode.NoData
                    ps = String.Format("GetItiran Error({0}):データなし", tblname)
                Else
                    ps = String.Format("GetItiran Success({0}):データあり:[{1}]件", tblname, Me.aryItiran.Count)
                End If
            End Using
        Catch ex As SqlClient.SqlException
            ' The code returned by DBError becomes the result, and th keeps the exception for the
            ' log text.
            procFlag = DalbedexFuncClass.DBError(ex, tblname, ps, msg)
            th = ex
        Catch ex As Exception
            procFlag = DalbedexFuncClass.DBError(ex, tblname, ps, msg)
            th = ex
        End Try

        ' getFlag is set whether or not the read succeeded.
        Me.getFlag = True

        Return New CsBillException(procFlag, msg, ps, th)
    End Function
    ''' <summary>
    ''' First phase of the import, on the worker thread. It resets clsHeader from the exec fields,
    ''' empties clsMeisai and puts dayNyukin and daySyukin back to the MaxValue sentinel. It then
    ''' reads the CSV, looks up the voucher data and checks billed and paid periods, each step only
    ''' if the one before returned Success, and returns the result of the last step that ran.
    ''' </summary>
    Private Function InsertCheck() As CsBillException
        If clsHeader Is Nothing Then
            clsHeader = New ItiranClass
        Else
            ' Init also zeroes the totals and No, so amounts from an earlier import do not carry
            ' over.
            clsHeader.Init()
        End If

        With clsHeader
            .Hiduke = execDay
            .KozaCode = execKoza
            .Nen = execNen
            .Tekiyo = execTekiyo
        End With

        If clsMeisai Is Nothing Then
            clsMeisai = New List(Of MeisaiClass)
        Else
            clsMeisai.Clear()
        End If

        ' MaxValue means no dated row of that kind. InsertCheck_GetCSV lowers these to the
        ' earliest date, and InsertCheck_Check skips a side still at MaxValue.
        dayNyukin = Date.MaxValue
        daySyukin = Date.MaxValue

        Dim clsRet As CsBillException = Me.InsertCheck_GetCSV()

        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
            clsRet = Me.InsertCheck_GetDenpyo()
        End If

        If clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
            clsRet = Me.InsertCheck_Check()
        End If

        Return clsRet
    End Function
    ''' <summary>
    ''' Parses execFile in the ENCODE_SJIS encoding as comma-separated text with quoted fields.
    ''' Record 1 is a header and is only checked for its field count. Every later record becomes one
    ''' MeisaiClass unless the same account already holds a row with that date and Bango. The first
    ''' faulty record stops the read with Err and its number in msg.
    ''' </summary>
    Private Function InsertCheck_GetCSV() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        '存在チェック
        If Not System.IO.File.Exists(Me.execFile) Then
            procFlag = DalbedexFuncClass.RetCode.NoData
            msg = String.Format("指定したCSVファイルが存在しません。")
            ps = String.Format("GetCSV Error:ファイルなし")
        Else
            Dim clsRet As CsBillException

            ' lx counts the records read, starting at 1, and is the number quoted in every message
            ' below.
            Dim lx As Integer = 0
            ' rx strips backslashes and commas from amounts, and rn then accepts only an optional
            ' minus sign followed by digits. rd matches a Tekiyo made of two digits, three to
            ' seven digits, a hyphen and four to eight digits.
            Dim rx As Regex = New Regex("[\\,]")
            Dim rn As Regex = New Regex("^-?[0-9]+$")
            Dim rd As Regex = New Regex("^(\d{2})(\d{3,7})-(\d{4,8})$")

            '読込実行
            Try
                Using parser = New Microsoft.VisualBasic.FileIO.TextFieldParser(Me.execFile, DalbedexFuncClass.ENCODE_SJIS)
                    With parser
                        .TextFieldType = FileIO.FieldType.Delimited
                        .Delimiters = New String() {","}
                        .HasFieldsEnclosedInQuotes = True
                        .TrimWhiteSpace = False
                    End With
                    Do Until parser.EndOfData
                        lx += 1

                        Dim strs() As String = parser.ReadFields()

                        ' Fewer than eight fields fails the whole file, the header record
                        ' included.
                        If strs.Count < 8 Then
                            procFlag = DalbedexFuncClass.RetCode.Err
                            msg = String.Format("CSVファイル読込に失敗しました。({0}行目)<項目数不足>", lx)
                            ps = String.Format("GetCSV Error:構造異常({0}行目):項目数不足[{1}]", lx, strs.Count)
                            Exit Do
                        End If

                        ' Fields 0 to 6 fill Bango through Torihiki in order. Tekiyo is field 7
                        ' when there are exactly eight fields, and field 8 when there are nine or
                        ' more.
                        If lx > 1 Then
                            Dim cls As New MeisaiClass
                            With cls
                                .Bango = Trim(strs(0))
                                .MeisaiKubun = Trim(strs(1))
                                .Toriatukai = Trim(strs(2))
                                .Kisanbi = Trim(strs(3))
                                .Siharai = Trim(strs(4))
                                .Azukari = Trim(strs(5))
                                .Torihiki = Trim(strs(6))
                                If strs.Count < 9 Then
                                    .Tekiyo = Trim(strs(7))
                                Else
                                    .Tekiyo = Trim(strs(8))
                                End If
                            End With

                            If String.IsNullOrEmpty(cls.Toriatukai) Then
                                procFlag = DalbedexFuncClass.RetCode.Err
                                msg = String.Format("CSVファイル読込に失敗しました。({0}行目){1}<取扱日付なし>", lx, vbCrLf)
                                ps = String.Format("GetCSV Error:構造異常({0}行目):取扱日付なし", lx)
                                Exit Do
                            End If

                            ' execNen is written as four digits followed by 年 in front of
                            ' Toriatukai, and DateCheck validates the result against yyyy/MM/dd.
                            ' Example: execNen 5 gives the prefix 0005年.
                            Dim sy As String = String.Format("{0:0000}年{1}", Me.execNen, cls.Toriatukai)
                            If DalbedexFuncClass.DateCheck(sy, "yyyy/MM/dd") = False Then
                                procFlag = DalbedexFuncClass.RetCode.Err
                                msg = String.Format("CSVファイル読込に失敗しました。({0}行目){1}<取扱日付不適:{2}>", lx, vbCrLf, cls.Toriatukai)
                                ps = String.Format("GetCSV Error:構造異常({0}行目):取扱日付異常[{1}]", lx, sy)
                                Exit Do
                            End If
                            ' Implicit String-to-Date conversion; it runs only after DateCheck has
                            ' passed.
                            cls.ToriatukaiBi = sy

                            ' Success means this account already holds a row with the same date
                            ' and Bango, so the record is skipped and adds nothing to clsMeisai or
                            ' the totals. NoData means the row is new and processing continues.
                            ' Any other code stops the read with that result.
                            clsRet = InsertCheck_GetCSV_Check(cls.ToriatukaiBi, cls.Bango)
                            If clsRet.ResCode = DalbedexFuncClass.RetCode.NoData Then
                                '全社一緒の時だけ削除・新規とする
                            ElseIf clsRet.ResCode = DalbedexFuncClass.RetCode.Success Then
                                Continue Do
                            Else
                                procFlag = clsRet.ResCode
                                msg = clsRet.Message
                                ps = clsRet.LogString
                                th = clsRet.InnerException
                                Exit Do
                            End If

                            ' An empty amount field leaves its amount at 0. Example: \1,234
                            ' becomes 1234 after rx and passes rn, while 1.5 or 12a fails the
                            ' record.
                            If Not String.IsNullOrEmpty(cls.Siharai) Then
                                sy = rx.Replace(cls.Siharai, "")
                                If rn.IsMatch(sy) = False Then
                                    procFlag = DalbedexFuncClass.RetCode.Err
                                    msg = String.Format("CSVファイル読込に失敗しました。({0}行目){1}<お支払金額不適:{2}>", lx, vbCrLf, cls.Siharai)
                                    ps = String.Format("GetCSV Error:構造異常({0}行目):お支払金額異常[{1}]", lx, cls.Siharai)
                                    Exit Do
                                End If
                                cls.SiharaiGaku = DalbedexFuncClass.StrToL(sy)
                            End If
                            If Not String.IsNullOrEmpty(cls.Azukari) Then
                                sy = rx.Replace(cls.Azukari, "")
                                If rn.IsMatch(sy) = False Then
                                    procFlag = DalbedexFuncClass.RetCode.Err
                                    msg = String.Format("CSVファイル読込に失敗しました。({0}行目){1}<お預り金額不適:{2}>", lx, vbCrLf, cls.Azukari)
                                    ps = String.Format("GetCSV Error:構造異常({0}行目):お預り金額異常[{1}]", lx, cls.Azukari)
                                    Exit Do
                                End If
                                cls.AzukariGaku = DalbedexFuncClass.StrToL(sy)
                            End If
                            ' An Integer in Boolean context is True when nonzero. AzukariGaku wins
                            ' when both amounts are set, and a row with both at zero keeps None.
                            If cls.AzukariGaku Then
                                cls.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Nyukin
                            ElseIf cls.SiharaiGaku Then
                                cls.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Syukin
                            End If

                            ' Only a Tekiyo that rd matches as a whole gets a DenpyoNo. Worked
                            ' example: 12345-6789 gives groups 12, 345 and 6789, so DenpyoNo = 12
                            ' * 10000000 + 345 = 120000345.
                            If Not String.IsNullOrEmpty(cls.Tekiyo) Then
                                Dim mt As Match = rd.Match(cls.Tekiyo)

                                If mt.Success Then
                                    Dim d1, d2 As Integer
                                    d1 = DalbedexFuncClass.StrToL(mt.Groups(1).Value)
                                    d2 = DalbedexFuncClass.StrToL(mt.Groups(2).Value)
                                    cls.DenpyoNo = d1 * 10000000 + d2
                                End If
                            End If

                            Me.clsMeisai.Add(cls)

                            ' Meisai counts kept rows, Nyukin sums AzukariGaku and Syukin sums
                            ' SiharaiGaku, so skipped records add nothing to the header.
                            With clsHeader
                                .Meisai += 1
                                .Nyukin += cls.AzukariGaku
                                .Syukin += cls.SiharaiGaku
                            End With

                            ' Tracks the earliest date of each kind for InsertCheck_Check; rows
                            ' with Nyusyukin None are not counted.
                            If Not cls.ToriatukaiBi.Equals(Date.MinValue) Then
                                If cls.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Nyukin Then
                                    If cls.ToriatukaiBi < dayNyukin Then
                                        dayNyukin = cls.ToriatukaiBi
                                    End If
                                ElseIf cls.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Syukin Then
                                    If cls.ToriatukaiBi < daySyukin Then
                                        daySyukin = cls.ToriatukaiBi
                                    End If
                                End If
                            End If
                        End If
                    Loop
                End Using

                ' A file with only the header, or whose rows were all skipped as already imported,
                ' ends as NoData.
                If procFlag = DalbedexFuncClass.RetCode.Success AndAlso Me.clsMeisai.Count <= 0 Then
                    procFlag = DalbedexFuncClass.RetCode.NoData
                    ps = String.Format("GetCSV Error:データなし")
                End If
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                ' MalformedLineException supplies its own line number for msg, while ps records lx
                ' as well.
                procFlag = DalbedexFuncClass.RetCode.Exception
                msg = String.Format("CSVファイル読込に失敗しました。({0}行目){1}<形式異常>{1}[{2}]", ex.LineNumber, vbCrLf, ex.Message)
                ps = String.Format("GetCSV Error({0}行目):<{1}>(LineNumber=[{2}]){3}{4}{5}{4}", lx, ex.GetType.ToString, ex.LineNumber, ex.Message, vbCrLf, ex.StackTrace)
                th = ex
            Catch ex As Exception
                procFlag = DalbedexFuncClass.RetCode.Exception
                msg = String.Format("CSVファイル読込に失敗しました。({0}行目){1}<{2}>{1}[{3}]", lx, vbCrLf, ex.GetType.ToString, ex.Message)
                ps = String.Format("GetCSV Error({0}行目):<{1}>{2}{3}{4}{3}", lx, ex.GetType.ToString, ex.Message, vbCrLf, ex.StackTrace)
                th = ex
            End Try
        End If

        ' The file path is appended only to a non-empty log text, so a clean read returns an empty
        ' ps.
        If Not String.IsNullOrEmpty(ps) Then
            ps = String.Format("{0}: File=[{1}]", ps, Me.execFile)
        End If

        Return New CsBillException(procFlag, msg, ps, th)
    End Function
    ''' <summary>
    ''' Counts T04_口座明細 rows, joined to their T03_口座 header, that match the account in clsHeader,
    ''' the given date and the given 番号. More than zero returns Success and zero returns NoData, and
    ''' the caller reads Success as already imported. A new connection is opened on each call, which
    ''' means once per CSV row.
    ''' </summary>
    Private Function InsertCheck_GetCSV_Check(ByVal gday As Date, ByVal gno As String) As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Const tblname As String = "T04"

        Dim obj As Object
        Dim num As Integer = 0

        Try
            Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                csCon.Open()

                Using csCmd As New SqlClient.SqlCommand
                    csCmd.Connection = csCon
                    csCmd.CommandType = CommandType.Text
                    csCmd.CommandText = String.Format("{0}; " &
                                                      "select COUNT(*) from [T03_口座] as H " &
                                                      "inner join [T04_口座明細] as M " &
                                                      "  on M.[Ｎｏ]=H.[Ｎｏ] " &
                                                      "where (H.[口座コード]=@koza)  " &
                                                      " and (M.[取扱日]=@day)  " &
                                                      " and (M.[番号]=@bango);",
                                                      DalbedexFuncClass.SQLSetString)

                    With csCmd.Parameters
                        .Add("@koza", SqlDbType.Int).Value = Me.clsHeader.KozaCode
                        .Add("@day", SqlDbType.Date).Value = gday
                        .Add("@bango", SqlDbType.NVarChar, 10).Value = gno
                    End With

                    obj = csCmd.ExecuteScalar
                End Using

                ' Nothing or DBNull leaves num at 0, which gives NoData.
                If Not obj Is Nothing AndAlso Not obj.Equals(DBNull.Value) Then
                    num = obj
                End If
            End Using

            If num <= 0 Then
                procFlag = DalbedexFuncClass.RetCode.NoData
            End If
        Catch ex As SqlClient.SqlException
            procFlag = DalbedexFuncClass.DBError(ex, tblname, ps, msg)
            th = ex
        Catch ex As Exception
            procFlag = DalbedexFuncClass.DBError(ex, tblname, ps, msg)
            th = ex
        End Try

        Return New CsBillException(procFlag, msg, ps, th)
    End Function
    ''' <summary>
    ''' For each kept row with a nonzero DenpyoNo, reads the voucher with that Ｎｏ from T01_売上 for
    ''' Nyukin rows or T10_仕入 for Syukin rows. It copies the farmer code, 区分コード, product code,
    ''' quantity and name into the row. A positive 件数 sets DenpyoExists, which InsertData counts and
    ''' reports, and a voucher that is not found changes nothing.
    ''' </summary>
    Private Function InsertCheck_GetDenpyo() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Const tableH As String = "T01"
        Const tableT As String = "T10"

        ' tbl names the table queried last and is passed to DBError when a query throws.
        Dim tbl As String = ""
        Dim val As Integer
        Try
            Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                csCon.Open()

                Using tblDenpyo As New DataTable("Denpyo")
                    Using csCmd1 As New SqlClient.SqlCommand, csCmd2 As New SqlClient.SqlCommand
                        csCmd1.Connection = csCon
                        csCmd1.CommandType = CommandType.Text
                        ' The joined 件数 counts T04_口座明細 rows that already use this 伝票Ｎｏ with the
                        ' same 入出金区分 as the query's own kind.
                        csCmd1.CommandText = String.Format("{0}; " &
                                                           "select  " &
                                                           " T.[農家顧客コード], " &
                                                           " T.[区分コード], " &
                                                           " T.[商品コード], " &
                                                           " T.[数量], " &
                                                           " T.[商品名], " &
                                                           " K.[件数] " &
                                                           "from [T01_売上] as T " &
                                                           "left outer join " &
                                                           "(select  " &
                                                           "  [伝票Ｎｏ], " &
                                                           "  count(*) as 件数 " &
                                                           " from [T04_口座明細] " &
                                                           " where [入出金区分]={1}" &
                                                           " group by [伝票Ｎｏ]" &
                                                           ") as K " &
                                                           "  on K.[伝票Ｎｏ]=T.[Ｎｏ] " &
                                                           "where T.[Ｎｏ]=@no;",
                                                           DalbedexFuncClass.SQLSetString,
                                                           CShort(CsBillFuncClass.EnumNyuSyukin.Nyukin))
                        csCmd1.Parameters.Add("@no", SqlDbType.Int)

                        csCmd2.Connection = csCon
                        csCmd2.CommandType = CommandType.Text
                        csCmd2.CommandText = String.Format("{0}; " &
                                                           "select  " &
                                                           " T.[農家顧客コード], " &
                                                           " T.[区分コード], " &
                                                           " T.[商品コード], " &
                                                           " T.[数量], " &
                                                           " T.[商品名], " &
                                                           " K.[件数] " &
                                                           "from [T10_仕入] as T " &
                                                           "left outer join " &
                                                           "(select  " &
                                                           "  [伝票Ｎｏ], " &
                                                           "  count(*) as 件数 " &
                                                           " from [T04_口座明細] " &
                                                           " where [入出金区分]={1}" &
                                                           " group by [伝票Ｎｏ]" &
                                                           ") as K " &
                                                           " on K.[伝票Ｎｏ]=T.[Ｎｏ] " &
                                                           "where T.[Ｎｏ]=@no;",
                                                           DalbedexFuncClass.SQLSetString,
                                                           CShort(CsBillFuncClass.EnumNyuSyukin.Syukin))
                        csCmd2.Parameters.Add("@no", SqlDbType.Int)

                        ' Both commands and adapters are built once and reused for every row; only
                        ' the @no value changes.
                        Using ad1 As New SqlClient.SqlDataAdapter(csCmd1), ad2 As New SqlClient.SqlDataAdapter(csCmd2)
                            For Each clsM As MeisaiClass In clsMeisai
                                ' An Integer in Boolean context, so DenpyoNo 0 skips the row. A
                                ' row with Nyusyukin None runs neither query, and the cleared
                                ' table leaves it unchanged.
                                If clsM.DenpyoNo Then
                                    ' Rows are cleared before each Fill so Rows(0) is always the
                                    ' current voucher. The columns created by the first Fill are
                                    ' reused by later fills from either query, since both select
                                    ' the same names.
                                    tblDenpyo.Rows.Clear()
                                    If clsM.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Nyukin Then
                                        tbl = tableH
                                        csCmd1.Parameters("@no").Value = clsM.DenpyoNo
                                        ad1.Fill(tblDenpyo)
                                    ElseIf clsM.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Syukin Then
                                        tbl = tableT
                                        csCmd2.Parameters("@no").Value = clsM.DenpyoNo
                                        ad2.Fill(tblDenpyo)
                                    End If

                                    ' Only the first returned row is used, and 区分コード reaches Kubun
                                    ' through an implicit conversion to the enum.
                                    If tblDenpyo.Rows.Count > 0 Then
                                        With tblDenpyo.Rows(0)
                                            clsM.NoukaCode = .Item("農家顧客コード")
                                            clsM.Kubun = .Item("区分コード")
                                            clsM.SyohinCode = .Item("商品コード")
                                            ' 数量 is read into an Integer first, and a value
                                            ' outside the Short range leaves Suryo at 0.
                                            val = .Item("数量")
                                            If val >= Short.MinValue AndAlso val <= Short.MaxValue Then
                                                clsM.Suryo = val
                                            End If
                                            clsM.SyohinName = .Item("商品名").ToString
                                            ' 件数 is DBNull when the left join found no earlier
                                            ' row, which leaves DenpyoExists False.
                                            If .Item("件数") IsNot DBNull.Value AndAlso CInt(.Item("件数")) > 0 Then
                                                clsM.DenpyoExists = True
                                            End If
                                        End With
                                    End If
                                End If
                            Next
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As SqlClient.SqlException
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            th = ex
        Catch ex As Exception
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            th = ex
        End Try

        Return New CsBillException(procFlag, msg, ps, th)
    End Function
    ''' <summary>
    ''' Compares the earliest Nyukin date with the latest 終了日 in T07_請求, and the earliest Syukin
    ''' date with the latest 終了日 in T12_支払. A date on or before that end date returns Abort with a
    ''' message ending in the question the completion handler shows; otherwise the result is
    ''' Success. When both dates are still MaxValue no query runs, and Success is returned with
    ''' empty texts.
    ''' </summary>
    Private Function InsertCheck_Check() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Dim tbl As String = ""
        If Not dayNyukin.Equals(Date.MaxValue) OrElse Not daySyukin.Equals(Date.MaxValue) Then
            Try
                Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    csCon.Open()

                    Using csCmd As New SqlClient.SqlCommand
                        Dim val As Object
                        Dim day As Date
                        csCmd.Connection = csCon
                        csCmd.CommandType = CommandType.Text

                        If Not dayNyukin.Equals(Date.MaxValue) Then
                            tbl = "T07"
                            csCmd.CommandText = String.Format("{0}; " &
                                                              "select MAX(T.[終了日]) from [T07_請求] as T;",
                                                              DalbedexFuncClass.SQLSetString)
                            val = csCmd.ExecuteScalar
                            If Not val Is Nothing AndAlso Not val.Equals(DBNull.Value) Then
                                day = val
                                ' Example: if the latest 終了日 is day D, a first Nyukin row dated D
                                ' already counts as inside the billed period, while one dated D +
                                ' 1 does not.
                                If dayNyukin <= day Then
                                    procFlag = DalbedexFuncClass.RetCode.Abort
                                    msg = "請求済み期間内のデータが存在します。"
                                    ps = String.Format("請求済み期間内(最新請求日=[{0:yyyy/MM/dd}],最初入金日=[{1:yyyy/MM/dd}])", day, dayNyukin)
                                End If
                            End If
                        End If

                        If Not daySyukin.Equals(Date.MaxValue) Then
                            tbl = "T12"
                            csCmd.CommandText = String.Format("{0}; " &
                                                              "select MAX(T.[終了日]) from [T12_支払] as T;",
                                                              DalbedexFuncClass.SQLSetString)
                            val = csCmd.ExecuteScalar
                            If Not val Is Nothing AndAlso Not val.Equals(DBNull.Value) Then
                                day = val
                                If daySyukin <= day Then
                                    procFlag = DalbedexFuncClass.RetCode.Abort
                                    ' When both sides fall inside, the two lines of msg are joined
                                    ' with a line break.
                                    If Not msg = "" Then
                                        msg &= vbCrLf
                                    End If
                                    msg &= "支払済み期間内のデータが存在します。"
                                    ps = String.Format("支払済み期間内(最新支払日=[{0:yyyy/MM/dd}],最初出金日=[{1:yyyy/MM/dd}])", day, daySyukin)
                                End If
                            End If
                        End If
                    End Using

                    If procFlag = DalbedexFuncClass.RetCode.Success Then
                        ps = String.Format("請求/支払期間外(最初入金日=[{0:yyyy/MM/dd}],最初出金日=[{1:yyyy/MM/dd}])", dayNyukin, daySyukin)
                    ElseIf procFlag = DalbedexFuncClass.RetCode.Abort Then
                        ' The question is appended once, after both checks have run.
                        msg &= vbCrLf
                        msg &= "読込を実行しますか？"
                    End If
                End Using
            Catch ex As SqlClient.SqlException
                procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
                th = ex
            Catch ex As Exception
                procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
                th = ex
            End Try
        End If

        Return New CsBillException(procFlag, msg, ps, th)
    End Function

    ''' <summary>
    ''' Earliest dated Nyukin and Syukin row of the current import, with MaxValue meaning none.
    ''' InsertCheck and InsertCheck_GetCSV write them, and InsertCheck_Check reads them.
    ''' </summary>
    Private dayNyukin As Date = Date.MaxValue
    Private daySyukin As Date = Date.MaxValue

    ''' <summary>
    ''' Writes clsHeader and then every clsMeisai row inside one transaction on one connection.
    ''' sp_T03_口座登録 with the SinkiTouroku flag returns the new Ｎｏ through the InputOutput parameter.
    ''' Each row then goes to sp_T04_口座明細登録 under that Ｎｏ, with MeisaiNo numbered from 1, and the
    ''' transaction commits only if every call reported Success.
    ''' </summary>
    Private Function InsertData() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Dim spp As DalbedexFuncClass.SPSyori = DalbedexFuncClass.SPSyori.SinkiTouroku
        Dim spName As String = CsBillFuncClass.GetAlias(GetType(DalbedexFuncClass.SPSyori), spp)
        Dim tbl As String = "T03"

        ' No starts at 0 so that the logs show 0 until the procedure returns the new key.
        clsHeader.No = 0
        Dim lineID As Short = 0
        Dim dupCount As Integer = 0

        Try
            Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                csCon.Open()

                Using csTrn As SqlClient.SqlTransaction = csCon.BeginTransaction("T03T04_Insert")
                    Using csCmd As New SqlClient.SqlCommand()
                        csCmd.Connection = csCon
                        csCmd.Transaction = csTrn
                        csCmd.CommandType = CommandType.StoredProcedure
                        csCmd.CommandText = "sp_T03_口座登録"

                        With csCmd.Parameters
                            .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(spp)
                            .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = CsBillCommonClass.MyXMLData.OpereCode
                            ' Passed as DBNull and read back after the call; the value becomes the
                            ' key for every detail row.
                            .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = DBNull.Value '出力
                            .Add("@p_口座コード", SqlDbType.Int).Value = Me.clsHeader.KozaCode
                            .Add("@p_日付", SqlDbType.Date).Value = Me.clsHeader.Hiduke
                            .Add("@p_明細数", SqlDbType.Int).Value = Me.clsHeader.Meisai
                            .Add("@p_入金金額", SqlDbType.Int).Value = Me.clsHeader.Nyukin
                            .Add("@p_出金金額", SqlDbType.Int).Value = Me.clsHeader.Syukin
                            .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = Me.clsHeader.Tekiyo
                            .Add("@p_年", SqlDbType.SmallInt).Value = Me.clsHeader.Nen
                            .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                        End With

                        csCmd.ExecuteNonQuery()

                        '戻り値によるエラー処理
                        procFlag = DalbedexFuncClass.DBError(CInt(csCmd.Parameters("@p_RetValue").Value), tbl, ps, msg)
                        '成功の場合
                        If procFlag = DalbedexFuncClass.RetCode.Success Then
                            ' Implicit conversion of the output value; a non-success return leaves
                            ' No at 0.
                            Me.clsHeader.No = csCmd.Parameters("@p_Ｎｏ").Value
                            ps = String.Format("DataPut-Success({0})", tbl)
                        End If

                        '処理ログ
                        If Not String.IsNullOrEmpty(ps) Then
                            ' ps is cleared after each logged step, so the final log block only
                            ' sees text from a later failure.
                            ps = String.Format("{0}: No=[{1}]: {2}処理", ps, Me.clsHeader.No, spName)
                            DalbedexFuncClass.LogPut("ＣＳＶ読込口座一覧", "<CSV読込実行>" & ps)
                            ps = ""
                        End If
                    End Using

                    '-----T03終わり-----


                    '-----T04-----
                    If procFlag = DalbedexFuncClass.RetCode.Success Then
                        ' With no rows to write, procFlag stays Success and the header alone is
                        ' committed.
                        If Me.clsMeisai.Count <= 0 Then
                            tbl = "T04"
                            ps = String.Format("DataPut-Error({0}): 口座明細データなし: No=[{1}]", tbl, Me.clsHeader.No)
                            DalbedexFuncClass.LogPut("ＣＳＶ読込口座一覧", "<CSV読込実行>" & ps)
                            ps = ""
                        Else
                            tbl = "T04"
                            Using csCmd As New SqlClient.SqlCommand
                                csCmd.Connection = csCon
                                csCmd.Transaction = csTrn
                                csCmd.CommandType = CommandType.StoredProcedure
                                csCmd.CommandText = "sp_T04_口座明細登録"

                                'パラメータの設定
                                With csCmd.Parameters
                                    ' Each parameter is created once with DBNull, and only its
                                    ' value is replaced per row. The names here and in the loop
                                    ' must therefore match exactly.
                                    .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(spp)
                                    .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = CsBillCommonClass.MyXMLData.OpereCode
                                    .Add("@p_Ｎｏ", SqlDbType.Int).Value = Me.clsHeader.No
                                    .Add("@p_明細Ｎｏ", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_番号", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                    .Add("@p_明細区分", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                    .Add("@p_取扱日付", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                    .Add("@p_起算日", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                    .Add("@p_お支払金額", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                    .Add("@p_お預り金額", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                    .Add("@p_取引区分", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                    .Add("@p_摘要", SqlDbType.NVarChar, 50).Value = DBNull.Value
                                    .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_取扱日", SqlDbType.Date).Value = DBNull.Value
                                    .Add("@p_支払金額", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_預り金額", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_区分コード", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_商品コード", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_商品数量", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_商品名", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                    .Add("@p_入出金区分", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_伝票Ｎｏ", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_残高金額", SqlDbType.Int).Value = DBNull.Value
                                    .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                                End With

                                For Each clsM As MeisaiClass In Me.clsMeisai
                                    ' lineID numbers the rows 1, 2, 3 in clsMeisai order and is
                                    ' written back into MeisaiNo. Being a Short, it cannot count
                                    ' past 32767.
                                    lineID += 1
                                    clsM.MeisaiNo = lineID
                                    With csCmd
                                        '可変パラメータの設定
                                        .Parameters("@p_明細Ｎｏ").Value = clsM.MeisaiNo
                                        .Parameters("@p_番号").Value = clsM.Bango
                                        .Parameters("@p_明細区分").Value = clsM.MeisaiKubun
                                        .Parameters("@p_取扱日付").Value = clsM.Toriatukai
                                        .Parameters("@p_起算日").Value = clsM.Kisanbi
                                        .Parameters("@p_お支払金額").Value = clsM.Siharai
                                        .Parameters("@p_お預り金額").Value = clsM.Azukari
                                        .Parameters("@p_取引区分").Value = clsM.Torihiki
                                        .Parameters("@p_摘要").Value = clsM.Tekiyo
                                        .Parameters("@p_農家顧客コード").Value = clsM.NoukaCode
                                        .Parameters("@p_取扱日").Value = clsM.ToriatukaiBi
                                        .Parameters("@p_支払金額").Value = clsM.SiharaiGaku
                                        .Parameters("@p_預り金額").Value = clsM.AzukariGaku
                                        .Parameters("@p_確認フラグ").Value = CShort(clsM.Kakunin)
                                        .Parameters("@p_区分コード").Value = CShort(clsM.Kubun)
                                        .Parameters("@p_商品コード").Value = clsM.SyohinCode
                                        .Parameters("@p_商品数量").Value = clsM.Suryo
                                        .Parameters("@p_商品名").Value = clsM.SyohinName
                                        .Parameters("@p_入出金区分").Value = CShort(clsM.Nyusyukin)
                                        .Parameters("@p_伝票Ｎｏ").Value = clsM.DenpyoNo
                                        .Parameters("@p_残高金額").Value = clsM.Zandaka

                                        .ExecuteNonQuery()

                                        '戻り値によるエラー処理
                                        procFlag = DalbedexFuncClass.DBError(CInt(.Parameters("@p_RetValue").Value), tbl, ps, msg)
                                        '成功の場合
                                        If procFlag = DalbedexFuncClass.RetCode.Success Then
                                            ps = String.Format("DataPut-Success({0})", tbl)
                                            ' dupCount counts only rows that were inserted
                                            ' successfully and whose voucher number
                                            ' InsertCheck_GetDenpyo found already in use.
                                            If clsM.DenpyoExists Then
                                                dupCount += 1
                                            End If
                                        End If

                                        '処理ログ
                                        If Not String.IsNullOrEmpty(ps) Then
                                            ps = String.Format("{0}: No=[{1}], MeisaiNo=[{2}], Day=[{3:yyyy/MM/dd}]: {4}処理", ps, Me.clsHeader.No, lineID, clsM.ToriatukaiBi, spName)
                                            If clsM.DenpyoExists Then
                                                ' The log names the voucher kind from Nyusyukin: 仕入
                                                ' for Syukin and 売上 otherwise.
                                                ps &= String.Format(": {0}Ｎｏ重複(No=[{1}])", IIf(clsM.Nyusyukin = CsBillFuncClass.EnumNyuSyukin.Syukin, "仕入", "売上"), DalbedexFuncClass.DenNoToStr(clsM.DenpyoNo))
                                            End If
                                            DalbedexFuncClass.LogPut("ＣＳＶ読込口座一覧", "<CSV読込実行>" & ps)
                                            ps = ""
                                        End If
                                        ' Stops at the first row whose return value is not
                                        ' Success; the rollback below then also removes the
                                        ' header.
                                        If Not procFlag = DalbedexFuncClass.RetCode.Success Then Exit For
                                    End With
                                Next
                            End Using
                        End If
                    End If

                    ' Commit or rollback covers the header and all detail rows together. If an
                    ' exception leaves this block instead, disposing the uncommitted transaction
                    ' rolls it back.
                    If procFlag = DalbedexFuncClass.RetCode.Success Then
                        csTrn.Commit()
                    Else
                        csTrn.Rollback()
                    End If
                End Using
            End Using
        Catch ex As SqlClient.SqlException
            ' tbl tells which stage failed and selects the log format below: T03 for the header,
            ' or T04 with lineID for the detail row reached.
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            ps &= vbCrLf
            th = ex
        Catch ex As Exception
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            ps &= vbCrLf
            th = ex
        End Try

        '処理ログ
        If Not String.IsNullOrEmpty(ps) Then
            If tbl = "T03" Then
                ps = String.Format("{0}: No=[{1}]: {2}処理", ps, Me.clsHeader.No, spName)
            Else
                ps = String.Format("{0}: No=[{1}], MeisaiNo=[{2}]: {3}処理", ps, Me.clsHeader.No, lineID, spName)
            End If
        End If

        ' Only a successful import updates activeKey, so the refresh selects the new header. When
        ' dupCount is above 0, msg then holds the duplicate count for MesLogPut.
        If procFlag = DalbedexFuncClass.RetCode.Success Then
            Me.activeKey = Me.clsHeader.No
            If dupCount > 0 Then
                msg = String.Format("既存データと伝票Ｎｏが重複するデータが [{0}] 件ありました。", dupCount)
            End If
        End If

        Return New CsBillException(procFlag, msg, ps, th)
    End Function

    ''' <summary>
    ''' Looks at the detail rows of header activeKey, grouped by 入出金区分 and 農家顧客コード with the latest
    ''' 取扱日 of each, ignoring farmer code 0. For each Nyukin group it reads the farmer's latest 終了日
    ''' in T07_請求, and for each Syukin group in T12_支払. The first group whose 終了日 is on or after its
    ''' latest 取扱日 returns Abort with a question; other kinds are skipped.
    ''' </summary>
    Private Function DeleteCheck() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Dim tbl As String = ""
        Dim dept As String = ""
        Try
            Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                csCon.Open()


                Using tblDeleteCheck As New DataTable("DeleteCheck")
                    Using csCmd As New SqlClient.SqlCommand

                        csCmd.Connection = csCon
                        csCmd.CommandType = CommandType.Text
                        csCmd.CommandText = String.Format("{0}; " &
                                                          "select " &
                                                          "  T.[入出金区分], " &
                                                          "  T.[農家顧客コード], " &
                                                          "  MAX(T.[取扱日]) as 最新取扱日 " &
                                                          "from [T04_口座明細] as T " &
                                                          "where [Ｎｏ]=@no " &
                                                          "  and [農家顧客コード]<>0 " &
                                                          "group by T.[入出金区分], T.[農家顧客コード] " &
                                                          "order by T.[入出金区分], T.[農家顧客コード];",
                                                          DalbedexFuncClass.SQLSetString)


                        csCmd.Parameters.Add("@no", SqlDbType.Int).Value = activeKey

                        Using csAdap As New SqlClient.SqlDataAdapter(csCmd)
                            csAdap.Fill(tblDeleteCheck)
                        End Using
                    End Using

                    If tblDeleteCheck.Rows.Count > 0 Then
                        Using csCmd As New SqlClient.SqlCommand
                            csCmd.Connection = csCon
                            csCmd.CommandType = CommandType.Text
                            csCmd.Parameters.Add("@ncd", SqlDbType.Int).Value = DBNull.Value

                            ' The rows arrive ordered by 入出金区分, so the query text is rebuilt only
                            ' when the kind changes. The value -1 forces a rebuild for the first
                            ' row.
                            Dim nyuSyukin As Short = -1

                            Dim num As Integer
                            Dim newDay As Date
                            Dim ckdt As Object
                            Dim ckday As Date
                            For Each drw As DataRow In tblDeleteCheck.Rows
                                If CShort(drw("入出金区分")) <> nyuSyukin Then
                                    nyuSyukin = drw("入出金区分")
                                    If nyuSyukin = CsBillFuncClass.EnumNyuSyukin.Nyukin Then
                                        tbl = "T07"
                                        dept = "請求"
                                    ElseIf nyuSyukin = CsBillFuncClass.EnumNyuSyukin.Syukin Then
                                        tbl = "T12"
                                        dept = "支払"
                                    Else
                                        tbl = ""
                                    End If

                                    If Not tbl = "" Then
                                        ' The table name is built from tbl and dept, giving T07_請求
                                        ' or T12_支払; both parts come from the constants set just
                                        ' above.
                                        csCmd.CommandText = String.Format("{0}; " &
                                                                          "select TOP(1) [終了日] from [{1}_{2}]" &
                                                                          " where ([農家顧客コード]=@ncd)" &
                                                                          " order by [終了日] DESC;",
                                                                          DalbedexFuncClass.SQLSetString,
                                                                          tbl, dept)
                                    End If
                                End If

                                If Not String.IsNullOrEmpty(tbl) Then
                                    num = drw.Item("農家顧客コード")
                                    newDay = drw.Item("最新取扱日")

                                    csCmd.Parameters("@ncd").Value = num
                                    ckdt = csCmd.ExecuteScalar
                                    If Not ckdt Is Nothing AndAlso Not ckdt.Equals(DBNull.Value) Then
                                        ckday = ckdt

                                        ' Example: with the group's latest 取扱日 on day D, a latest
                                        ' 終了日 of D or later returns Abort and ends the loop, while
                                        ' D − 1 lets the loop go on.
                                        If ckday >= newDay Then
                                            procFlag = DalbedexFuncClass.RetCode.Abort
                                            msg = String.Format("{0}済みデータが存在します。{1}削除を実行しますか？", dept, vbCrLf)
                                            ps = String.Format("{0}済み: 農家CD=[{1}],取扱日=[{2}]; 最新{0}日=[{3}]", dept, num, newDay, ckday)
                                            Exit For
                                        End If
                                    End If
                                End If
                            Next
                        End Using
                    End If
                End Using
            End Using
        Catch ex As SqlClient.SqlException
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            ps &= vbCrLf
            th = ex
        Catch ex As Exception
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            ps &= vbCrLf
            th = ex
        End Try

        '処理ログ
        If Not String.IsNullOrEmpty(ps) Then
            ' activeKey is appended to any log text, including the DBError text after an
            ' exception.
            ps = String.Format("{0}: No=[{1}]", ps, activeKey)
        End If

        Return New CsBillException(procFlag, msg, ps, th)
    End Function
    Private Function DeleteData() As CsBillException
        Dim procFlag As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success

        Dim msg As String = ""
        Dim ps As String = ""
        Dim th As Exception = Nothing

        Dim spp As DalbedexFuncClass.SPSyori = DalbedexFuncClass.SPSyori.Sakujyo
        Dim spName As String = CsBillFuncClass.GetAlias(GetType(DalbedexFuncClass.SPSyori), spp)
        Const tbl As String = "T03"

        Try
            Using csCon As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                csCon.Open()

                Using csTrn As SqlClient.SqlTransaction = csCon.BeginTransaction("T03_Delete")
                    Using csCmd As New SqlClient.SqlCommand()
                        csCmd.Connection = csCon
                        csCmd.Transaction = csTrn
                        csCmd.CommandType = CommandType.StoredProcedure
                        csCmd.CommandText = "sp_T03_口座登録"

                        With csCmd.Parameters
                            .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(spp)
                            .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = CsBillCommonClass.MyXMLData.OpereCode
                            ' The same InputOutput parameter as in InsertData, carrying the key to
                            ' delete here.
                            .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, 0, 0, "", DataRowVersion.Current, Nothing)).Value = activeKey
                            .Add("@p_口座コード", SqlDbType.Int).Value = DBNull.Value
                            .Add("@p_日付", SqlDbType.Date).Value = DBNull.Value
                            .Add("@p_明細数", SqlDbType.Int).Value = DBNull.Value
                            .Add("@p_入金金額", SqlDbType.Int).Value = DBNull.Value
                            .Add("@p_出金金額", SqlDbType.Int).Value = DBNull.Value
                            .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                            .Add("@p_年", SqlDbType.SmallInt).Value = DBNull.Value
                            .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, 0, 0, "", DataRowVersion.Current, Nothing))
                        End With

                        csCmd.ExecuteNonQuery()

                        '戻り値によるエラー処理
                        procFlag = DalbedexFuncClass.DBError(CInt(csCmd.Parameters("@p_RetValue").Value), tbl, ps, msg)
                        '成功の場合
                        If procFlag = DalbedexFuncClass.RetCode.Success Then
                            ps = String.Format("DataPut-Success({0})", tbl)
                        End If
                    End Using

                    If procFlag = DalbedexFuncClass.RetCode.Success Then
                        csTrn.Commit()
                    Else
                        csTrn.Rollback()
                    End If
                End Using
            End Using
        Catch ex As SqlClient.SqlException
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            ps &= vbCrLf
            th = ex

        Catch ex As Exception
            procFlag = DalbedexFuncClass.DBError(ex, tbl, ps, msg)
            ps &= vbCrLf
            th = ex
        End Try
        '処理ログ
        If Not String.IsNullOrEmpty(ps) Then
            ps = String.Format("{0}: No=[{1}]: {2}処理", ps, Me.activeKey, spName)
        End If

        Return New CsBillException(procFlag, msg, ps, th)
    End Function
End Class
End Namespace
