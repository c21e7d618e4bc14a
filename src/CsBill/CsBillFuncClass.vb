' Shared helpers for the billing module: range checks for amounts, conversion of enum values to
' their AliasAttribute strings, and read-only lookups against SQL Server. Every database method
' opens its own SqlConnection from CsBillCommonClass.MyXMLData.DBConnectionS, puts
' DalbedexFuncClass.SQLSetString in front of its query, and sends any exception to
' DalbedexFuncClass.DBError, whose RetCode drives what happens next. The single-record lookups
' return a DataRow or Nothing. They call LogPut whenever myLogD holds text, and call MesDisp only
' when the caller passes dsp True and myLogW holds text. The list loaders fill a list passed by
' reference and report failure by setting that list to Nothing. The enums at the end supply the
' values that the alias helpers and the lookups take.
Imports System.Data.SqlClient
Imports ElreNix

Namespace CsBill
''' <summary>
''' Every member here is Shared or a nested enum, so callers use the class without creating an
''' instance.
''' </summary>
Public Class CsBillFuncClass

    ''' <summary>
    ''' Sentinel for "no value selected", tested by every typed GetAlias_/GetSimple_ helper below so
    ''' that they return an empty string instead of calling AliasAttribute. It is -1, which lies
    ''' outside the members of the enums declared at the end of this class (they start at 0 or 1).
    ''' Comparing it with those Short-based enums works because both sides share the Short type.
    ''' </summary>
    Public Shared ReadOnly EnumNothing As Short = -1S


#Region "数値の取り扱い区分値・オーバーフロー判定"
    '---------------------------------------------------------------------------------------------------
    ' 機能      : オーバーフロー判定(Int型)
    '
    ' 返り値    : True  : オーバーフローあり
    '             False : オーバーフローなし
    '
    ' 機能説明  : Int型データのオーバーフロー判定を行う
    '
    Public Shared Function IsOverFlowInt(ByVal num As Decimal) As Boolean

        ' The limit is nine digits either way, and the bounds themselves still fit. For example,
        ' 999999999 returns False and 1000000000 returns True. The argument is Decimal, so a
        ' fraction is compared without rounding.
        If (999999999 < num) Then
            Return True
        End If
        ' Mirror of the upper test: -999999999 fits, while -999999999.5 falls below the bound and
        ' returns True.
        If (-999999999 > num) Then
            Return True
        End If

        ' Reached only when num lies within the closed range from -999999999 to 999999999.
        Return False


    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : オーバーフロー判定(Decimal型)
    '
    ' 返り値    : True  : オーバーフローあり
    '             False : オーバーフローなし
    '
    ' 機能説明  : Decimal型データのオーバーフロー判定を行う
    '
    Public Shared Function IsOverFlowDecimal(ByVal num As Decimal) As Boolean

        ' Same idea as IsOverFlowInt with four decimal places allowed. 999999999.9999 fits, but
        ' 999999999.99991 is larger than the bound and returns True, because no rounding happens
        ' before the compare.
        If (999999999.9999D < num) Then
            Return True
        End If
        ' Negative side of the same range. Any value below -999999999.9999, however small the
        ' excess, is treated as overflow.
        If (-999999999.9999D > num) Then
            Return True
        End If

        ' Reached only when num is within plus or minus 999999999.9999 inclusive.
        Return False

    End Function

#End Region


