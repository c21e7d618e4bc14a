' Provides a dialog for picking a farm customer record by name or reading. Text typed into
' LTextBox1 is stored through ParamName on validation, and a changed name discards any rows
' already loaded. Entering the grid schedules a query that refills DS.Tables(0) and then moves the
' selection to ActiveCode. The flags first, Progress and getFlag are shared: first holds off
' clearing and validation until the Shown handler runs, Progress marks a load in progress, and
' getFlag stops repeat queries until the name changes.
Imports ElreNix.DalbedexFuncClass
Imports CsBill.CsBillCommonClass
Imports System.Data.SqlClient
Imports CsBill

Namespace CsBill
Public Class dlgNouka

#Region "定数定義"
    ''' <summary>
    ''' The query selects three columns, so Form_Load trims any grid columns past this count; a
    ''' five-column grid loses its last two.
    ''' </summary>
    Private Shared ReadOnly DispColumnCount As Integer = 3 '表示列数

#End Region

#Region "変数定義"
    ''' <summary>
    ''' Zero means nothing is preselected, because DataPosition only moves the selection when the
    ''' code is above zero.
    ''' </summary>
    Private actCode As Integer = 0  '指定農家コード
    Private selName As String       '取得したい顧客の農家名（漢字）又はフリガナ
#End Region

#Region "プロパティー"
    '選択された農家コード
    Public Property ActiveCode() As Integer
        Get
            Return actCode
        End Get
        Set(ByVal value As Integer)
            actCode = value
        End Set
    End Property

    '取得した取引先の名称（漢字）
    Private Property ParamName() As String
        Get
            Return selName
        End Get
        Set(ByVal value As String)
            ' Compare with the old value before storing, so re-entering the same text keeps the
            ' loaded rows.
            Dim change_flag As Boolean = Not value.Equals(selName)
            selName = value
            LTextBox1.Text = selName
            ' While first is set, nothing is cleared. This also stops the nested DataInit call
            ' when Init(False) runs DataInit(All).
            If change_flag AndAlso Not first Then
                DataInit(ElreNix.DalbedexFuncClass.ClearState.Data)
            End If
        End Set
    End Property

#End Region

