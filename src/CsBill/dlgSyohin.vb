' Shows a product list for one category (DispKubun), optionally filtered by a name pattern, loaded
' from a table function in the configured SQL database. Form Load trims the grid and sets the name
' length limit, and Shown clears the data and clears first. Validating the text box stores the
' name in ParamName, whose change empties the grid and resets getFlag. The next entry into the
' grid then fetches the rows and selects ActiveCode. The flags first, Progress and getFlag
' together decide when a fetch or reload may run.
Imports ElreNix
Imports ElreNix.DalbedexFuncClass
Imports cs = CsBill.CsBillFuncClass
Namespace CsBill
Public Class dlgSyohin

    Public Property DispKubun As cs.EnumSyohin = cs.EnumSyohin.Syohin
    Public Property ActiveCode As Integer = 0
    Private Property ParamName As String
        Get
            Return selName
        End Get
        Set(value As String)
            ' A reload happens only when the name actually changes, and never while first is still
            ' set during startup.
            Dim chg As Boolean = Not value.Equals(selName)
            selName = value
            LTextBox1.Text = selName
            If chg AndAlso Not first Then
                DataInit()
            End If
        End Set
    End Property
    Private selName As String
    ''' <summary>
    ''' The grid keeps only its first two columns, code and name; Init removes any extra columns
    ''' from the right.
    ''' </summary>
    Private Shared ReadOnly DispColumnCount As Integer = 2


#Region "初期化処理"

    Private Sub Init(ByVal load As Boolean)
        If load Then
            Dim tname As String = cs.GetAlias_Syohin(DispKubun)
            If Not String.IsNullOrEmpty(tname) Then
                Me.Text &= String.Format("  ({0})", tname)
            End If
            '項目名、グリッド列の設定
            While LDGV.ColumnCount > DispColumnCount
                LDGV.Columns.RemoveAt(LDGV.ColumnCount - 1)
            End While
            ' The name limit depends on the category: 60 for Hiryo, 40 for Noyaku, and 30 for
            ' Sizai and any other category.
            Select Case DispKubun
                Case cs.EnumSyohin.Hiryo
                    LTextBox1.MaxLength = 60
                Case cs.EnumSyohin.Noyaku
                    LTextBox1.MaxLength = 40
                Case cs.EnumSyohin.Sizai
                    LTextBox1.MaxLength = 30
                Case Else
                    LTextBox1.MaxLength = 30
            End Select

        Else
            InitializeDialog(LDGV, BS)
            ' Because first is still True here, the ParamName reset inside DataInit(All) does not
            ' start a nested DataInit; first is cleared only afterwards.
            DataInit(ClearState.All)
            Me.LTextBox1.Focus()
            first = False
        End If
    End Sub

    Private Sub DataInit(Optional ByVal sFlag As ClearState = ClearState.Data)
        ' The <= checks let a flag at or below Param also clear the name, while the default Data
        ' flag clears only the rows.
        If sFlag <= ClearState.Param Then
            ParamName = ""
        End If
        If sFlag <= ClearState.Data Then
            ' Clearing getFlag makes the next grid Enter fetch the data again.
            getFlag = False
            LDGV.GridSuspend()
            Dim dt As DataTable = DS.Tables(0)
            dt.Rows.Clear()
            dt.AcceptChanges()
            LDGV.GridResume(False)
            DispCount()
        End If
    End Sub

#End Region