#Region "拡張メソッド"
    '---------------------------------------------------------------------------------------------------
    ' 機能      : 現金種別: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_Genkin(ByVal enumValue As CsBillCommonClass.EnumGenkin) As String
        ' The -1 sentinel returns an empty string before AliasAttribute is called. Any other
        ' value, including one with no declared member, is handed to ToAlias as it stands.
        If enumValue = EnumNothing Then
            Return ""
        Else
            ' The enum Type goes alongside the value so that ToAlias can find the AliasAttribute
            ' on the matching member of that particular enum.
            Return ElreNix.AliasAttribute.ToAlias(GetType(CsBillCommonClass.EnumGenkin), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 商品テーブル: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_Syohin(ByVal enumValue As EnumSyohin) As String

        ' EnumSyohin runs from Hiryo = 0 to Syohin = 3, so only -1 takes the blank path and Hiryo
        ' still resolves to its alias.
        If enumValue = EnumNothing Then
            Return ""
        Else
            ' Uses ToAlias. GetSimple_Syohin below calls ToSimple on the same enum type to get the
            ' other string.
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumSyohin), enumValue)
        End If

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 商品テーブル: シンプル文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からシンプル文字列を取得する
    '
    Public Shared Function GetSimple_Syohin(ByVal enumValue As EnumSyohin) As String

        ' Same -1 guard as GetAlias_Syohin, so both helpers give an empty string for the
        ' unselected case.
        If enumValue = EnumNothing Then
            Return ""
        Else
            ' GetSyohin calls ToSimple on the same type to build the table label it hands to
            ' DBError. For a given kub, this helper therefore returns the name that appears in
            ' those error logs.
            Return ElreNix.AliasAttribute.ToSimple(GetType(EnumSyohin), enumValue)
        End If

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 消費税区分: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_SyohiZei(ByVal enumValue As CsBillCommonClass.EnumSyohiZei) As String
        ' Same -1 guard, applied here to CsBillCommonClass.EnumSyohiZei.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(CsBillCommonClass.EnumSyohiZei), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 確認区分: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_Kakunin(ByVal enumValue As EnumKakunin) As String
        ' EnumKakunin has Mi = 0 and Zumi = 1, so 0 resolves to the unconfirmed label and only -1
        ' yields an empty string.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumKakunin), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 入金区分: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_Nyukin(ByVal enumValue As EnumNyukin) As String
        ' EnumNyukin starts at Genkin = 1. A value of 0 is neither the sentinel nor a declared
        ' member, so it still goes to ToAlias, and the result then depends on that library.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumNyukin), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 課税区分: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_KazeiDankai(ByVal enumValue As CsBillCommonClass.EnumKazeiDankai) As String
        ' Same -1 guard, applied here to CsBillCommonClass.EnumKazeiDankai.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(CsBillCommonClass.EnumKazeiDankai), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 端数: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_Hasuu(ByVal enumValue As CsBillCommonClass.EnumHasuu) As String
        ' Same -1 guard, applied here to CsBillCommonClass.EnumHasuu.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(CsBillCommonClass.EnumHasuu), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 請求印字順: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_SeikyuInji(ByVal enumValue As EnumSeikyuInji) As String
        ' EnumSeikyuInji values run from 1 to 4. Any of them goes to ToAlias, and -1 means nothing
        ' was chosen.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumSeikyuInji), enumValue)
        End If
    End Function


    '---------------------------------------------------------------------------------------------------
    ' 機能      : 出金区分: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_Syukin(ByVal enumValue As EnumSyukin) As String
        ' EnumSyukin covers 1 to 7. It is the only enum here with Credit = 7, whose alias is a
        ' half-width katakana string.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumSyukin), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 支払印字順: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_SiharaiInji(ByVal enumValue As EnumSiharaiInji) As String
        ' EnumSiharaiInji values run from 1 to 4, parallel to GetAlias_SeikyuInji.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumSiharaiInji), enumValue)
        End If
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 農家課税区分: アライアス文字列の取得
    '
    ' 引数　　　: enumValue          : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias_NoukaKazei(ByVal enumValue As EnumNoukaKazei) As String
        ' EnumNoukaKazei declares None = 0 as a real member, so 0 returns its alias and only the
        ' -1 sentinel returns an empty string.
        If enumValue = EnumNothing Then
            Return ""
        Else
            Return ElreNix.AliasAttribute.ToAlias(GetType(EnumNoukaKazei), enumValue)
        End If
    End Function
#End Region


#Region "列挙体の取り扱い区分値"
    '---------------------------------------------------------------------------------------------------
    ' 機能      : アライアス文字列の取得(逆引き)
    '
    ' 引数　　　: enumType          : Enumタイプ
    '           　enumValue         : Enum値
    '
    ' 機能説明  : Enum値からアライアス文字列を取得する
    '
    Public Shared Function GetAlias(ByVal enumType As System.Type, ByVal enumValue As Object) As String

        ' Unlike the typed helpers above, this has no EnumNothing guard. Whatever value the caller
        ' boxes as Object, including -1, is passed straight to ToAlias together with the Type the
        ' caller names.
        Return ElreNix.AliasAttribute.ToAlias(enumType, enumValue)
    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : シンプル文字列の取得(逆引き)
    '
    ' 引数　　　: enumType          : Enumタイプ
    '           　enumValue         : Enum値
    '
    ' 機能説明  : Enum値からシンプル文字列を取得する
    '
    Public Shared Function GetSimple(ByVal enumType As System.Type, ByVal enumValue As Object) As String

        ' Untyped counterpart of GetSimple_Syohin, also without the -1 guard. The caller must pass
        ' a Type and value that belong together.
        Return ElreNix.AliasAttribute.ToSimple(enumType, enumValue)
    End Function
#End Region


#Region "テーブル (A)一覧取得"

