' ItiranClass turns one row of several record kinds (ENUM_SYORI) into display values. It picks the
' date, amount, tax, slip number and key from whichever of Uriage, Nyukin, Sikiri or Koza matches
' Kubun. The frmSikin methods below delete the rows collected in aryCheck. DeleteData opens one
' connection and one transaction and prepares one stored-procedure command for each of the five
' deletable kinds, with every parameter null except the delete flag. For each checked row it sets
' only @p_Ｎｏ from DispNo, runs the matching command, passes the return value to DBError and logs
' it; the first failure stops the loop and rolls the whole batch back. DeleteStock walks the same
' aryCheck and hands only Uriage and Siire rows to PutStock.
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Partial Public Class frmSikin
    Inherits frmBase

    Partial Public Class ItiranClass
        ''' <summary>
        ''' Computed once for all instances, so KubunName can hand GetAlias the enum type without
        ''' calling GetType on every read.
        ''' </summary>
        Private Shared ReadOnly tKubun As Type = GetType(ENUM_SYORI)

        ''' <summary>
        ''' A row built without a kind starts as Uriage; both constructors route the kind through
        ''' Init, and every Disp property below branches on the resulting Kubun.
        ''' </summary>
        Public Sub New()
            Init(ENUM_SYORI.Uriage)
        End Sub

        Public Sub New(ByVal kub As ENUM_SYORI)
            Init(kub)
        End Sub

        Public ReadOnly Property KubunName() As String
            Get
                ' The alias for the current Kubun from GetAlias; DispKubun starts from this text
                ' and replaces it only for Kouza rows.
                Return CsBillFuncClass.GetAlias(tKubun, Kubun)
            End Get
        End Property

        '-----日付-----
        Public ReadOnly Property DispHiduke() As String
            Get
                Dim ret As String = ""
                ' Date.MinValue marks "no date". It stays when Kubun matches none of the cases
                ' below, and a source date that itself equals MinValue is treated the same way, so
                ' either case yields an empty string.
                Dim wkDate As Date = Date.MinValue
                Select Case Kubun
                    Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                        wkDate = Uriage.Hiduke
                    Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                        wkDate = Nyukin.Hiduke
                    Case ENUM_SYORI.Sikiri
                        wkDate = Sikiri.Syuryobi
                    Case ENUM_SYORI.Kouza
                        wkDate = Koza.Toriatukaibi
                End Select
                If Not wkDate.Equals(Date.MinValue) Then
                    ' In a custom format string the slash is the date-separator placeholder, so
                    ' the text follows the current culture's separator. Under a culture whose
                    ' separator is a dash, the output uses dashes.
                    ret = wkDate.ToString("yyyy/MM/dd")
                End If
                Return ret
            End Get
        End Property

        '-----農家-----
        Public ReadOnly Property DispNouka() As String
            Get
                ' Reads Nouka with no null check, unlike DispSyohizei, which tests Nouka before
                ' use; a row whose Nouka is Nothing throws on this read.
                Return Nouka.Name
            End Get
        End Property

        '-----区分-----
        Public ReadOnly Property DispKubun() As String
            Get
                Dim ret As String
                ret = KubunName
                ' Kouza rows split into two labels by Koza.IsAzukari. DispKingaku uses the same
                ' flag to pick Azukari or Siharai, so the label and the amount shown always agree.
                If Kubun = ENUM_SYORI.Kouza Then
                    If Koza.IsAzukari Then
                        ret = "口預"
                    Else
                        ret = "口支"
                    End If
                End If
                Return ret
            End Get
        End Property

        '-----金額-----
        Public ReadOnly Property DispKingaku() As Integer
            Get
                ' Each kind takes its amount from its own source object: Uriage.Kingaku,
                ' Nyukin.Kingaku, Sikiri.Konkai or one of the two Koza amounts. A Kubun outside
                ' the listed cases leaves 0.
                Dim ret As Integer = 0
                Select Case Kubun
                    Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                        ret = Uriage.Kingaku
                    Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                        ret = Nyukin.Kingaku
                    Case ENUM_SYORI.Sikiri
                        ret = Sikiri.Konkai
                    Case ENUM_SYORI.Kouza
                        If Koza.IsAzukari Then
                            ret = Koza.Azukari
                        Else
                            ret = Koza.Siharai
                        End If
                End Select
                Return ret
            End Get
        End Property

        '-----消費税-----
        Public ReadOnly Property DispSyohizei() As Object
            Get
                ' DBNull is the default rather than 0, so Nyukin and Syukin rows, and Kouza rows
                ' (that case has no body), return a database null instead of a number.
                Dim ret As Object = System.DBNull.Value
                Select Case Kubun
                    Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                        ' Tax is quantity times Syohizei, rounded to a whole number by NumericFix
                        ' in the mode chosen below. For example, Suryo 3 and Syohizei 12.5 give
                        ' 37.5 before rounding.
                        Dim wk As Decimal = Uriage.Suryo * Uriage.Syohizei
                        Dim fx As LNumericFix
                        ' Only Siire rows that have a Nouka use that Nouka's Hasuu setting:
                        ' SisyaGonyu selects Round, Kiriage selects RoundUp, and any other value
                        ' selects RoundDown. Uriage rows, and Siire rows without a Nouka, always
                        ' use RoundDown.
                        If Kubun <> ENUM_SYORI.Uriage AndAlso Nouka IsNot Nothing Then
                            Select Case Nouka.Hasuu
                                Case CsBillCommonClass.EnumHasuu.SisyaGonyu
                                    fx = LNumericFix.Round
                                Case CsBillCommonClass.EnumHasuu.Kiriage
                                    fx = LNumericFix.RoundUp
                                Case Else
                                    fx = LNumericFix.RoundDown
                            End Select
                        Else
                            fx = LNumericFix.RoundDown
                        End If
                        ' The property is typed Object so this Integer and the DBNull default can
                        ' share one return value.
                        ret = CInt(NumericFix(wk, fx))
                    Case ENUM_SYORI.Sikiri
                        ' Sikiri rows report the stored Syohizei unchanged; no rounding mode
                        ' applies to them.
                        ret = Sikiri.Syohizei
                    Case ENUM_SYORI.Kouza
                End Select
                Return ret
            End Get
        End Property

        '-----備考-----
        Public ReadOnly Property DispBiko() As String
            Get
                ' Returns Tekiyo as is, so a Nothing Tekiyo passes straight through to the caller.
                Return Tekiyo
            End Get
        End Property

        '-----確認-----
        Public ReadOnly Property DispKakunin() As Boolean
            Get
                ' True only for Zumi; every other EnumKakunin value reads as unconfirmed.
                Return Kakunin = CsBillFuncClass.EnumKakunin.Zumi
            End Get
        End Property

        '-----伝票番号-----
        Public ReadOnly Property DispDenpyo() As Integer
            Get
                ' Only Uriage, Siire and Kouza rows carry a slip number; Nyukin, Syukin and Sikiri
                ' rows return 0. For Uriage and Siire this is the same Uriage.No that DispNo
                ' returns, while Kouza uses Koza.DenNo rather than Koza.No.
                Dim ret As Integer = 0
                Select Case Kubun
                    Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                        ret = Uriage.No
                    Case ENUM_SYORI.Kouza
                        ret = Koza.DenNo
                End Select
                Return ret
            End Get
        End Property

        '最終的なキー
        Public ReadOnly Property DispKey() As Long
            Get
                ' Packs kind, record number and detail number into one Long: Kubun from 10^12
                ' upward, DispNo times 1000, and DispMeisaiNo in the last three digits. With Kubun
                ' 2, DispNo 345 and DispMeisaiNo 6, the key is 2,000,000,345,006. Keys stay
                ' distinct only while DispMeisaiNo is within 0 to 999 and DispNo is below 10^9.
                ' The L suffixes make each product a Long, so the multiplication does not overflow
                ' Integer.
                Return Kubun * 1000000000L * 1000L +
                    DispNo * 1000L +
                    DispMeisaiNo
            End Get
        End Property

        '伝票Noの意味合い。売上、仕入、入金、出金、仕切、口座のNo。
        Public ReadOnly Property DispNo() As Integer
            Get
                ' This is the record number that DeleteData sends to each procedure as @p_Ｎｏ. Each
                ' kind reads it from its own source object, and an unlisted Kubun gives 0.
                Dim ret As Integer = 0
                Select Case Kubun
                    Case ENUM_SYORI.Uriage, ENUM_SYORI.Siire
                        ret = Uriage.No
                    Case ENUM_SYORI.Nyukin, ENUM_SYORI.Syukin
                        ret = Nyukin.No
                    Case ENUM_SYORI.Sikiri
                        ret = Sikiri.No
                    Case ENUM_SYORI.Kouza
                        ret = Koza.No
                End Select
                Return ret
            End Get
        End Property

    End Class

