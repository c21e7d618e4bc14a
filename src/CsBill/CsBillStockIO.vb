' Posts one billing slip line to a stock system whose code sits in an assembly loaded at run time
' and driven by reflection. CsBillStockIOData turns one source DataRow into a one-row parameter
' table, plus a slip number, a line number and an in/out kind. CsBillStockIO.Update first checks
' configuration through IsEnabled, then loads or reuses the assembly through GetAssembly and
' creates the stock class. It fills the class's properties with a freshly opened connection and
' transaction, invokes its Update, copies the slip number back into the data object and commits.
' The loaded assembly and its path are cached on the single shared instance under a lock, and
' failures are reported as a RetCode plus a log line.
Imports System.Data.SqlClient
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
    Public Class CsBillStockIO

        '自己参照のシングルトンパターン
        Private Shared ReadOnly DLLName As String = "StockIO.dll"
        ''' <summary>
        ''' Namespace-qualified type name looked up inside the loaded assembly; the lookup in Update
        ''' returns Nothing rather than throwing when it is not found.
        ''' </summary>
        Private Shared ReadOnly ClassName As String = "StockIO.clsStock"
        ''' <summary>
        ''' Created eagerly when the type initializes; because the constructor is private, every
        ''' caller shares this one instance and therefore one assembly cache.
        ''' </summary>
        Private Shared myInstance As New CsBillStockIO
        Public Shared ReadOnly Property Instance() As CsBillStockIO
            Get
                Return myInstance
            End Get
        End Property

        ''' <summary>
        ''' Path the cache belongs to; GetAssembly compares it with the freshly built path to decide
        ''' whether to reload, and Update appends it to each of its log messages.
        ''' </summary>
        Private myDllPath As String
        ''' <summary>
        ''' Cached assembly; Nothing means GetAssembly must read the file again.
        ''' </summary>
        Private myAssembly As System.Reflection.Assembly

        ''' <summary>
        ''' Lock object taken only inside GetAssembly, around the path comparison and the assembly
        ''' load.
        ''' </summary>
        Private syncObj As New Object

        '自己参照
        Private Sub New()
        End Sub

        '在庫更新処理
        Public Function Update(ByVal smode As SPSyori, ByVal clsData As CsBillStockIOData) As RetCode
            ' Each stage runs only while ret is still Success, so the first failing stage decides
            ' the return value; missing configuration yields NoData from IsEnabled.
            Dim ret As RetCode = RetCode.Success
            Dim msg As String = ""

            '未設定の場合は処理しない
            ret = IsEnabled()
            ' The assembly is only touched once both the connection string and the PMS folder are
            ' configured.
            If ret = RetCode.Success Then
                'DLLを取得
                ret = GetAssembly()
            End If

            If ret = RetCode.Success Then
                Try
                    'DLL内のクラスの型を取得
                    Dim tType As Type = myAssembly.GetType(ClassName)

                    ' Checked before creating an instance so that a wrong type name produces a
                    ' specific log message instead of an exception.
                    If tType Is Nothing Then
                        'クラス型取得失敗
                        ret = RetCode.Err
                        msg = String.Format("Update Error: クラス型取得失敗[{0}]", _
                                            ClassName)
                    Else
                        'クラスのインスタンスを生成
                        Dim tClass As Object = Activator.CreateInstance(tType)

                        ' Activator.CreateInstance needs a public parameterless constructor;
                        ' without one it throws, and the outer Catch turns that into
                        ' RetCode.Exception.
                        If tClass Is Nothing Then
                            'クラスインスタンス取得失敗
                            ret = RetCode.Err
                            msg = String.Format("Update Error: クラスインスタンス取得失敗[{0}]", _
                                                ClassName)
                        Else
                            '型が取得できればプロパティを取得
                            Dim pBlockID As System.Reflection.PropertyInfo = tType.GetProperty("BLOCKID")
                            Dim pDen As System.Reflection.PropertyInfo = tType.GetProperty("Den")
                            Dim pDenNo As System.Reflection.PropertyInfo = tType.GetProperty("DenNo")
                            Dim pSqlCn As System.Reflection.PropertyInfo = tType.GetProperty("SqlCn")
                            Dim pConnectionString As System.Reflection.PropertyInfo = tType.GetProperty("ConnectionString")
                            Dim pSqlTrans As System.Reflection.PropertyInfo = tType.GetProperty("SqlTrans")

                            '関数を取得
                            Dim mUpdate As System.Reflection.MethodInfo = tType.GetMethod("Update")


                            '取得できない場合はエラー処理
                            If pBlockID Is Nothing Then
                                'BLOCKIDプロパティ取得失敗
                                ret = RetCode.Err
                                ' The members are checked in this order and only the first missing
                                ' one is reported. GetMethod throws AmbiguousMatchException when
                                ' Update is overloaded, which lands in the outer Catch.
                                msg = String.Format("Update Error: プロパティ取得失敗[{0}]", _
                                                    "BLOCKID")
                            ElseIf pDen Is Nothing Then
                                'Denプロパティ取得失敗
                                ret = RetCode.Err
                                msg = String.Format("Update Error: プロパティ取得失敗[{0}]", _
                                                    "Den")
                            ElseIf pDenNo Is Nothing Then
                                'DenNoプロパティ取得失敗
                                ret = RetCode.Err
                                msg = String.Format("Update Error: プロパティ取得失敗[{0}]", _
                                                    "DenNo")
                            ElseIf pSqlCn Is Nothing Then
                                'SqlCnプロパティ取得失敗
                                ret = RetCode.Err
                                msg = String.Format("Update Error: プロパティ取得失敗[{0}]", _
                                                    "SqlCn")
                            ElseIf pConnectionString Is Nothing Then
                                'ConnectionStringプロパティ取得失敗
                                ret = RetCode.Err
                                msg = String.Format("Update Error: プロパティ取得失敗[{0}]", _
                                                    "ConnectionString")
                            ElseIf pSqlTrans Is Nothing Then
                                'SqlTransプロパティ取得失敗
                                ret = RetCode.Err
                                msg = String.Format("Update Error: プロパティ取得失敗[{0}]", _
                                                    "SqlTrans")
                            ElseIf mUpdate Is Nothing Then
                                'Updateメソッド取得失敗
                                ret = RetCode.Err
                                msg = String.Format("Update Error: メソッド取得失敗[{0}]", _
                                                    "Update")
                            Else
                                'DBに接続
                                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionH)
                                    ' Same connection string that IsEnabled required to be
                                    ' non-empty; both the open connection and the string itself
                                    ' are handed to the stock class.
                                    cn.Open()

                                    ' Finally closes the connection even when Invoke throws. In
                                    ' that case the transaction's Using disposes it without
                                    ' Commit, which rolls back whatever the stock class wrote
                                    ' through SqlTrans.
                                    Try
                                        '共有トランザクションを設定
                                        Using tran As SqlTransaction = cn.BeginTransaction
                                            '各プロパティにデータ設定
                                            pBlockID.SetValue(tClass, CsBillCommonClass.GetDataBlockID(), Nothing)
                                            ' Passing the open connection and the transaction lets
                                            ' the stock class's writes join this transaction, so
                                            ' they commit or roll back together with it.
                                            pSqlCn.SetValue(tClass, cn, Nothing)
                                            pConnectionString.SetValue(tClass, CsBillCommonClass.MyXMLData.DBConnectionH, Nothing)
                                            pSqlTrans.SetValue(tClass, tran, Nothing)

                                            ' On delete, Den is cleared, which pairs with the
                                            ' False flag passed to Update below. DenNo names the
                                            ' slip in every mode.
                                            If smode = SPSyori.Sakujyo Then
                                                '削除の場合は伝票処理区分を空にする
                                                pDen.SetValue(tClass, "", Nothing)
                                            End If
                                            '伝票番号セット
                                            pDenNo.SetValue(tClass, clsData.DenNo, Nothing)

                                            '在庫処理実行
                                            mUpdate.Invoke(tClass, New Object() {clsData.ZaikoTable, _
                                                                                 IIf(smode = SPSyori.Sakujyo, False, True)})

                                            '伝票番号を取得
                                            Dim den As Object = pDenNo.GetValue(tClass, Nothing)
                                            ' The stock class may assign or change the slip
                                            ' number, so it is read back. Nothing leaves
                                            ' clsData.DenNo as it was. For example, 0 before the
                                            ' call and 1234 set by the class gives clsData.DenNo =
                                            ' 1234. A non-numeric value makes CInt throw before
                                            ' Commit.
                                            If den IsNot Nothing Then
                                                clsData.DenNo = CInt(den)
                                            End If

                                            ' Commit happens only after Invoke and the read-back
                                            ' have both succeeded.
                                            tran.Commit()
                                        End Using

                                        msg = String.Format("Update Success: {0}: " & _
                                                            "DenNo=[{1}], {2}No=[{3}]", _
                                                            ElreNix.AliasAttribute.ToAlias(GetType(SPSyori), smode), _
                                                            clsData.DenNo, _
                                                            IIf(clsData.Kubun = CsBillStockIOData.EnumStockIOKubun.Siire, "仕入", "売上"), _
                                                            clsData.No)

                                    Finally
                                        cn.Close()
                                    End Try
                                End Using

                            End If

                        End If

                    End If

                Catch ex As Exception
                    ' An exception thrown inside the stock class reaches here wrapped by
                    ' MethodInfo.Invoke in TargetInvocationException, so the logged type and
                    ' message are the wrapper's, not the inner one.
                    ret = RetCode.Exception
                    msg = String.Format("Update Error:<{0}>{1}{2}{3}{2}", _
                                        ex.GetType.ToString, _
                                        ex.Message, _
                                        vbCrLf, _
                                        ex.StackTrace)
                End Try
            End If

            ' Success and failure both log here, because msg is filled on either path; when no
            ' stage set a message, nothing is written.
            If Not String.IsNullOrEmpty(msg) Then
                msg &= String.Format(": DLL=[{0}]", myDllPath)
                LogPut("CsBillStockIO", msg)
            End If

            ' Success, NoData (not configured), Err (lookup failure) or Exception.
            Return ret
        End Function

        '有効な状態かどうか
        Private Function IsEnabled() As RetCode
            ' NoData is the default; the connection string is checked before the PMS folder, so
            ' only the first missing setting is logged.
            Dim ret As RetCode = RetCode.NoData
            Dim msg As String = ""

            '圃場DB設定未完の場合は有効ではない
            If String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionH) Then
                msg = "IsEnabled=False: 圃場DB接続情報未指定"
                'PMSフォルダ未設定の場合は有効ではない
            ElseIf String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.PMSFolder) Then
                msg = "IsEnabled=False: PMSフォルダ未指定"
            Else
                ' Configuration is only checked for presence here; whether the DLL file exists is
                ' left to GetAssembly.
                ret = RetCode.Success
            End If

            If Not String.IsNullOrEmpty(msg) Then
                LogPut("CsBillStockIO", msg)
            End If

            Return ret
        End Function

        '指定DLLを取得する
        '　引数：なし
        '　戻り：RetCode=ステータスフラグ
        Private Function GetAssembly() As RetCode
            '在庫システムDLL呼び出し
            Dim ret As RetCode = RetCode.Success
            ' A message is logged only when one is set, so a cache hit returns Success silently.
            Dim msg As String = ""

            '複数スレッドからのアクセス対応
            SyncLock syncObj
                ' Stays empty when no folder is configured, which makes the comparison below drop
                ' any cached assembly.
                Dim tDLLPath As String = ""

                'PMSフォルダを取得
                If String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.PMSFolder) Then
                    ret = RetCode.NoData
                    msg = "GetAssembly Error: PMSフォルダ未指定"
                Else
                    tDLLPath = System.IO.Path.Combine(CsBillCommonClass.MyXMLData.PMSFolder, DLLName)
                End If

                ' A change in the configured folder invalidates the cache. A path that first built
                ' from folder A and now from folder B differs, so the old assembly is dropped and
                ' the file under B is loaded. An empty path against a never-set Nothing counts as
                ' equal in VB string comparison.
                If tDLLPath <> myDllPath Then
                    myAssembly = Nothing
                    myDllPath = tDLLPath
                End If

                If myAssembly Is Nothing Then
                    'DLLパスが指定されていなければエラー
                    If String.IsNullOrEmpty(myDllPath) Then
                        ret = RetCode.Err
                        msg = "GetAssembly Error: パス未指定"
                        ' Leaving the SyncLock block by GoTo still releases the lock.
                        GoTo EndCode
                    End If

                    'DLLファイルが存在しなければエラー
                    If Not IO.File.Exists(myDllPath) Then
                        ret = RetCode.Err
                        msg = String.Format("GetAssembly Error: ファイルなし: File=[{0}]", myDllPath)
                        GoTo EndCode
                    End If

                    '指定パスからDLLを取得
                    Try
                        ' Loading from a byte array keeps the file from being held open, so it can
                        ' be replaced on disk; each reload after a path change loads a new copy of
                        ' the assembly.
                        Dim bytes() As Byte = System.IO.File.ReadAllBytes(myDllPath)
                        myAssembly = System.Reflection.Assembly.Load(bytes)

                        ' The null check stays in place alongside the Catch as a guard.
                        If myAssembly Is Nothing Then
                            'DLL取得失敗
                            ret = RetCode.Err
                            msg = String.Format("GetAssembly Error: 取得失敗: File=[{0}]", myDllPath)
                        End If

                    Catch ex As Exception
                        ' A read or load failure leaves myAssembly Nothing, so the next call tries
                        ' again.
                        ret = RetCode.Exception
                        msg = String.Format("GetAssembly Error:<{0}>{1}{2}{3}{2}: File=[{4}]", _
                                            ex.GetType.ToString, _
                                            ex.Message, _
                                            vbCrLf, _
                                            ex.StackTrace, _
                                            myDllPath)
                    End Try
                End If

            End SyncLock
' Both GoTo exits and the normal path converge here so that logging happens in one place.
EndCode:

            If Not String.IsNullOrEmpty(msg) Then
                LogPut("CsBillStockIO", msg)
            End If

            Return ret
        End Function

    End Class

    ''' <summary>
    ''' Carries one slip line in the shape the stock class's Update expects: a one-row table plus
    ''' the slip number, the line number and the kind.
    ''' </summary>
    Public Class CsBillStockIOData
        Implements IDisposable

        '入出庫区分(売り上げか仕入れか)
        '在庫処理区分:  出庫:52　入庫:51,
        Public Enum EnumStockIOKubun
            ''' <summary>
            ''' SetValue maps Uriage to 処理区分 "52" and Siire to "51", and also uses the kind to route
            ''' the customer code.
            ''' </summary>
            Uriage
            Siire
        End Enum

        ''' <summary>
        ''' Leaves an empty parameter table with the kind set to Uriage and the numbers set to 0.
        ''' </summary>
        Public Sub New()
            'コンストラクタ
            '在庫列の定義
            Init()
        End Sub

        ''' <summary>
        ''' SetValue runs Init itself, so the table is built here too.
        ''' </summary>
        Public Sub New(ByVal kub As EnumStockIOKubun, ByVal drw As DataRow)
            'コンストラクタ
            '在庫列の定義と値のセット
            SetValue(kub, drw)
        End Sub

        ''' <summary>
        ''' Each call replaces any earlier row, so after success the table holds exactly one row. A
        ''' source column that is missing by name throws, and so does a DBNull in 伝票番号, Ｎｏ or 数量
        ''' under CInt/CDbl.
        ''' </summary>
        Public Sub SetValue(ByVal kub As EnumStockIOKubun, ByVal drw As DataRow)
            '渡された入出庫区分(売り上げか仕入か?) でデータテーブルを作成
            Init()

            '在庫ＤＢカラムをセットする
            Kubun = kub
            DenNo = CInt(drw("伝票番号"))
            No = CInt(drw("Ｎｏ"))

            Dim rd As DataRow = ZaikoTable.NewRow
            rd("場所コード") = drw("場所コード").ToString
            rd("区分コード") = drw("区分コード").ToString
            rd("種別コード") = drw("種別コード").ToString
            rd("資材区分") = drw("商品区分名").ToString
            rd("資材コード") = drw("商品コード").ToString
            rd("資材名") = drw("商品名").ToString
            rd("単位") = drw("単位").ToString
            rd("単価") = drw("単価").ToString
            rd("社員コード") = drw("入力担当者コード").ToString
            rd("摘要") = drw("摘要").ToString
            ' Example: Siire gives "51" and puts the customer code in 取引先コード with 納品先コード "";
            ' Uriage gives "52" with the code in 納品先コード instead.
            rd("処理区分") = IIf(kub = EnumStockIOKubun.Siire, "51", "52")
            ' The date is copied as an object rather than a string, since the column is typed
            ' Date.
            rd("処理日") = drw("日付")
            rd("数量") = CDbl(drw("数量"))
            rd("行摘要") = ""
            rd("取引先コード") = IIf(kub = EnumStockIOKubun.Siire, drw("農家顧客コード").ToString, "")
            rd("JAN") = drw("商品ＪＡＮ").ToString
            rd("納品先コード") = IIf(kub = EnumStockIOKubun.Uriage, drw("農家顧客コード").ToString, "")

            'データテーブルに先ほどの商品情報を追加
            ZaikoTable.Rows.Add(rd)
            ' AcceptChanges marks the row Unchanged, so code that inspects RowState will not see
            ' it as Added.
            ZaikoTable.AcceptChanges()

        End Sub

        'データテーブル初期化
        Private Sub Init()
            ' Resets the scalar fields on every call, including those made from SetValue, before
            ' new values are set.
            Kubun = EnumStockIOKubun.Uriage
            DenNo = 0
            No = 0

            ' The columns are built only once; later calls just clear the rows and reuse the same
            ' table.
            If ZaikoTable Is Nothing Then
                '在庫ＤＢカラム
                ZaikoTable = New DataTable("StockParam")
                With ZaikoTable
                    .Columns.Add("場所コード", GetType(String))
                    .Columns.Add("区分コード", GetType(String))
                    .Columns.Add("種別コード", GetType(String))
                    .Columns.Add("資材区分", GetType(String))
                    .Columns.Add("資材コード", GetType(String))
                    .Columns.Add("資材名", GetType(String))
                    .Columns.Add("単位", GetType(String))
                    .Columns.Add("単価", GetType(String))
                    .Columns.Add("社員コード", GetType(String))
                    .Columns.Add("摘要", GetType(String))
                    .Columns.Add("処理区分", GetType(String))
                    .Columns.Add("処理日", GetType(Date))
                    .Columns.Add("数量", GetType(Double))
                    .Columns.Add("行摘要", GetType(String))
                    .Columns.Add("取引先コード", GetType(String))
                    .Columns.Add("JAN", GetType(String))
                    .Columns.Add("納品先コード", GetType(String))
                End With
            Else
                'データテーブル初期化
                ZaikoTable.Rows.Clear()
            End If

        End Sub

        ''' <summary>
        ''' Decides 処理区分 and which customer-code column is filled; Update also uses it to label the
        ''' success log as 仕入 or 売上.
        ''' </summary>
        Public Kubun As EnumStockIOKubun       '入出庫区分 
        ''' <summary>
        ''' Input slip number; CsBillStockIO.Update overwrites it with the value the stock class
        ''' leaves in DenNo.
        ''' </summary>
        Public DenNo As Integer                '伝票番号
        ''' <summary>
        ''' Only used in the success log message.
        ''' </summary>
        Public No As Integer                   '伝票行番号
        ''' <summary>
        ''' Passed as the first argument to the stock class's Update; it is Nothing after Dispose.
        ''' </summary>
        Public ZaikoTable As DataTable         '在庫処理用データテーブル


#Region "IDisposable Support"
        ''' <summary>
        ''' Set after the first Dispose call so the table is not disposed twice.
        ''' </summary>
        Private disposedValue As Boolean ' 重複する呼び出しを検出するには

        ' IDisposable
        Protected Overridable Sub Dispose(disposing As Boolean)
            ' The table is only released on an explicit Dispose.
            If Not Me.disposedValue Then
                If disposing Then
                    ' 明示的に呼び出されたときにマネージ リソースを解放します
                    If ZaikoTable IsNot Nothing Then
                        ZaikoTable.Dispose()
                        ZaikoTable = Nothing
                    End If
                End If
            End If
            ' Set even when disposing is False.
            Me.disposedValue = True
        End Sub

        ' このコードは、破棄可能なパターンを正しく実装できるように Visual Basic によって追加されました。
        Public Sub Dispose() Implements IDisposable.Dispose
            ' このコードを変更しないでください。クリーンアップ コードを上の Dispose(disposing As Boolean) に記述します。
            Dispose(True)
            ' There is no finalizer here; this call only matters for a derived class that adds
            ' one.
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
