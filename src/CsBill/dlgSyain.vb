' Presents a searchable list of operator records from the database and optionally highlights a
' preset code. Form load trims the grid to three columns, and the Shown event initializes the
' grid, clears everything and sets first to False. Until then, the Enter and Validating handlers
' do nothing. Validating the text box stores a trimmed name in ParamName, which empties the table
' when the name changes. Entering the grid then queues DataGet, which refills DS.Tables(0), and
' DataPosition moves to ActiveCode. Progress, getFlag and first are shared guards that stop these
' handlers from re-entering during a fetch.
Namespace CsBill
Public Class dlgSyain
    Inherits dlgSelBase
    ''' <summary>
    ''' Code of the row to select after loading. A value of 0 or below means no row is preselected,
    ''' because DataPosition only acts when it is greater than 0.
    ''' </summary>
    Private actCode As Integer = 0
    Private selName As String

    ''' <summary>
    ''' Grid columns after the first three are removed when the form loads.
    ''' </summary>
    Private Shared ReadOnly DispColumnCount As Integer = 3

    Public Property ActiveCode() As Integer
        Get
            Return actCode
        End Get
        Set(ByVal value As Integer)
            actCode = value
        End Set
    End Property

    Private Property ParamName() As String
        Get
            Return selName
        End Get
        Set(ByVal value As String)
            ' The comparison happens before assignment, so the very first set counts as a change.
            ' The value must not be Nothing, because Equals is called on it.
            Dim chk As Boolean = Not value.Equals(selName)
            selName = value
            LTextBox1.Text = selName
            If chk Then
                ' While first is still True, the table is not cleared here. DataInit(All) at
                ' startup sets the name and then clears the data itself.
                If Not first Then
                    DataInit(ElreNix.DalbedexFuncClass.ClearState.Data)
                End If
            End If
        End Set
    End Property

    Private Sub Init(ByVal load As Boolean)
        If load Then
            While LDGV.ColumnCount > DispColumnCount
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While
        Else
            '初期処理
            ' DataGridView設定
            InitializeDialog(LDGV, BS)

            ' All is at or below both thresholds, so this clears the name and the table. The
            ' setter does not call DataInit again, because first is still True.
            DataInit(ElreNix.DalbedexFuncClass.ClearState.All)

            LTextBox1.Focus()
            ' Only from this point do grid Enter and text Validating start triggering fetches.
            first = False
        End If
    End Sub

    Private Sub DataInit(ByVal sFlag As ElreNix.DalbedexFuncClass.ClearState)
        ' Lower ClearState values clear more. A value at or below Param also resets the name, and
        ' one at or below Data empties the table.
        If sFlag <= ElreNix.DalbedexFuncClass.ClearState.Param Then
            ' フィルタ初期化
            ParamName = ""
        End If
        If sFlag <= ElreNix.DalbedexFuncClass.ClearState.Data Then
            ' データ初期化
            getFlag = False
            LDGV.GridSuspend()
            With DS.Tables(0)
                .Rows.Clear()
                ' AcceptChanges keeps the cleared rows from staying as pending deletions.
                .AcceptChanges()
            End With
            LDGV.GridResume(False)
            DispCount()
        End If
    End Sub

    Private Sub InvokeDataGet(ByVal sender As Object, ByVal e As System.EventArgs)
        DataGet()
        ' Positioning only runs when the fetch returned at least one row.
        If DataCount > 0 Then     ' 件数が取得できたら
            '  件数に応じて表示モード設定
            DataPosition()
        End If
        LDGV.Focus()
    End Sub

    ''' <summary>
    ''' 社員データ取得
    ''' </summary>
    ''' <remarks></remarks>
    Private Function DataGet() As ElreNix.DalbedexFuncClass.RetCode
        Dim ret As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success
        Dim TName As String = "M_OPERE"
        Dim LogST As String = ""
        Dim MsgST As String = ""

        Progress = True
        ' Emptying the table first means a failed or empty query leaves no stale rows behind.
        DataInit(ElreNix.DalbedexFuncClass.ClearState.Data)    ' データテーブルを初期化

        ' グリッドサスペンド
        LDGV.GridSuspend()

        If String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS) Then
            ret = ElreNix.DalbedexFuncClass.RetCode.Err
            MsgST = "基本設定が設定されていません。" & vbCrLf & "設定処理を実行してから実行して下さい。"
            LogST = String.Format("設定なし:資金DB接続情報")
        ElseIf String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DataBlockID) Then
            ret = ElreNix.DalbedexFuncClass.RetCode.Err
            MsgST = "基本設定が設定されていません。" & vbCrLf & "設定処理を実行してから実行して下さい。"
            LogST = String.Format("設定なし:データブロックID")
        Else
            Dim sWhere As String = ""
            ' The name filter is added only when a name is set, and it matches either the name or
            ' the reading column through the same @nm.
            If Not String.IsNullOrEmpty(ParamName) Then
                sWhere &= " and (([OP名] like @nm) or ([フリガナ] like @nm))"
            End If
            Try
                Using cn As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cms As New SqlClient.SqlCommand
                            With cms
                                .Connection = cn
                                .CommandType = CommandType.Text
                                '　2014/07/11 OP名 RTRIM(OP名)　社員IDをコードとして表示追加
                                .CommandText = String.Format("{0}; select [OPコード], RTRIM([OP名]) as OP名, RTRIM([フリガナ]) as フリガナ from [uf_圃場DB_社員](@bid) where ([OPコード] is not NULL){1} order by [OPコード];", ElreNix.DalbedexFuncClass.SQLSetString, sWhere)
                                ' The SQL text holds only fixed fragments. The typed name reaches
                                ' the server only as the bound @nm value, which has been passed
                                ' through SQLEscapeForLike.
                                .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                                If Not String.IsNullOrEmpty(sWhere) Then
                                    .Parameters.Add("@nm", SqlDbType.NVarChar, 42).Value = ElreNix.DalbedexFuncClass.SQLEscapeForLike(ParamName)
                                End If
                            End With

                            Using da As New SqlClient.SqlDataAdapter(cms)
                                ' データテーブルに格納
                                da.Fill(DS.Tables(0))
                            End Using
                        End Using

                        ' If the fill yields zero rows, the result is NoData and the user gets a
                        ' message, rather than Success.
                        If DataCount <= 0 Then
                            ret = ElreNix.DalbedexFuncClass.RetCode.NoData
                            MsgST = "該当するデータはありません。"
                            LogST = "該当データなし"
                        Else
                            LogST = String.Format("データあり:[{0}]件", DataCount)
                        End If

                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sql_ex As SqlClient.SqlException
                ' In both catch branches, the result code comes from DBError. A line break is then
                ' appended to the log text.
                ret = ElreNix.DalbedexFuncClass.DBError(sql_ex, TName, LogST, MsgST)
                LogST &= vbCrLf

            Catch ex As Exception
                ret = ElreNix.DalbedexFuncClass.DBError(ex, TName, LogST, MsgST)
                LogST &= vbCrLf
            End Try
        End If

        ' グリッドレジューム
        LDGV.GridResume(False)

        ' 件数取得フラグOFF、件数表示ON
        getFlag = False
        DispCount()

        ' The searched name is added only when there is log text. For example, "該当データなし" becomes
        ' "該当データなし:Name=[山]".
        If Not String.IsNullOrEmpty(LogST) Then
            LogST = String.Format("{0}:Name=[{1}]", LogST, ParamName)
        End If
        '「基本-オペレータマスタ取得」
        MesLogPut(ret, LogST, MsgST, "オペレータマスタ取得")

        ' Clearing Progress re-enables the Enter and Validating handlers.
        Progress = False
        Return ret
    End Function

    Private Sub DataPosition()
        If ActiveCode > 0 AndAlso BS.Count > 0 Then
            ' Find returns a negative index when the code is not in the list. For example,
            ' ActiveCode 5 with no matching row moves the selection to row 0.
            Dim index As Integer = BS.Find("OPコード", ActiveCode)
            If index < 0 Then
                index = 0
            End If
            BS.Position = index
        End If
    End Sub

    Private Sub Form_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Init(True)
    End Sub

    Private Sub frm_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Init(False)
    End Sub

    Private Sub DataGridView_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LDGV.Enter
        ' データ取得
        If Not first Then
            If Not Progress Then
                If Not getFlag Then
                    ' BeginInvoke runs the fetch after the Enter event finishes, so the focus
                    ' change completes first.
                    BeginInvoke(New EventHandler(AddressOf InvokeDataGet))
                End If
            End If
        End If
    End Sub

    ''' <summary>TextBox入力チェック</summary>
    Private Sub TextBox_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox1.Validating
        If Not first Then
            With DirectCast(sender, ElreNix.LTextBox)
                ' When the control reports an error, a warning is shown (unless a fetch is
                ' running), focus stays in the box and no name is stored.
                If .ErrorMessage <> "" Then     ' メッセージが設定されていた場合
                    If Not Progress Then
                        ' エラーメッセージ表示
                        ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Warning, .ErrorMessage, "入力エラー")
                    End If
                    .Focus()        ' フォーカス設定
                    Return
                End If

                If Not Progress Then
                    ' The control number comes from its name. For example, "LTextBox1" becomes
                    ' "1", which becomes 1 and selects the name case.
                    Dim n As Integer = ElreNix.DalbedexFuncClass.StrToL(Replace(.Name, "LTextBox", ""))
                    Select Case n
                        Case 1 ' 名称
                            ' The text is cut to MaxLength before it is stored. ParamName then
                            ' clears the table only if the result differs from the previous name.
                            Dim s As String = ElreNix.DalbedexFuncClass.MojiCut(.Text, .MaxLength, False)
                            .Text = s
                            ' キーが変わったときのみ、新データ取得
                            ParamName = s
                    End Select
                End If
            End With
        End If
    End Sub

End Class
End Namespace