#Region "ユーザープロシージャー"
    '初期処理
    Private Sub Init(ByVal load As Boolean)
        If load Then
            ' On load, only the column count is fixed. Data setup waits for Shown, once the form
            ' is visible.
            While LDGV.ColumnCount > DispColumnCount
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While
        Else
            InitializeDialog(LDGV, BS)
            DataInit(ElreNix.DalbedexFuncClass.ClearState.All)
            LTextBox1.Focus()
            ' first is cleared last, so the reset above does not trigger clearing again in the
            ' setter or a query on grid Enter.
            first = False
        End If
    End Sub

    Private Sub DataInit(ByVal sFlag As ElreNix.DalbedexFuncClass.ClearState)
        ' Steps follow the enum's order. A state at or below Param also resets the name, and one at
        ' or below Data empties the rows.
        If sFlag <= ElreNix.DalbedexFuncClass.ClearState.Param Then
            ' Going through the setter also blanks LTextBox1.
            ParamName = ""
        End If
        If sFlag <= ElreNix.DalbedexFuncClass.ClearState.Data Then
            ' Resetting getFlag lets the next grid Enter run a new query.
            getFlag = False
            LDGV.GridSuspend()
            With DS.Tables(0)
                .Rows.Clear()
                .AcceptChanges()
            End With
            LDGV.GridResume(False)
            DispCount()
        End If
    End Sub

    '最終更新日以降のデータを取り直す（初期処理とは別処理）
    Private Sub InvokeDataGet(ByVal sender As Object, ByVal e As System.EventArgs)
        DataGet()
        ' An empty result skips positioning, but focus still moves to the grid.
        If DataCount > 0 Then
            DataPosition()
        End If
        LDGV.Focus()
    End Sub

    Private Function DataGet() As ElreNix.DalbedexFuncClass.RetCode
        Dim ret As ElreNix.DalbedexFuncClass.RetCode = RetCode.Success
        Const MyTableName As String = "M_NOUKA"
        Dim sMessage As String = ""
        Dim MesText As String = ""

        ' Progress blocks the Enter handler from queuing another load and silences validation
        ' warnings while loading.
        Progress = True
        ' Old rows are cleared first, so an error or a missing setting leaves the grid empty.
        DataInit(ElreNix.DalbedexFuncClass.ClearState.Data)
        LDGV.GridSuspend()
        If String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS) Then
            '必須設定項目なし→エラー終了
            ret = RetCode.Err
            MesText = "基本設定が設定されていません。" & vbCrLf & "設定処理を実行してから実行して下さい。"
            sMessage = String.Format("設定なし:資金DB接続情報")
        ElseIf String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DataBlockID) Then
            '必須設定項目なし→エラー終了
            ret = RetCode.Err
            MesText = "基本設定が設定されていません。" & vbCrLf & "設定処理を実行してから実行して下さい。"
            sMessage = String.Format("設定なし:データブロックID")
        Else
            ' Only rows with either customer or supplier flag set to 1 are returned. The name
            ' filter is added only when a name was entered.
            Dim sWhere As String = " where (([販売顧客]=1) or ([仕入れ先]=1))"
            If Not String.IsNullOrEmpty(ParamName) Then
                ' The single @nm parameter is matched against both the name and the reading.
                sWhere &= " and (([農家名] like @nm) or ([フリガナ] like @nm))"
            End If
            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cmd As New SqlCommand
                            With cmd
                                .Connection = cn
                                .CommandType = CommandType.Text
                                ' SQLSetString runs as a separate statement ahead of the select in
                                ' the same batch.
                                .CommandText = String.Format("{0}; select [NID], RTRIM([農家名]) as 農家名, RTRIM([フリガナ]) as フリガナ from [uf_圃場DB_取引先](@bid){1} order by [NID];", SQLSetString, sWhere)
                                .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                                If Not String.IsNullOrEmpty(ParamName) Then
                                    .Parameters.Add("@nm", SqlDbType.NVarChar, 42).Value = SQLEscapeForLike(ParamName)
                                End If
                            End With

                            Using da As New SqlDataAdapter(cmd)
                                da.Fill(DS.Tables(0))
                            End Using
                        End Using
                        If DataCount <= 0 Then
                            ret = RetCode.NoData
                            MesText = "該当するデータはありません。"
                            sMessage = "該当データなし"
                        Else
                            sMessage = String.Format("データあり:[{0}]件", DataCount)
                        End If
                    Finally
                        ' Closing in Finally releases the connection even when Fill throws.
                        cn.Close()
                    End Try
                End Using
            Catch ex As SqlException
                ' Both exception branches map the error through DBError into a RetCode and end the
                ' log text with a line break.
                ret = CType(DBError(ex, MyTableName, sMessage, MesText), ElreNix.DalbedexFuncClass.RetCode)
                sMessage &= vbCrLf
            Catch ex As Exception
                ret = CType(DBError(ex, MyTableName, sMessage, MesText), ElreNix.DalbedexFuncClass.RetCode)
                sMessage &= vbCrLf
            End Try
        End If
        LDGV.GridResume(False)
        ' The flag is set even after an error or no data, so re-entering the grid does not query
        ' again until the name changes.
        getFlag = True '取得済み
        DispCount()

        If Not String.IsNullOrEmpty(sMessage) Then
            sMessage = String.Format("{0}:Name=[{1}]", sMessage, ParamName)
        End If

        MesLogPut(ret, sMessage, MesText, "農家顧客マスタ取得")
        Progress = False
        Return ret
    End Function

    Private Sub DataPosition()
        If ActiveCode > 0 AndAlso BS.Count > 0 Then
            Dim ix As Integer = BS.Find("NID", ActiveCode)
            ' A code not among the rows falls back to the first row. For example, ActiveCode 25
            ' with no NID 25 selects position 0.
            If ix < 0 Then ix = 0
            BS.Position = ix
        End If
    End Sub

#End Region

#Region "イベントプロシージャー"
    '初回表示時
    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Init(True)
    End Sub

    '画面が初期設定された後
    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Init(False)
    End Sub

    '画面遷移前にデータを取得
    Private Sub DataGridView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDGV.Enter
        ' Skipped before setup finishes, during a load, or when rows are already fetched.
        If first OrElse Progress OrElse getFlag Then Exit Sub
        ' Deferred with BeginInvoke so the load runs after the Enter event completes.
        BeginInvoke(New EventHandler(AddressOf InvokeDataGet))
    End Sub

#Region "入力チェック"
    'TextBoxの入力チェックOK時処理
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox1.Validating
        If first Then Exit Sub
        Dim htb As ElreNix.LTextBox = CType(sender, ElreNix.LTextBox)
        ' With an input error, the user is warned and focus returns to the box. The name is not
        ' applied.
        If htb.ErrorMessage <> "" Then
            If Not Progress Then
                MesDisp(MesKubun.Warning, htb.ErrorMessage, "入力エラー")
            End If
            htb.Focus()
            Exit Sub
        End If
        If Not Progress Then
            ' The column number comes from the control name: "LTextBox1" becomes "1", which gives
            ' 1.
            Dim col As Integer = CInt(StrToL(Replace(htb.Name, "LTextBox", "")))
            If col = 1 Then
                ' Text is cut to MaxLength before it is written back and stored as the search
                ' name.
                Dim txt As String = MojiCut(htb.Text, htb.MaxLength, False)
                htb.Text = txt
                ParamName = txt
            End If
        End If
    End Sub

#End Region
#End Region

End Class
End Namespace