#Region "Z03: 消費税"

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 消費税一覧
    '
    ' 戻り値    : datList             : 値のセットされたコレクション
    '
    ' 機能説明  : Z03: 消費税テーブル 一覧を取得する
    '
    Public Shared Sub GetAllShohiZei(ByRef datList As List(Of CsBillZeiClass))

        ' Starts as NoData and becomes Success only once a row has been read. An empty table
        ' therefore leaves NoData and an empty list, not Nothing.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.NoData
        ' Label handed to DBError so that a failure is reported against this table.
        Dim wnm As String = "S04"
        ' myLogW and myLogD are given to DBError. Only myLogD is used afterwards (for the log),
        ' and this method never shows a message.
        Dim myLogW As String = ""
        Dim myLogD As String = ""

        ' The ByRef list is reused when the caller passes one, so old contents are cleared before
        ' loading. A Nothing argument gets a new list.
        If (datList Is Nothing) Then
            datList = New List(Of CsBillZeiClass)
        Else
            datList.Clear()
        End If

        Try
            ' Each call opens and closes its own connection. The Using blocks plus the Close in
            ' Finally release it whether the read succeeds or throws.
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using cm As New SqlCommand()
                        cm.Connection = cn
                        cm.CommandType = CommandType.Text
                        ' SQLSetString runs as a first statement in the same batch ahead of the
                        ' select. Rows come newest 対象日 first, so datList(0) holds the row with the
                        ' latest date.
                        cm.CommandText = String.Format("{0}; select [対象日],[税率],[軽減税率] from [S04_消費税] order by [対象日] DESC;", DalbedexFuncClass.SQLSetString)
                        Using dr As SqlDataReader = cm.ExecuteReader
                            Try
                                ' With no rows the loop is skipped and rtn stays NoData.
                                If (dr.HasRows) Then
                                    While dr.Read

                                        Dim rec As New CsBillZeiClass
                                        ' Columns are read by ordinal, so these indexes must
                                        ' follow the select list above. GetDateTime and GetDecimal
                                        ' are called directly, so each of the three columns must
                                        ' hold a value for the read to succeed.
                                        rec.Taisyo = dr.GetDateTime(0)
                                        rec.Zeiritu = dr.GetDecimal(1)
                                        rec.ZeirituKeigen = dr.GetDecimal(2)

                                        '追加
                                        datList.Add(rec)
                                        ' Set on every row; a single row is enough to mark the
                                        ' load as successful.
                                        rtn = DalbedexFuncClass.RetCode.Success

                                    End While
                                End If
                            Finally
                                ' Closes the reader before the command and connection are disposed
                                ' around it.
                                dr.Close()
                            End Try
                        End Using
                    End Using
                Finally
                    cn.Close()
                End Try
            End Using

        Catch sqlex As SqlException
            ' DBError's return replaces rtn. Any code other than NoData or Success makes the list
            ' Nothing below, which discards rows added before the exception.
            rtn = DalbedexFuncClass.DBError(sqlex, wnm, myLogD, myLogW)
        Catch ex As Exception
            rtn = DalbedexFuncClass.DBError(ex, wnm, myLogD, myLogW)
        End Try

        ' Contract with the caller: an empty list means no rows, and Nothing means the load
        ' failed.
        Select Case rtn
            Case DalbedexFuncClass.RetCode.NoData, DalbedexFuncClass.RetCode.Success
            Case Else
                datList = Nothing
        End Select

        ' myLogD is only filled by DBError here, so a normal load writes no log entry.
        If (myLogD <> "") Then
            DalbedexFuncClass.LogPut("GetAllShohiZei", myLogD)
        End If

    End Sub
#End Region


#Region "S_Accounts: 口座"

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 口座一覧
    '
    ' 戻り値    : datList             : 値のセットされたコレクション
    '
    ' 機能説明  : S_Accounts: 口座 一覧を取得する
    '
    Public Shared Sub GetAllKoza(ByRef datList As List(Of CsBillKozaClass))

        ' Same NoData-to-Success pattern as GetAllShohiZei, reporting failures under the
        ' S_Accounts label.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.NoData
        Dim wnm As String = "S_Accounts"
        Dim myLogW As String = ""
        Dim myLogD As String = ""

        ' Reuses and clears the caller's list, or creates one when Nothing was passed.
        If (datList Is Nothing) Then
            datList = New List(Of CsBillKozaClass)
        Else
            datList.Clear()
        End If

        Try
            Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                cn.Open()
                Try
                    Using cm As New SqlCommand()
                        cm.Connection = cn
                        cm.CommandType = CommandType.Text
                        ' Reads the table-valued function uf_圃場DB_口座 with no arguments, ordered by
                        ' AccountID ascending. The ordinals 0 to 3 below follow this select list.
                        cm.CommandText = String.Format("{0}; select [AccountID],[AccountName],[AccountCode],[JAN] from [uf_圃場DB_口座]() order by [AccountID];", DalbedexFuncClass.SQLSetString)
                        Using dr As SqlDataReader = cm.ExecuteReader
                            Try
                                If (dr.HasRows) Then
                                    While dr.Read

                                        Dim rec As New CsBillKozaClass
                                        ' AccountID and AccountName are read without a DBNull
                                        ' test, so those two columns must always hold values.
                                        ' AccountCode and JAN are tested because they may be NULL.
                                        rec.AccountID = dr.GetInt32(0)
                                        rec.AccountName = dr.GetString(1)
                                        ' When AccountCode or JAN is NULL, the property keeps
                                        ' whatever CsBillKozaClass starts it with.
                                        If (dr.IsDBNull(2) = False) Then
                                            rec.AccountCode = dr.GetString(2)
                                        End If
                                        If (dr.IsDBNull(3) = False) Then
                                            rec.JAN = dr.GetString(3)
                                        End If
                                        '追加
                                        datList.Add(rec)
                                        ' One row read is enough to turn NoData into Success.
                                        rtn = DalbedexFuncClass.RetCode.Success

                                    End While
                                End If
                            Finally
                                dr.Close()
                            End Try
                        End Using
                    End Using
                Finally
                    cn.Close()
                End Try
            End Using

        Catch sqlex As SqlException
            ' A SqlException or any other exception is turned into a RetCode by DBError, and the
            ' list is dropped below.
            rtn = DalbedexFuncClass.DBError(sqlex, wnm, myLogD, myLogW)
        Catch ex As Exception
            rtn = DalbedexFuncClass.DBError(ex, wnm, myLogD, myLogW)
        End Try

        ' As in GetAllShohiZei, a failure returns Nothing instead of a partial list.
        Select Case rtn
            Case DalbedexFuncClass.RetCode.NoData, DalbedexFuncClass.RetCode.Success
            Case Else
                datList = Nothing
        End Select

        ' Written only when DBError left text in myLogD.
        If (myLogD <> "") Then
            DalbedexFuncClass.LogPut("GetAllKoza", myLogD)
        End If

    End Sub