#Region "データ取得処理"

    ''' <summary>
    ''' Runs through BeginInvoke from the grid's Enter handler, so the fetch starts after focus
    ''' handling has finished.
    ''' </summary>
    Private Sub InvokeDataGet(sender As Object, e As EventArgs)
        Call DataGet()
        If DataCount > 0 Then Call DataPosition()
        LDGV.Focus()
    End Sub

    Private Function DataGet() As RetCode
        Dim ret As RetCode = RetCode.Success
        Dim errShori As String = AliasAttribute.ToSimple(GetType(cs.EnumSyohin), DispKubun)
        Dim msg As String = ""
        Dim msgBox As String = ""
        ' Progress blocks new fetches from grid Enter and stops warning dialogs in Validating
        ' while the load runs.
        Progress = True

        Call DataInit()
        LDGV.GridSuspend()

        If String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS) Then '接続不可はエラー
            ret = RetCode.Err
            msgBox = "基本設定が設定されていません。" & vbCrLf & "設定処理を実行してから実行して下さい。"
            msg = String.Format("設定なし:資金DB接続情報")
        ElseIf String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DataBlockID) Then
            ret = RetCode.Err
            msgBox = "基本設定が設定されていません。" & vbCrLf & "設定処理を実行してから実行して下さい。"
            msg = String.Format("設定なし:データブロックID")
        Else
            '検索条件文字列を作成
            Dim lkstr As String = ""
            ' The LIKE clause and its @nm parameter are added only when a name is set; otherwise
            ' every product of the category is listed.
            If Not String.IsNullOrEmpty(ParamName) Then
                lkstr = " and ([商品名] like @nm)"
            End If
            Try
                Using cn As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        '商品データを取得
                        Using cm As New SqlClient.SqlCommand
                            With cm
                                .Connection = cn
                                .CommandType = CommandType.Text
                                ' SQLSetString is sent as a leading statement in the same batch,
                                ' before the product query.
                                .CommandText = String.Format("{0}; select [商品コード], RTRIM([商品名]) as 商品名 from [uf_圃場DB_商品](@bid) where ([区分コード]=@kub){1} order by [商品コード];", SQLSetString, lkstr)
                                .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID
                                .Parameters.Add("@kub", SqlDbType.SmallInt).Value = CShort(DispKubun)
                                If Not String.IsNullOrEmpty(lkstr) Then
                                    .Parameters.Add("@nm", SqlDbType.VarChar).Value = SQLEscapeForLike(ParamName)
                                End If
                            End With
                            Using da As New SqlClient.SqlDataAdapter(cm)
                                da.Fill(DS.Tables(0))
                            End Using
                        End Using
                        If DataCount <= 0 Then
                            ret = RetCode.NoData
                            msgBox = "該当するデータはありません。"
                            msg = "該当データなし"
                        Else
                            msg = String.Format("データあり:[{0}]件", DataCount)
                        End If
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As Data.SqlClient.SqlException
                ' DBError supplies the return code, and the message texts are then passed on to
                ' MesLogPut.
                ret = DBError(sqlex, errShori, msg, msgBox)
                msg &= vbCrLf
            Catch ex As Exception
                ret = DBError(ex, errShori, msg, msgBox)
                msg &= vbCrLf
            End Try
        End If

        LDGV.GridResume(False)
        getFlag = True
        DispCount()

        If Not String.IsNullOrEmpty(msg) Then
            ' The search name is added to every log message, for example "該当データなし:Name=[abc]".
            msg = String.Format("{0}:Name=[{1}]", msg, ParamName)
        End If

        Call MesLogPut(ret, msg, msgBox, cs.GetAlias_Syohin(DispKubun) & "取得")
        Progress = False
        Return ret
    End Function

    Private Sub DataPosition()
        If ActiveCode > 0 AndAlso BS.Count > 0 Then
            ' If ActiveCode is not in the list, Find returns -1 and the first row is selected; an
            ' ActiveCode of 0 leaves the position unchanged.
            Dim pos As Integer = BS.Find("商品コード", ActiveCode)
            If pos < 0 Then pos = 0
            BS.Position = pos
        End If
    End Sub

#End Region


#Region "フォームのイベント処理"

    Private Sub Form_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call Init(True)
    End Sub

    Private Sub frm_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Call Init(False)
    End Sub

    Private Sub DataGridView_Enter(sender As Object, e As EventArgs) Handles LDGV.Enter
        If Not first AndAlso Not Progress AndAlso Not getFlag Then
            Me.BeginInvoke(New EventHandler(AddressOf InvokeDataGet))
        End If
    End Sub

    Private Sub TextBox_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles LTextBox1.Validating
        If first Then Exit Sub
        Dim txt As LTextBox = CType(sender, LTextBox)
        ' On an input error, focus stays in the box and ParamName keeps its old value.
        If txt.ErrorMessage <> "" Then
            '入力エラーの場合
            If Not Progress Then Call MesDisp(MesKubun.Warning, txt.ErrorMessage, "入力エラー")
            txt.Focus()
            Exit Sub
        End If
        'エラーの無い場合 入力テキストをパラメータにセットする。
        If Not Progress Then
            ' The control number comes from its name, so "LTextBox1" gives 1, and only case 1 is
            ' handled.
            Dim ni As Integer = StrToL(Replace(txt.Name, "LTextBox", ""))
            Select Case ni
                Case 1
                    ' The text is cut to MaxLength, for example 60 for Hiryo, before it is written
                    ' back and stored as the search name.
                    Dim snm As String = MojiCut(txt.Text, txt.MaxLength, False)
                    txt.Text = snm
                    ParamName = snm
            End Select
        End If
    End Sub

#End Region

End Class
End Namespace