#Region "削除処理"

    ''' <summary>
    ''' Deletes every row in aryCheck inside one transaction. The result is always returned as a
    ''' CsBillException, even on success. Its code says whether the batch was committed.
    ''' </summary>
    Private Function DeleteData() As CsBillException
        ' Starts as Success, so an empty aryCheck, or one holding only rows that no command
        ' handles, still reaches Commit.
        Dim rtnCode As RetCode = RetCode.Success
        Dim tableName As String = ""
        ' Carries message text from DBError to the log; it is cleared after each logged row.
        Dim retKey As String = ""
        Dim retEx As Exception = Nothing

        ' mySyori, WkBiko and SubNo are declared outside the Try so the catch handlers and the
        ' final message can name the row in progress. Before the first row they hold their
        ' defaults, "" and 0.
        Dim mySyori As ENUM_SYORI
        Dim WkBiko As String = ""
        Dim SubNo As Integer = 0

        ' Every procedure receives this same flag as @p_処理フラグ; it is set once when each command is
        ' built and never changes inside the loop.
        Dim itiranSyori As ElreNix.DalbedexFuncClass.SPSyori = SPSyori.Sakujyo
        ' Also acts as a "row handled" marker: the Else case empties it, so the result check below
        ' skips that row.
        Dim spTable As String = ""
        Dim resValue As Integer = 0

        Try
            ' One connection and one transaction cover the whole batch, so the deletes are
            ' committed or rolled back together.
            Using cn As New SqlClient.SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    ' If an exception leaves this Using before Commit or Rollback, disposing the
                    ' SqlTransaction rolls back the uncommitted work.
                    Using Tran As SqlClient.SqlTransaction = cn.BeginTransaction("DeleteItiran")

                        '売上
                        Using cmdT01 As New SqlClient.SqlCommand
                            ' The five commands are prepared once and nested so all stay open for
                            ' the loop. Each is reused for every row of its kind, and only @p_Ｎｏ
                            ' changes between executions.
                            With cmdT01
                                .Connection = cn
                                .Transaction = Tran
                                .CommandType = CommandType.StoredProcedure
                                .CommandText = "sp_T01_売上登録"
                                With .Parameters
                                    .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(itiranSyori)
                                    .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = DBNull.Value
                                    ' Declared InputOutput; the loop writes the row's DispNo into
                                    ' it, and any value the procedure writes back is never read.
                                    .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                    .Add("@p_日付", SqlDbType.Date).Value = DBNull.Value
                                    .Add("@p_取引先ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                    .Add("@p_口座ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                    .Add("@p_社員ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                    .Add("@p_商品ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                    .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_現金区分", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_口座コード", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_消費税率", SqlDbType.Decimal).Value = DBNull.Value
                                    .Add("@p_区分コード", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_商品コード", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_商品名", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                    .Add("@p_商品区分名", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                    .Add("@p_単位", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                    .Add("@p_単価", SqlDbType.Decimal).Value = DBNull.Value
                                    .Add("@p_数量", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_金額", SqlDbType.Int).Value = DBNull.Value
                                    .Add("@p_消費税区分", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_本体単価", SqlDbType.Decimal).Value = DBNull.Value
                                    .Add("@p_消費税額", SqlDbType.Decimal).Value = DBNull.Value
                                    .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                    .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                    .Add("@p_伝票番号", SqlDbType.Int).Value = DBNull.Value
                                    ' Receives the procedure's RETURN value, which the loop reads
                                    ' into resValue after each execution.
                                    .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
                                End With
                            End With

                            '仕入
                            Using cmdT10 As New SqlClient.SqlCommand
                                With cmdT10
                                    .Connection = cn
                                    .Transaction = Tran
                                    .CommandType = CommandType.StoredProcedure
                                    ' Built with the same parameter names, types and sizes as the
                                    ' cmdT01 list.
                                    .CommandText = "sp_T10_仕入登録"
                                    With .Parameters
                                        .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(itiranSyori)
                                        .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = DBNull.Value
                                        .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                        .Add("@p_日付", SqlDbType.Date).Value = DBNull.Value
                                        .Add("@p_取引先ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                        .Add("@p_口座ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                        .Add("@p_社員ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                        .Add("@p_商品ＪＡＮ", SqlDbType.NVarChar, 20).Value = DBNull.Value
                                        .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                        .Add("@p_現金区分", SqlDbType.SmallInt).Value = DBNull.Value
                                        .Add("@p_口座コード", SqlDbType.Int).Value = DBNull.Value
                                        .Add("@p_消費税率", SqlDbType.Decimal).Value = DBNull.Value
                                        .Add("@p_区分コード", SqlDbType.SmallInt).Value = DBNull.Value
                                        .Add("@p_商品コード", SqlDbType.Int).Value = DBNull.Value
                                        .Add("@p_商品名", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                        .Add("@p_商品区分名", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                        .Add("@p_単位", SqlDbType.NVarChar, 10).Value = DBNull.Value
                                        .Add("@p_単価", SqlDbType.Decimal).Value = DBNull.Value
                                        .Add("@p_数量", SqlDbType.Int).Value = DBNull.Value
                                        .Add("@p_金額", SqlDbType.Int).Value = DBNull.Value
                                        .Add("@p_消費税区分", SqlDbType.SmallInt).Value = DBNull.Value
                                        .Add("@p_本体単価", SqlDbType.Decimal).Value = DBNull.Value
                                        .Add("@p_消費税額", SqlDbType.Decimal).Value = DBNull.Value
                                        .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                        .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                        .Add("@p_伝票番号", SqlDbType.Int).Value = DBNull.Value
                                        .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
                                    End With
                                End With

                                '入金
                                Using cmdT02 As New SqlClient.SqlCommand
                                    With cmdT02
                                        .Connection = cn
                                        .Transaction = Tran
                                        .CommandType = CommandType.StoredProcedure
                                        ' A shorter list than the T01 and T10 commands, with
                                        ' @p_入金区分 in place of the item fields.
                                        .CommandText = "sp_T02_入金登録"
                                        With .Parameters
                                            .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(itiranSyori)
                                            .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                            .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                            .Add("@p_口座コード", SqlDbType.Int).Value = DBNull.Value
                                            .Add("@p_日付", SqlDbType.Date).Value = DBNull.Value
                                            .Add("@p_入金区分", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Add("@p_金額", SqlDbType.Int).Value = DBNull.Value
                                            .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                            .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                            .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
                                        End With
                                    End With

                                    '出金
                                    Using cmdT11 As New SqlClient.SqlCommand
                                        With cmdT11
                                            .Connection = cn
                                            .Transaction = Tran
                                            .CommandType = CommandType.StoredProcedure
                                            ' Mirrors the cmdT02 list, with @p_出金区分 in place of
                                            ' @p_入金区分.
                                            .CommandText = "sp_T11_出金登録"
                                            With .Parameters
                                                .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(itiranSyori)
                                                .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = DBNull.Value
                                                .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                                .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_口座コード", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_日付", SqlDbType.Date).Value = DBNull.Value
                                                .Add("@p_出金区分", SqlDbType.SmallInt).Value = DBNull.Value
                                                .Add("@p_金額", SqlDbType.Int).Value = DBNull.Value
                                                .Add("@p_摘要", SqlDbType.NVarChar, 30).Value = DBNull.Value
                                                .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                                .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
                                            End With
                                        End With

                                        '仕切
                                        Using cmdT09 As New SqlClient.SqlCommand
                                            With cmdT09
                                                .Connection = cn
                                                .Transaction = Tran
                                                .CommandType = CommandType.StoredProcedure
                                                .CommandText = "sp_T09_仕切登録"
                                                With .Parameters
                                                    .Add("@p_処理フラグ", SqlDbType.SmallInt).Value = CShort(itiranSyori)
                                                    .Add("@p_入力担当者コード", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_農家顧客コード", SqlDbType.Int).Value = DBNull.Value
                                                    ' @p_Ｎｏ follows @p_農家顧客コード here. SqlClient passes
                                                    ' stored-procedure parameters by name, so this order
                                                    ' does not change the call.
                                                    .Add(New SqlClient.SqlParameter("@p_Ｎｏ", SqlDbType.Int, 0, ParameterDirection.InputOutput, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing)).Value = DBNull.Value
                                                    .Add("@p_開始日", SqlDbType.Date).Value = DBNull.Value
                                                    .Add("@p_終了日", SqlDbType.Date).Value = DBNull.Value
                                                    .Add("@p_前回仕切", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_入出金額", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_繰越金額", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_今回取引", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_消費税額", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_今回仕切", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_計算実行日時", SqlDbType.DateTime2).Value = DBNull.Value
                                                    .Add("@p_販売取引", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_仕入取引", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_課税段階", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_端数処理", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_締め日１", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_締め日２", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_締め日３", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_確認フラグ", SqlDbType.SmallInt).Value = DBNull.Value
                                                    .Add("@p_請求Ｎｏ", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_支払Ｎｏ", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_課税金額", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_軽減課税金額", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_非課税金額", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_消費税額課税", SqlDbType.Int).Value = DBNull.Value
                                                    .Add("@p_消費税額軽減課税", SqlDbType.Int).Value = DBNull.Value
                                                    .Add(New SqlClient.SqlParameter("@p_RetValue", SqlDbType.Int, 0, ParameterDirection.ReturnValue, False, CType(0, Byte), CType(0, Byte), "", DataRowVersion.Current, Nothing))
                                                End With
                                            End With

                                            ' Rows are handled in aryCheck order, each through the
                                            ' command that matches its Kubun.
                                            For Each itm As ItiranClass In aryCheck
                                                mySyori = itm.Kubun
                                                ' SubNo is taken before the Select, so the logs and
                                                ' the final message can name it even for a row that
                                                ' is skipped.
                                                SubNo = itm.DispNo
                                                Select Case mySyori
                                                    Case ENUM_SYORI.Uriage
                                                        spTable = "T01"
                                                        WkBiko = "売上"
                                                        With cmdT01
                                                            .Parameters("@p_Ｎｏ").Value = SubNo
                                                            ' Runs the delete; success is judged from the return
                                                            ' value read next, not from the affected-row count.
                                                            .ExecuteNonQuery()
                                                            resValue = CInt(.Parameters("@p_RetValue").Value)
                                                        End With
                                                    Case ENUM_SYORI.Siire
                                                        spTable = "T10"
                                                        WkBiko = "仕入"
                                                        With cmdT10
                                                            .Parameters("@p_Ｎｏ").Value = SubNo
                                                            .ExecuteNonQuery()
                                                            resValue = CInt(.Parameters("@p_RetValue").Value)
                                                        End With
                                                    Case ENUM_SYORI.Nyukin
                                                        spTable = "T02"
                                                        WkBiko = "入金"
                                                        With cmdT02
                                                            .Parameters("@p_Ｎｏ").Value = SubNo
                                                            .ExecuteNonQuery()
                                                            resValue = CInt(.Parameters("@p_RetValue").Value)
                                                        End With
                                                    Case ENUM_SYORI.Syukin
                                                        spTable = "T11"
                                                        WkBiko = "出金"
                                                        With cmdT11
                                                            .Parameters("@p_Ｎｏ").Value = SubNo
                                                            .ExecuteNonQuery()
                                                            resValue = CInt(.Parameters("@p_RetValue").Value)
                                                        End With
                                                    Case ENUM_SYORI.Sikiri
                                                        spTable = "T09"
                                                        WkBiko = "仕切"
                                                        With cmdT09
                                                            .Parameters("@p_Ｎｏ").Value = SubNo
                                                            .ExecuteNonQuery()
                                                            resValue = CInt(.Parameters("@p_RetValue").Value)
                                                        End With
                                                    Case Else
                                                        ' Kouza rows, and any unlisted kind, land here:
                                                        ' nothing runs, nothing is logged, and the record
                                                        ' stays in place.
                                                        spTable = ""
                                                End Select

                                                If spTable <> "" Then
                                                    ' DBError turns the return value into a RetCode and
                                                    ' receives retKey and tableName, from which the log
                                                    ' text and the returned result are built.
                                                    rtnCode = CType(DBError(resValue, spTable, retKey, tableName), RetCode)
                                                    If rtnCode = RetCode.Success Then
                                                        ' On success, retKey is replaced by a fixed text
                                                        ' naming the table, so every successfully deleted
                                                        ' row is logged.
                                                        retKey = String.Format("DataDelete-Success({0})", spTable)
                                                    ElseIf rtnCode = RetCode.NoData Then
                                                        ' NoData counts as success, so a record that is
                                                        ' already gone does not stop the batch; tableName is
                                                        ' cleared so it is not reported.
                                                        rtnCode = RetCode.Success
                                                        tableName = ""
                                                    End If
                                                    ' Logs only when there is text. Clearing retKey
                                                    ' afterwards keeps it out of the next row's message
                                                    ' and out of the final message, so when no exception
                                                    ' occurs the returned message text is empty.
                                                    If Not String.IsNullOrEmpty(retKey) Then
                                                        retKey = String.Format("{0}; {1}No=[{2}]: 削除処理", retKey, WkBiko, SubNo)
                                                        LogPut("資金一覧", "<一括削除>" + retKey)
                                                        retKey = ""
                                                    End If
                                                    ' The first failure stops the loop: later rows are
                                                    ' not attempted, and the check after the loop rolls
                                                    ' back the rows already deleted.
                                                    If rtnCode <> RetCode.Success Then Exit For
                                                End If
                                            Next
                                        End Using
                                    End Using
                                End Using
                            End Using
                        End Using

                        ' The decision rests only on the last rtnCode, which is Success unless the
                        ' loop exited early.
                        If rtnCode = RetCode.Success Then
                            Tran.Commit()
                        Else
                            Tran.Rollback()
                        End If
                    End Using
                Finally
                    ' Runs before either outer handler below, so the connection is closed by the
                    ' time the exception is mapped.
                    cn.Close()
                End Try
            End Using
        Catch ex As SqlClient.SqlException
            ' spTable still holds the kind of the row in progress. It is empty if the exception
            ' came before the first row or right after a skipped row.
            rtnCode = CType(DBError(ex, spTable, retKey, tableName), RetCode)
            ' The appended line break makes retKey non-empty, so the row details are always added
            ' to the message below after any caught exception.
            retKey = retKey & vbCrLf
            retEx = ex
        Catch ex As Exception
            rtnCode = CType(DBError(ex, spTable, retKey, tableName), RetCode)
            retKey = retKey & vbCrLf
            retEx = ex
        End Try
        ' Only the exception path arrives here with text. WkBiko and SubNo then name the last row
        ' reached; they are "" and 0 if no row was reached.
        If Not String.IsNullOrEmpty(retKey) Then
            retKey = String.Format("{0}: {1}No=[{2}]: 削除処理", retKey, WkBiko, SubNo)
        End If
        ' retEx is Nothing unless an exception was caught; tableName is empty after a NoData
        ' result.
        Return New CsBillException(rtnCode, tableName, retKey, retEx)
    End Function

    ''' <summary>
    ''' Calls PutStock in Sakujyo mode for each checked Uriage and Siire row, in aryCheck order; all
    ''' other kinds are skipped. It reads aryCheck on its own and has no access to whether
    ''' DeleteData committed.
    ''' </summary>
    Private Sub DeleteStock()
        Dim itm As ItiranClass
        Dim mySyori As ENUM_SYORI
        For Each itm In aryCheck
            mySyori = itm.Kubun
            Dim subNo As Integer = itm.DispNo
            ' Only the two kinds whose amounts come from Uriage reach PutStock; the whole
            ' ItiranClass row is passed along with its kind.
            If mySyori = ENUM_SYORI.Uriage OrElse mySyori = ENUM_SYORI.Siire Then
                PutStock(mySyori, SPSyori.Sakujyo, itm)
            End If
        Next
    End Sub

#End Region

End Class
End Namespace