#End Region

#End Region


#Region "マスタ: 検索処理（単一）"

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 社員マスタ: 指定されたコードのレコードを取得する
    '
    ' 引数      : [I] code            : OPコード
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetSyain(ByVal code As Short, ByVal dsp As Boolean) As DataRow

        Dim datrow As DataRow = Nothing
        ' Starts as Success, unlike the list loaders. It becomes NoData when nothing matches and
        ' Err when settings are missing, and GetMesKubun turns that value into the message kind
        ' for MesDisp.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success
        Dim wnm As String = "GetSyain"
        ' tnm is the label handed to DBError, while wnm names the log entry and the message
        ' source.
        Dim tnm As String = "M_OPERE"
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        ' Both the connection string and the data block ID must be set before any query. If either
        ' is empty, no connection is attempted, the settings-missing message is prepared, and
        ' myLogD names which setting was absent.
        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        ElseIf (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DataBlockID)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:データブロックID")
        Else
            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            cm.Connection = cn
                            cm.CommandType = CommandType.Text
                            '----------------------------------------------------------------------------------------------
                            'SQL where条件
                            '  (M.[データブロックID]=@bid): データブロックID
                            '  (M.[OPコード]=@code): OPコード
                            '----------------------------------------------------------------------------------------------
                            cm.CommandText = String.Format("{0}; select M.* from [uf_圃場DB_社員](@bid) as M where (M.[OPコード]=@code);", DalbedexFuncClass.SQLSetString)
                            ' @bid comes from CsBillCommonClass.GetDataBlockID() as a 40-character
                            ' Char and scopes uf_圃場DB_社員 to the current data block. @code is sent
                            ' as Int, which holds any Short argument.
                            With cm
                                .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                                .Parameters.Add("@code", SqlDbType.Int).Value = code
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    ' Fill loads every matching row. Only the first is returned
                                    ' below, so any further rows with the same OPコード are ignored.
                                    da.Fill(dt)
                                End Using
                                ' A miss sets NoData and fills both texts, so a caller passing dsp
                                ' True sees a not-found message.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogW = "該当するデータはありません。"
                                    myLogD = "該当データなし"
                                Else
                                    '該当データあり
                                    myLogD = "該当データあり"
                                    ' A hit leaves myLogW empty, so MesDisp is never called on
                                    ' success, though the hit is still logged.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                ' The newline appended to whatever DBError wrote separates it from the code suffix
                ' added below.
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' For example, a miss on code 5 logs "該当データなし: CD=[5]" under the name GetSyain. Hits,
            ' misses and errors are all logged.
            myLogD = String.Format("{0}: CD=[{1}]", myLogD, code)
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        If (myLogW <> "") Then
            ' Shown only when dsp is True. The message kind comes from GetMesKubun(rtn), so Err
            ' and NoData can be presented differently.
            If (dsp = True) Then
                '社員マスタ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' Nothing when there is no match, when settings are missing, or when any exception was
        ' caught.
        Return datrow

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 農家顧客マスタ: 指定されたコードのレコードを取得する
    '
    ' 引数      : [I] code            : 農家顧客コード
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetNouka(ByVal code As Integer, ByVal dsp As Boolean) As DataRow

        ' Same flow as GetSyain, but the Integer code is matched against the NID column of
        ' uf_圃場DB_取引先, and failures are labelled M_NOUKA.
        Dim datrow As DataRow = Nothing
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success
        Dim wnm As String = "GetNouka"
        Dim tnm As String = "M_NOUKA"
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        ' The same two settings checks as GetSyain run before anything touches the database.
        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        ElseIf (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DataBlockID)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:データブロックID")
        Else
            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            cm.Connection = cn
                            cm.CommandType = CommandType.Text
                            '----------------------------------------------------------------------------------------------
                            'SQL where条件
                            '  (M.[データブロックID]=@bid): データブロックID
                            '  (M.[NID]=@code): NID
                            '----------------------------------------------------------------------------------------------
                            cm.CommandText = String.Format("{0}; select M.* from [uf_圃場DB_取引先](@bid) as M where (M.[NID]=@code);", DalbedexFuncClass.SQLSetString)
                            ' @bid limits the function to the current data block, and @code is
                            ' sent as Int, matching the Integer argument.
                            With cm
                                .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                                .Parameters.Add("@code", SqlDbType.Int).Value = code
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    da.Fill(dt)
                                End Using
                                ' A miss prepares both the not-found message and the log text.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogW = "該当するデータはありません。"
                                    myLogD = "該当データなし"
                                Else
                                    '該当データあり
                                    myLogD = "該当データあり"
                                    ' Only the first returned row is used.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                ' Errors go through DBError under the M_NOUKA label; the newline keeps its text
                ' apart from the suffix added below.
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' For example, a hit on 1234 logs "該当データあり: CD=[1234]".
            myLogD = String.Format("{0}: CD=[{1}]", myLogD, code)
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        If (myLogW <> "") Then
            ' The message appears only for a miss, missing settings or an error, and only with dsp
            ' True.
            If (dsp = True) Then
                '農家顧客マスタ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' The caller tells found from not found only by Nothing.
        Return datrow

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 商品マスタ: 指定されたコードのレコードを取得する
    '
    ' 引数      : [I] kub             : 区分コード
    '             [I] code            : 商品コード
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetSyohin(ByVal kub As EnumSyohin, ByVal code As Integer, ByVal dsp As Boolean) As DataRow

        Dim datrow As DataRow = Nothing
        ' Starts as Success and is lowered to NoData or Err only by the branches below.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.Success
        Dim wnm As String = "GetSyohin"
        ' The label passed to DBError comes from kub through ToSimple. A failure is therefore
        ' reported under the product table that kub selects, not under a fixed name.
        Dim tnm As String = ElreNix.AliasAttribute.ToSimple(GetType(EnumSyohin), kub)
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        ' The same settings checks as the other master lookups.
        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        ElseIf (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DataBlockID)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:データブロックID")
        Else
            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            cm.Connection = cn
                            cm.CommandType = CommandType.Text
                            '----------------------------------------------------------------------------------------------
                            'SQL where条件
                            '  (M.[データブロックID]=@bid): データブロックID
                            '  (M.[区分コード]=@kub): 区分コード
                            '  (M.[商品コード]=@code): 商品コード
                            '----------------------------------------------------------------------------------------------
                            cm.CommandText = String.Format("{0}; select TOP(1) M.* from [uf_圃場DB_商品](@bid) as M where (M.[区分コード]=@kub) and (M.[商品コード]=@code);", DalbedexFuncClass.SQLSetString)
                            ' @kub receives the enum value itself as SmallInt, matching the
                            ' Short-based EnumSyohin. Both 区分コード and 商品コード filter the lookup, and
                            ' TOP(1) in the query limits the result to one row.
                            With cm
                                .Parameters.Add("@bid", SqlDbType.Char, 40).Value = CsBillCommonClass.GetDataBlockID()
                                .Parameters.Add("@kub", SqlDbType.SmallInt).Value = kub
                                .Parameters.Add("@code", SqlDbType.Int).Value = code
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    da.Fill(dt)
                                End Using
                                ' A miss sets NoData and the not-found message, as in GetSyain.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogW = "該当するデータはありません。"
                                    myLogD = "該当データなし"
                                Else
                                    '該当データあり
                                    myLogD = "該当データあり"
                                    ' Only the single TOP(1) row can be here.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                ' An error is reported to DBError under the kub-derived table label.
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' String.Format renders the enum by its member name. For example, kub Noyaku with code
            ' 10 and no match logs "該当データなし: 区分=[Noyaku],CD=[10]".
            myLogD = String.Format("{0}: 区分=[{1}],CD=[{2}]", myLogD, kub, code)
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        If (myLogW <> "") Then
            ' The message appears only with dsp True and only when myLogW was filled.
            If (dsp = True) Then
                '商品マスタ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' Nothing when there is no match, when settings are missing, or on error.
        Return datrow

    End Function

#End Region


#Region "明細/請求/仕切/支払/取引"

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 資金口座            : 該当データの入出金データを取得する
    '
    ' 引数      : [I] kub             : 入出金区分
    '             [I] denno           : 伝票Ｎｏ
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetKozaMeisai(ByVal kub As EnumNyuSyukin, ByVal denno As Integer, ByVal dsp As Boolean) As DataRow

        Dim datrow As DataRow = Nothing
        ' Starts as NoData. Only the connection string is checked, because T04_口座明細 is queried
        ' directly without a data block filter.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.NoData
        Dim wnm As String = "GetKozaMeisai"
        Dim tnm As String = "T04"
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        ' With no connection string, the settings message is prepared and no query runs.
        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        Else
            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            cm.Connection = cn
                            cm.CommandType = CommandType.Text
                            '----------------------------------------------------------------------------------------------
                            'SQL where条件
                            '  ([入出金区分]=@kub): 入出金区分
                            '  ([伝票Ｎｏ]=@denno): 伝票Ｎｏ
                            '----------------------------------------------------------------------------------------------
                            cm.CommandText = String.Format("{0}; select TOP(1) * from [T04_口座明細] where [入出金区分]=@kub and [伝票Ｎｏ]=@denno;", DalbedexFuncClass.SQLSetString)
                            ' kub is converted with CShort to fit the SmallInt parameter. The pair
                            ' 入出金区分 and 伝票Ｎｏ picks the entry, and TOP(1) returns at most one row.
                            With cm
                                .Parameters.Add("@kub", SqlDbType.SmallInt).Value = CShort(kub)
                                .Parameters.Add("@denno", SqlDbType.Int).Value = denno
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    da.Fill(dt)
                                End Using
                                ' Unlike the master lookups, a miss sets only myLogD. No message
                                ' appears even with dsp True, and the caller learns of the miss
                                ' only from the Nothing return.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogD = "該当データなし"
                                Else
                                    '該当データあり
                                    myLogD = "該当データあり"
                                    ' A hit takes the first (and only) row.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                ' Errors are labelled T04 for DBError.
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' For example, Nyukin with slip 301 and no match logs "該当データなし:
            ' 入出金区分=[Nyukin],伝票No=[301]".
            myLogD = String.Format("{0}: 入出金区分=[{1}],伝票No=[{2}]", myLogD, kub, denno)
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        If (myLogW <> "") Then
            ' myLogW holds text here only after the settings check or DBError filled it, since
            ' neither the found branch nor the not-found branch sets it.
            If (dsp = True) Then
                '資金口座明細データ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' Nothing when there is no match, when settings are missing, or on error.
        Return datrow

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 請求                : 該当データをの請求データを取得する
    '
    ' 引数      : [I] ncd             : 農家顧客コード
    '             [I] sday            : 処理対象日
    '             [I] mae             : 直近以前 = True, 最新 = False
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetSeikyu(ByVal ncd As Integer, ByVal sday As Date, ByVal mae As Boolean, ByVal dsp As Boolean) As DataRow

        Dim datrow As DataRow = Nothing
        ' Starts as NoData; the single settings check only needs the connection string.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.NoData
        Dim wnm As String = "GetSeikyu"
        Dim tnm As String = "T07"
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        Else
            ' The filter is built from whichever arguments are in use: ncd 0 means all customers,
            ' and mae False drops the date bound. For ncd 12 with mae True the clause becomes "
            ' where ([農家顧客コード]=@ncd) and ([終了日]<=@sday)". For ncd 0 with mae False it is empty,
            ' and the latest 請求 row across all customers comes back.
            Dim sqlWhere As New List(Of String)
            If (ncd <> 0) Then
                sqlWhere.Add("([農家顧客コード]=@ncd)")
            End If
            If (mae = True) Then
                sqlWhere.Add("([終了日]<=@sday)")
            End If
            Dim wf As String = ""
            ' String.Join puts " and " only between clauses, so a single clause gets no trailing
            ' joiner.
            If (sqlWhere.Count > 0) Then
                wf = " where " & String.Join(" and ", sqlWhere.ToArray)
            End If

            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            With cm
                                .Connection = cn
                                .CommandType = CommandType.Text
                                '----------------------------------------------------------------------------------------------
                                'SQL where条件
                                '  ([農家顧客コード]=@ncd)
                                '----------------------------------------------------------------------------------------------
                                .CommandText = String.Format("{0}; select TOP(1) * from [T07_請求]{1} order by [終了日] DESC;", DalbedexFuncClass.SQLSetString, wf)
                                ' Each parameter is added under exactly the same condition as its
                                ' clause above. Changing one test without the other would leave
                                ' the SQL and the parameter list out of step.
                                If (ncd <> 0) Then
                                    .Parameters.Add("@ncd", SqlDbType.Int).Value = ncd
                                End If
                                If (mae = True) Then
                                    ' sday is sent as SqlDbType.Date, so only its date part takes
                                    ' part in the 終了日 comparison.
                                    .Parameters.Add("@sday", SqlDbType.Date).Value = sday
                                End If
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    da.Fill(dt)
                                End Using
                                ' A miss fills only myLogD, so it is logged but never shown. The
                                ' log says 直近 when mae is True and 最新 otherwise.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogD = String.Format("{0}データなし", IIf(mae = True, "直近", "最新"))
                                Else
                                    '該当データあり
                                    myLogD = String.Format("{0}データあり({1:yyyy/MM/dd})", IIf(mae = True, "直近", "最新"), CDate(dt.Rows(0).Item("終了日")))
                                    ' The log text for a hit includes the row's 終了日 as yyyy/MM/dd.
                                    ' That CDate runs inside the Try, so an exception from it
                                    ' reaches the general Exception handler and datrow stays
                                    ' Nothing.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                ' Errors are labelled T07 for DBError.
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' The target date appears in the log only when it actually filtered the query.
            If (mae = True) Then
                myLogD = String.Format("{0}: 農家顧客=[{1}],対象日=[{2:yyyy/MM/dd}]", myLogD, ncd, sday)
            Else
                myLogD = String.Format("{0}: 農家顧客=[{1}]", myLogD, ncd)
            End If
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        ' With dsp True, a message appears only for missing settings or an error.
        If (myLogW <> "") Then
            If (dsp = True) Then
                '請求データ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' The row with the latest 終了日 that meets the filter, or Nothing.
        Return datrow

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 仕切                : 該当データをの仕切データを取得する
    '
    ' 引数      : [I] ncd             : 農家顧客コード
    '             [I] sday            : 処理対象日
    '             [I] mae             : 直近以前 = True, 最新 = False
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetSikiri(ByVal ncd As Integer, ByVal sday As Date, ByVal mae As Boolean, ByVal dsp As Boolean) As DataRow

        Dim datrow As DataRow = Nothing
        ' Same logic as GetSeikyu against T09_仕切; the rules for ncd 0 and mae apply in the same
        ' way.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.NoData
        Dim wnm As String = "GetSikiri"
        Dim tnm As String = "T09"
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        Else
            ' ncd 0 leaves out the customer clause, and mae False leaves out the 終了日 bound; with
            ' both left out, no where clause is added.
            Dim sqlWhere As New List(Of String)
            If (ncd <> 0) Then
                sqlWhere.Add("([農家顧客コード]=@ncd)")
            End If
            If (mae = True) Then
                sqlWhere.Add("([終了日]<=@sday)")
            End If
            Dim wf As String = ""
            If (sqlWhere.Count > 0) Then
                wf = " where " & String.Join(" and ", sqlWhere.ToArray)
            End If

            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            With cm
                                .Connection = cn
                                .CommandType = CommandType.Text
                                '----------------------------------------------------------------------------------------------
                                'SQL where条件
                                '  ([農家顧客コード]=@ncd)
                                '----------------------------------------------------------------------------------------------
                                .CommandText = String.Format("{0}; select TOP(1) * from [T09_仕切]{1} order by [終了日] DESC;", DalbedexFuncClass.SQLSetString, wf)
                                ' Parameters must follow the same conditions as the clauses built
                                ' above.
                                If (ncd <> 0) Then
                                    .Parameters.Add("@ncd", SqlDbType.Int).Value = ncd
                                End If
                                If (mae = True) Then
                                    .Parameters.Add("@sday", SqlDbType.Date).Value = sday
                                End If
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    da.Fill(dt)
                                End Using
                                ' A miss is logged but never shown, because myLogW stays empty.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogD = String.Format("{0}データなし", IIf(mae = True, "直近", "最新"))
                                Else
                                    '該当データあり
                                    myLogD = String.Format("{0}データあり({1:yyyy/MM/dd})", IIf(mae = True, "直近", "最新"), CDate(dt.Rows(0).Item("終了日")))
                                    ' The 終了日 conversion in the log text just above runs inside
                                    ' the Try, so an exception there leaves datrow Nothing.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                ' Errors are labelled T09 for DBError.
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' The target date is logged only when mae made it part of the filter.
            If (mae = True) Then
                myLogD = String.Format("{0}: 農家顧客=[{1}],対象日=[{2:yyyy/MM/dd}]", myLogD, ncd, sday)
            Else
                myLogD = String.Format("{0}: 農家顧客=[{1}]", myLogD, ncd)
            End If
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        If (myLogW <> "") Then
            If (dsp = True) Then
                '仕切データ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' The newest matching 仕切 row by 終了日, or Nothing.
        Return datrow

    End Function

    '---------------------------------------------------------------------------------------------------
    ' 機能      : 支払                : 該当データをの支払データを取得する
    '
    ' 引数      : [I] ncd             : 農家顧客コード
    '             [I] sday            : 処理対象日
    '             [I] mae             : 直近以前 = True, 最新 = False
    '             [I] dsp             : メッセージ表示する = True,しない = False
    '
    ' 戻り値    : datrow              : データロウ(Nothing=無し)
    '
    ' 機能説明  : 指定されたコードのレコードを取得する
    '
    Public Shared Function GetSiharai(ByVal ncd As Integer, ByVal sday As Date, ByVal mae As Boolean, ByVal dsp As Boolean) As DataRow

        Dim datrow As DataRow = Nothing
        ' Same logic as GetSeikyu against T12_支払, with failures labelled T12.
        Dim rtn As DalbedexFuncClass.RetCode = DalbedexFuncClass.RetCode.NoData
        Dim wnm As String = "GetSiharai"
        Dim tnm As String = "T12"
        Dim myLogD As String = ""
        Dim myLogW As String = ""

        If (String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.DBConnectionS)) Then
            rtn = DalbedexFuncClass.RetCode.Err
            myLogW = "基本設定が設定されていません。" & vbNewLine & "設定処理を実行してから実行して下さい。"
            myLogD = String.Format("設定なし:資金DB接続情報")
        Else
            ' With ncd 0 and mae False the query has no where clause, and TOP(1) returns the
            ' latest payment row of any customer.
            Dim sqlWhere As New List(Of String)
            If (ncd <> 0) Then
                sqlWhere.Add("([農家顧客コード]=@ncd)")
            End If
            If (mae = True) Then
                sqlWhere.Add("([終了日]<=@sday)")
            End If
            Dim wf As String = ""
            If (sqlWhere.Count > 0) Then
                wf = " where " & String.Join(" and ", sqlWhere.ToArray)
            End If

            Try
                Using cn As New SqlConnection(CsBillCommonClass.MyXMLData.DBConnectionS)
                    cn.Open()
                    Try
                        Using cm As New SqlCommand()
                            With cm
                                .Connection = cn
                                .CommandType = CommandType.Text
                                '----------------------------------------------------------------------------------------------
                                'SQL where条件
                                '  ([農家顧客コード]=@ncd)
                                '----------------------------------------------------------------------------------------------
                                .CommandText = String.Format("{0}; select TOP(1) * from [T12_支払]{1} order by [終了日] DESC;", DalbedexFuncClass.SQLSetString, wf)
                                ' Parameters must follow the same conditions as the clauses built
                                ' above.
                                If (ncd <> 0) Then
                                    .Parameters.Add("@ncd", SqlDbType.Int).Value = ncd
                                End If
                                If (mae = True) Then
                                    .Parameters.Add("@sday", SqlDbType.Date).Value = sday
                                End If
                            End With

                            Using dt As New DataTable()
                                Using da As New SqlDataAdapter(cm)
                                    da.Fill(dt)
                                End Using
                                ' A miss produces a log entry only; no message is prepared.
                                If (dt.Rows.Count <= 0) Then
                                    rtn = DalbedexFuncClass.RetCode.NoData
                                    myLogD = String.Format("{0}データなし", IIf(mae = True, "直近", "最新"))
                                Else
                                    '該当データあり
                                    myLogD = String.Format("{0}データあり({1:yyyy/MM/dd})", IIf(mae = True, "直近", "最新"), CDate(dt.Rows(0).Item("終了日")))
                                    ' Returns the single TOP(1) row after the log text has been
                                    ' built from its 終了日.
                                    datrow = dt.Rows(0)
                                End If
                            End Using
                        End Using
                    Finally
                        cn.Close()
                    End Try
                End Using
            Catch sqlex As SqlException
                rtn = DalbedexFuncClass.DBError(sqlex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            Catch ex As Exception
                rtn = DalbedexFuncClass.DBError(ex, tnm, myLogD, myLogW)
                myLogD = myLogD & vbNewLine
            End Try
        End If

        If (myLogD <> "") Then
            ' The target date is logged only when mae made it part of the filter.
            If (mae = True) Then
                myLogD = String.Format("{0}: 農家顧客=[{1}],対象日=[{2:yyyy/MM/dd}]", myLogD, ncd, sday)
            Else
                myLogD = String.Format("{0}: 農家顧客=[{1}]", myLogD, ncd)
            End If
            DalbedexFuncClass.LogPut(wnm, myLogD)
        End If
        If (myLogW <> "") Then
            If (dsp = True) Then
                '支払データ
                DalbedexFuncClass.MesDisp(DalbedexFuncClass.GetMesKubun(rtn), myLogW, wnm)
            End If
        End If

        ' The newest matching 支払 row by 終了日, or Nothing.
        Return datrow

    End Function

#End Region


#Region "列挙体"

    '確認区分
    Public Enum EnumKakunin As Short
        ''' <summary>
        ''' Mi = 0 is a declared value, distinct from the -1 sentinel that the alias helpers treat
        ''' as blank.
        ''' </summary>
        <AliasAttribute("未確認")>
        Mi = 0
        <AliasAttribute("確認済み")>
        Zumi = 1
    End Enum

    '農家課税区分
    Public Enum EnumNoukaKazei As Short
        ''' <summary>
        ''' None = 0 is a real member, so GetAlias_NoukaKazei returns its alias for 0 and an empty
        ''' string only for -1.
        ''' </summary>
        <AliasAttribute("なし")>
        None = 0
        <AliasAttribute("内税")>
        UtiZei = 1
        <AliasAttribute("外税")>
        SotoZei = 2
    End Enum

    '入出金区分
    Public Enum EnumNyuSyukin As Short
        ''' <summary>
        ''' GetKozaMeisai sends these values as SmallInt in its 入出金区分 filter, and None = 0 would be
        ''' sent like any other value.
        ''' </summary>
        <AliasAttribute("なし")>
        None = 0
        <AliasAttribute("入金")>
        Nyukin = 1
        <AliasAttribute("出金")>
        Syukin = 2
    End Enum

    '入金区分
    Public Enum EnumNyukin As Short
        ''' <summary>
        ''' Numbering starts at 1 with no 0 member. EnumSyukin repeats values 1 to 6 with the same
        ''' aliases.
        ''' </summary>
        <AliasAttribute("現金")>
        Genkin = 1
        <AliasAttribute("振込")>
        Hurikomi = 2
        <AliasAttribute("振込手数料")>
        Tesuryo = 3
        <AliasAttribute("手形")>
        Tegata = 4
        <AliasAttribute("小切手")>
        Kogite = 5
        <AliasAttribute("値引き")>
        Nebiki = 6
    End Enum

    '請求印字順
    Public Enum EnumSeikyuInji As Short
        ''' <summary>
        ''' Values 1 to 4, converted to labels by GetAlias_SeikyuInji.
        ''' </summary>
        <AliasAttribute("タイトル")>
        Title = 1
        <AliasAttribute("入金")>
        Nyukin = 2
        <AliasAttribute("口座")>
        Koza = 3
        <AliasAttribute("売上")>
        Uriage = 4
    End Enum

    '支払印字順
    Public Enum EnumSiharaiInji As Short
        ''' <summary>
        ''' Parallels EnumSeikyuInji with the same numbers, with 出金 and 仕入 in the places of 入金 and
        ''' 売上.
        ''' </summary>
        <AliasAttribute("タイトル")>
        Title = 1
        <AliasAttribute("出金")>
        Syukin = 2
        <AliasAttribute("口座")>
        Koza = 3
        <AliasAttribute("仕入")>
        Siire = 4
    End Enum

    '商品テーブル
    Public Enum EnumSyohin As Short
        <AliasAttribute("肥料マスタ", "M_HIRYO")>
        Hiryo = 0
        <AliasAttribute("農薬マスタ", "M_NOUYAKU")>
        Noyaku = 1
        <AliasAttribute("資材マスタ", "M_SHIZAI")>
        Sizai = 2
        <AliasAttribute("商品マスタ", "M_SHOHIN")>
        Syohin = 3
    End Enum

    '出金区分
    Public Enum EnumSyukin As Short
        ''' <summary>
        ''' Values 1 to 6 match EnumNyukin in number and alias. Credit = 7 exists only in this enum.
        ''' </summary>
        <AliasAttribute("現金")>
        Genkin = 1
        <AliasAttribute("振込")>
        Hurikomi = 2
        <AliasAttribute("振込手数料")>
        Tesuryo = 3
        <AliasAttribute("手形")>
        Tegata = 4
        <AliasAttribute("小切手")>
        Kogite = 5
        <AliasAttribute("値引き")>
        Nebiki = 6
        <AliasAttribute("ｸﾚｼﾞｯﾄｶｰﾄﾞ")>
        Credit = 7
    End Enum

#End Region

End Class
End Namespace
