' Loads list rows for the settlement and account-detail screens from SQL Server into the form's
' aryItiran list, and drives the sales/purchase entry panel and slip printing for this form. Both
' loaders build a WHERE clause only from parameters the caller has already placed on the command,
' put the statement from ElreNix.DalbedexFuncClass.SQLSetString before the select, and read each
' row by a running column index that must follow the SELECT list exactly. The Disp methods copy
' the item being edited, inpItiran, into the controls, and SyoriMode chooses the sales or purchase
' side of each field. PrintDenpyo collects the checked rows shown through BS, resolves a printer
' and ends by setting BackgroundMode.
Imports System.Data.SqlClient
Imports System.Text

Namespace CsBill
Partial Public Class frmSikin
    Inherits CsBill.frmBase

    Private Sub GetItiran_Sikiri(ByVal scm As SqlClient.SqlCommand, ByVal kub As ENUM_SYORI)
        Dim alias1 As String = CsBillFuncClass.GetAlias(typeS, kub)
        Dim simple1 As String = CsBillFuncClass.GetSimple(typeS, kub) & "_" & alias1

        ' Each condition is added only when its parameter exists, so with none of them wherestr
        ' stays empty and the select has no WHERE clause.
        Dim wherestr As String = ""
        Dim aryWhere As New List(Of String)
        If scm.Parameters.Contains("@dayS") = True Then
            aryWhere.Add("(T.[終了日]>=@dayS)")
        End If
        If scm.Parameters.Contains("@dayE") = True Then
            aryWhere.Add("(T.[終了日]<=@dayE)")
        End If
        If scm.Parameters.Contains("@ncd") = True Then
            aryWhere.Add("(T.[農家顧客コード]=@ncd)")
        End If
        ' Example: with @dayS and @ncd on the command, wherestr becomes " where (T.[終了日]>=@dayS)
        ' and (T.[農家顧客コード]=@ncd)", with a leading space so it can follow the last join condition
        ' directly.
        If aryWhere.Count > 0 Then
            wherestr = " where " & String.Join(" and ", aryWhere.ToArray)
        End If

        With scm
            ' The SELECT order is the contract for the reader below: position 0 is the confirm
            ' flag, 1 to 8 the farmer settings stored on the settlement row, 9 to 13 the
            ' name-master columns, 14 to 27 the settlement amounts, 28 the billing number with 29
            ' to 41 the billing columns, and 42 the payment number with 43 to 55 the payment
            ' columns. Left joins keep settlement rows whose farmer, billing or payment record has
            ' no match.
            .CommandText = String.Format("{0}; select " & _
                                         "       T.[確認フラグ], " & _
                                         "       T.[農家顧客コード], " & _
                                         "       T.[販売取引], " & _
                                         "       T.[仕入取引], " & _
                                         "       T.[課税段階], " & _
                                         "       T.[端数処理], " & _
                                         "       T.[締め日１], " & _
                                         "       T.[締め日２], " & _
                                         "       T.[締め日３], " & _
                                         "       NM.[JAN], " & _
                                         "       NM.[農家名], " & _
                                         "       NM.[販売課税], " & _
                                         "       NM.[仕入れ課税], " & _
                                         "       NM.[CName], " & _
                                         "       T.[Ｎｏ], " & _
                                         "       T.[開始日], " & _
                                         "       T.[終了日], " & _
                                         "       T.[前回仕切], " & _
                                         "       T.[入出金額], " & _
                                         "       T.[繰越金額], " & _
                                         "       T.[今回取引], " & _
                                         "       T.[消費税額], " & _
                                         "       T.[今回仕切], " & _
                                         "       T.[課税金額], " & _
                                         "       T.[軽減課税金額], " & _
                                         "       T.[非課税金額], " & _
                                         "       T.[消費税額課税], " & _
                                         "       T.[消費税額軽減課税], " & _
                                         "       T.[請求Ｎｏ], " & _
                                         "       U.[開始日], " & _
                                         "       U.[終了日], " & _
                                         "       U.[前回請求], " & _
                                         "       U.[入金金額], " & _
                                         "       U.[繰越金額], " & _
                                         "       U.[今回売上], " & _
                                         "       U.[消費税額], " & _
                                         "       U.[今回請求], " & _
                                         "       U.[課税金額], " & _
                                         "       U.[軽減課税金額], " & _
                                         "       U.[非課税金額], " & _
                                         "       U.[消費税額課税], " & _
                                         "       U.[消費税額軽減課税], " & _
                                         "       T.[支払Ｎｏ], " & _
                                         "       S.[開始日], " & _
                                         "       S.[終了日], " & _
                                         "       S.[前回支払], " & _
                                         "       S.[出金金額], " & _
                                         "       S.[繰越金額], " & _
                                         "       S.[今回仕入], " & _
                                         "       S.[消費税額], " & _
                                         "       S.[今回支払], " & _
                                         "       S.[課税金額], " & _
                                         "       S.[軽減課税金額], " & _
                                         "       S.[非課税金額], " & _
                                         "       S.[消費税額課税], " & _
                                         "       S.[消費税額軽減課税] " & _
                                         "from [T09_仕切] as T " & _
                                         "left outer join [uf_圃場DB_取引先](@bid) as NM " & _
                                         "on NM.[NID]=T.[農家顧客コード] " & _
                                         "left outer join [T07_請求] as U " & _
                                         "on U.[Ｎｏ]=T.[請求Ｎｏ] " & _
                                         "left outer join [T12_支払] as S " & _
                                         "on S.[Ｎｏ]=T.[支払Ｎｏ]" & _
                                         "{1} " & _
                                         "order by " & _
                                         "T.[終了日], " & _
                                         "T.[農家顧客コード], " & _
                                         "T.[Ｎｏ]" & _
                                         ";", ElreNix.DalbedexFuncClass.SQLSetString, wherestr)
            ' i is the running column position; every field, including a skipped NULL, must
            ' advance it by exactly one, otherwise every later field is read from the wrong
            ' column.
            Dim i As Integer
            Using dr As SqlClient.SqlDataReader = .ExecuteReader
                Try
                    ' With no rows nothing is appended and aryItiran keeps whatever it already
                    ' held.
                    If dr.HasRows Then
                        Do While dr.Read = True
                            Dim p As New ItiranClass(kub)
                            i = 0
                            p.Kubun = kub
                            ' Columns from T09 itself are read without a NULL check, so a NULL in
                            ' any of them makes the typed Get call throw; only the columns that
                            ' come through the left joins are guarded.
                            p.Kakunin = CType(dr.GetInt16(i), CsBillFuncClass.EnumKakunin) : i += 1

                            ' Here the farmer settings come from the settlement row and are read
                            ' as Int16, while GetItiran_Koza reads the same properties from the
                            ' name master as Int32, so the two readers assume different column
                            ' types.
                            With p.Nouka
                                .Code = dr.GetInt32(i) : i += 1
                                .HanbaiTorihiki = CType(dr.GetInt16(i), CsBillCommonClass.EnumGenkin) : i += 1
                                .SiireTorihiki = CType(dr.GetInt16(i), CsBillCommonClass.EnumGenkin) : i += 1
                                .KazeiDankai = CType(dr.GetInt16(i), CsBillCommonClass.EnumKazeiDankai) : i += 1
                                .Hasuu = CType(dr.GetInt16(i), CsBillCommonClass.EnumHasuu) : i += 1
                                .Simebi1 = dr.GetInt16(i) : i += 1
                                .Simebi2 = dr.GetInt16(i) : i += 1
                                .Simebi3 = dr.GetInt16(i) : i += 1
                                ' In a single-line If, everything between Then and Else runs
                                ' together, so i advances by one whether or not the column is
                                ' NULL; a NULL just leaves the property at the value it already
                                ' had.
                                If dr.IsDBNull(i) = False Then .JAN = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Name = RTrim(dr.GetString(i)) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .HanbaiKazei = CType(dr.GetInt32(i), CsBillFuncClass.EnumNoukaKazei) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SiireKazei = CType(dr.GetInt32(i), CsBillFuncClass.EnumNoukaKazei) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Bunrui = RTrim(dr.GetString(i)) : i += 1 Else i += 1
                            End With

                            ' Fourteen settlement columns, positions 14 to 27, all expected to be
                            ' non-NULL.
                            With p.Sikiri
                                .No = dr.GetInt32(i) : i += 1
                                .Kaisibi = dr.GetDateTime(i) : i += 1
                                .Syuryobi = dr.GetDateTime(i) : i += 1
                                .Zenkai = dr.GetInt32(i) : i += 1
                                .Nyukin = dr.GetInt32(i) : i += 1
                                .Kurikosi = dr.GetInt32(i) : i += 1
                                .Uriage = dr.GetInt32(i) : i += 1
                                .Syohizei = dr.GetInt32(i) : i += 1
                                .Konkai = dr.GetInt32(i) : i += 1
                                .TorihikiKazei = dr.GetInt32(i) : i += 1
                                .TorihikiKeigen = dr.GetInt32(i) : i += 1
                                .TorihikiHiKazei = dr.GetInt32(i) : i += 1
                                .SyohizeiKazei = dr.GetInt32(i) : i += 1
                                .SyohizeiKeigen = dr.GetInt32(i) : i += 1
                            End With

                            ' The billing number comes from T09 and is read unguarded; the 13
                            ' billing columns after it come from the left join on T07 and stay
                            ' unset when no billing row matches.
                            With p.Sikiri.Seikyu
                                .No = dr.GetInt32(i) : i += 1
                                If dr.IsDBNull(i) = False Then .Kaisibi = dr.GetDateTime(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Syuryobi = dr.GetDateTime(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Zenkai = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Nyukin = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Kurikosi = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Uriage = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Syohizei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Konkai = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TorihikiKazei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TorihikiKeigen = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TorihikiHiKazei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SyohizeiKazei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SyohizeiKeigen = dr.GetInt32(i) : i += 1 Else i += 1
                            End With

                            ' Same layout as the billing block, for the payment record joined from
                            ' T12 on T.[支払Ｎｏ], positions 42 to 55.
                            With p.Sikiri.Siharai
                                .No = dr.GetInt32(i) : i += 1
                                If dr.IsDBNull(i) = False Then .Kaisibi = dr.GetDateTime(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Syuryobi = dr.GetDateTime(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Zenkai = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Nyukin = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Kurikosi = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Uriage = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Syohizei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Konkai = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TorihikiKazei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TorihikiKeigen = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TorihikiHiKazei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SyohizeiKazei = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SyohizeiKeigen = dr.GetInt32(i) : i += 1 Else i += 1
                            End With
                            ' A failing read throws before this Add, so no half-filled item enters
                            ' the list, though items from earlier rows stay in it.
                            aryItiran.Add(p)
                        Loop
                    End If
                Finally
                    dr.Close()
                End Try
            End Using
        End With

    End Sub

    ''指定された期間内の商品分類のデータを抽出する
    Private Sub GetItiran_Koza(ByVal scm As SqlClient.SqlCommand)

        ' Same filter scheme as GetItiran_Sikiri, but the dates are matched against the handling
        ' date 取扱日 of each account-detail line.
        Dim wherestr As String = ""
        Dim aryWhere As New List(Of String)
        If scm.Parameters.Contains("@dayS") = True Then
            aryWhere.Add("(T.[取扱日]>=@dayS)")
        End If
        If scm.Parameters.Contains("@dayE") = True Then
            aryWhere.Add("(T.[取扱日]<=@dayE)")
        End If
        If scm.Parameters.Contains("@ncd") = True Then
            aryWhere.Add("(T.[農家顧客コード]=@ncd)")
        End If
        '消込機能_口座指定の場合の口座コード追加
        If ParamKoza > EnumAll Then
            ' ParamKoza above EnumAll narrows the result to one account code; @kcd is added here
            ' and removed at the end of the method, so the command leaves with the parameters it
            ' arrived with.
            scm.Parameters.Add("@kcd", SqlDbType.Int).Value = ParamKoza
            aryWhere.Add("(H.[口座コード]=@kcd)")
        End If
        ' With no conditions at all the select returns every detail line.
        If aryWhere.Count > 0 Then
            wherestr = " where " & String.Join(" and ", aryWhere.ToArray)
        End If

        With scm
            ' Column positions: 0 remark, 1 confirm flag, 2 farmer code, 3 to 12 farmer master, 13
            ' to 15 product class, code and name, 16 to 27 product master, 28 to 38 account
            ' detail, 39 account code from T03, 40 and 41 account master. The product master is
            ' matched on both class code and product code, and uf_圃場DB_口座 takes no argument,
            ' unlike the two functions that take @bid.
            .CommandText = String.Format("{0}; select " & _
                                                       "       T.[摘要], " & _
                                                       "       T.[確認フラグ], " & _
                                                       "       T.[農家顧客コード], " & _
                                                       "       NM.[JAN], " & _
                                                       "       NM.[農家名], " & _
                                                       "       NM.[販売課税], " & _
                                                       "       NM.[仕入れ課税], " & _
                                                       "       NM.[販売取引], " & _
                                                       "       NM.[仕入れ取引], " & _
                                                       "       NM.[課税段階], " & _
                                                       "       NM.[端数処理], " & _
                                                       "       NM.[締め日１], " & _
                                                       "       NM.[CName], " & _
                                                       "       T.[区分コード], " & _
                                                       "       T.[商品コード], " & _
                                                       "       T.[商品名], " & _
                                                       "       SM.[商品ＪＡＮ], " & _
                                                       "       SM.[商品区分名], " & _
                                                       "       SM.[単位], " & _
                                                       "       SM.[消費税区分], " & _
                                                       "       SM.[出庫単価], " & _
                                                       "       SM.[入庫単価], " & _
                                                       "       SM.[場所コード], " & _
                                                       "       SM.[種別コード], " & _
                                                       "       SM.[出庫貸方科目], " & _
                                                       "       SM.[出庫貸方補助], " & _
                                                       "       SM.[入庫借方科目], " & _
                                                       "       SM.[入庫借方補助], " & _
                                                       "       T.[Ｎｏ], " & _
                                                       "       T.[明細Ｎｏ], " & _
                                                       "       T.[番号], " & _
                                                       "       T.[明細区分], " & _
                                                       "       T.[起算日], " & _
                                                       "       T.[取引区分], " & _
                                                       "       T.[取扱日], " & _
                                                       "       T.[支払金額], " & _
                                                       "       T.[預り金額], " & _
                                                       "       T.[商品数量], " & _
                                                       "       T.[伝票Ｎｏ], " & _
                                                       "       H.[口座コード], " & _
                                                       "       AM.[AccountName], " & _
                                                       "       AM.[JAN] " & _
                                                       "from [T04_口座明細] as T " & _
                                                       "left outer join [uf_圃場DB_取引先](@bid) as NM " & _
                                                       "on NM.[NID]=T.[農家顧客コード] " & _
                                                       "left outer join [uf_圃場DB_商品](@bid) as SM " & _
                                                       "on SM.[区分コード]=T.[区分コード] and SM.[商品コード]=T.[商品コード] " & _
                                                       "left outer join [T03_口座] as H " & _
                                                       "on H.[Ｎｏ]=T.[Ｎｏ] " & _
                                                       "left outer join [uf_圃場DB_口座]() as AM " & _
                                                       "on AM.[AccountID]=H.[口座コード]" & _
                                                       "{1} " & _
                                                       "order by " & _
                                                       "T.[取扱日], " & _
                                                       "T.[農家顧客コード], " & _
                                                       "T.[Ｎｏ], " & _
                                                       "T.[明細Ｎｏ]" & _
                                                       ";", ElreNix.DalbedexFuncClass.SQLSetString, wherestr)
            ' As in the settlement loader, i must move by one per column, NULL or not, to stay
            ' aligned with the 42 selected columns.
            Dim i As Integer
            Using dr As SqlClient.SqlDataReader = .ExecuteReader
                Try
                    If dr.HasRows Then
                        Do While dr.Read = True
                            ' Every row is tagged ENUM_SYORI.Kouza regardless of caller, so these
                            ' items are told apart from settlement items by Kubun.
                            Dim p As New ItiranClass(ENUM_SYORI.Kouza)
                            i = 0
                            p.Kubun = ENUM_SYORI.Kouza
                            ' The remark column is read without a NULL check, so a NULL 摘要 throws
                            ' here.
                            p.Tekiyo = dr.GetString(i) : i += 1
                            p.Kakunin = CType(dr.GetInt16(i), CsBillFuncClass.EnumKakunin) : i += 1

                            ' Unlike the settlement loader, every farmer setting here comes from
                            ' the joined master and is NULL-guarded; only Simebi1 is filled, and
                            ' Simebi2 and Simebi3 are left untouched.
                            With p.Nouka
                                .Code = dr.GetInt32(i) : i += 1
                                If dr.IsDBNull(i) = False Then .JAN = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Name = RTrim(dr.GetString(i)) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .HanbaiKazei = CType(dr.GetInt32(i), CsBillFuncClass.EnumNoukaKazei) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SiireKazei = CType(dr.GetInt32(i), CsBillFuncClass.EnumNoukaKazei) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .HanbaiTorihiki = CType(dr.GetInt32(i), CsBillCommonClass.EnumGenkin) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .SiireTorihiki = CType(dr.GetInt32(i), CsBillCommonClass.EnumGenkin) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .KazeiDankai = CType(dr.GetInt32(i), CsBillCommonClass.EnumKazeiDankai) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Hasuu = CType(dr.GetInt32(i), CsBillCommonClass.EnumHasuu) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Simebi1 = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Bunrui = RTrim(dr.GetString(i)) : i += 1 Else i += 1
                            End With

                            ' Product class, code and name come from T04 itself and are read as
                            ' required; the master columns after them may be NULL when no product
                            ' matches.
                            With p.Syohin
                                .Kubun = CType(dr.GetInt16(i), CsBillFuncClass.EnumSyohin) : i += 1
                                .Code = dr.GetInt32(i) : i += 1
                                .Name = dr.GetString(i) : i += 1
                                If dr.IsDBNull(i) = False Then .JAN = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .KubunName = RTrim(dr.GetString(i)) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Tani = RTrim(dr.GetString(i)) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .ZeiKubun = CType(dr.GetInt32(i), CsBillCommonClass.EnumSyohiZei) : i += 1 Else i += 1
                                ' 出庫単価 goes to TankaSyuko and 入庫単価 to TankaZaiko;
                                ' DispSyohin_Uriage picks between these two by SyoriMode.
                                If dr.IsDBNull(i) = False Then .TankaSyuko = dr.GetDecimal(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .TankaZaiko = dr.GetDecimal(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Basyo = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .Syubetu = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .KamokuKasi = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .HojyoKasi = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .KamokuKari = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .HojyoKari = dr.GetString(i) : i += 1 Else i += 1
                            End With

                            ' Eleven detail columns from T04 are read as required; only the
                            ' account code and the two account-master columns may be NULL, since
                            ' they come through left joins.
                            With p.Koza
                                .No = dr.GetInt32(i) : i += 1
                                .MeisaiNo = dr.GetInt16(i) : i += 1
                                .Bango = dr.GetString(i) : i += 1
                                .MeisaiKubun = dr.GetString(i) : i += 1
                                .Kisanbi = dr.GetString(i) : i += 1
                                .TorihikiKubun = dr.GetString(i) : i += 1
                                .Toriatukaibi = dr.GetDateTime(i) : i += 1
                                .Siharai = dr.GetInt32(i) : i += 1
                                .Azukari = dr.GetInt32(i) : i += 1
                                .Suryo = dr.GetInt16(i) : i += 1
                                .DenNo = dr.GetInt32(i) : i += 1
                                If dr.IsDBNull(i) = False Then .KozaCode = dr.GetInt32(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .KozaName = dr.GetString(i) : i += 1 Else i += 1
                                If dr.IsDBNull(i) = False Then .KozaJAN = dr.GetString(i) : i += 1 Else i += 1
                            End With
                            aryItiran.Add(p)
                        Loop
                    End If
                Finally
                    dr.Close()
                End Try
            End Using
        End With
        '消込機能_口座指定の場合の口座コード追加
        If scm.Parameters.Contains("@kcd") Then
            ' Removing by name undoes the Add above; the Contains check keeps this from failing
            ' when no account filter was set.
            scm.Parameters.RemoveAt("@kcd")
        End If
    End Sub

    ''売上処理画面の初期表示設定
    Private Sub DispSyori_Uriage()

        ' Both branches hide the deposit, billing and account panels and show the sales panel;
        ' only the captions differ, with purchase mode switching the date, trade, tax, unit-price
        ' and ledger-account captions to the purchase side.
        Select Case SyoriMode
            Case ENUM_SYORI.Siire
                PanelNyukin.Visible = False
                PanelSeikyu.Visible = False
                PanelKoza.Visible = False
                Label5.Text = "仕入日付"
                Label11.Text = "仕入取引"
                Label12.Text = "仕入課税"
                Label17.Text = "仕入単価"
                Label24.Text = "販売単価"
                Label26.Text = "入庫借方科目"
                Label27.Text = "入庫借方補助"
                PanelUriage.Visible = True

            ' Any mode other than Siire, Uriage included, gets the sales wording.
            Case Else
                PanelNyukin.Visible = False
                PanelSeikyu.Visible = False
                PanelKoza.Visible = False
                Label5.Text = "売上日付"
                Label11.Text = "販売取引"
                Label12.Text = "販売課税"
                Label17.Text = "販売単価"
                Label24.Text = "仕入単価"
                Label26.Text = "出庫貸方科目"
                Label27.Text = "出庫貸方補助"
                PanelUriage.Visible = True

        End Select

        ' Button captions are the same in every mode.
        Button8.Text = "選択"
        Button9.Text = "削除"
        Button10.Text = "追加"
        Button11.Text = "修正"
    End Sub

    ''' <summary>
    ''' Switches which price fields can be edited from the tax class selected in LComboBox5.
    ''' </summary>
    Private Sub SetInput_Uriage()
        ' With nothing selected the class is taken as 1, which falls into the second case below.
        Dim zeiKbn As Short = 1
        If LComboBox5.SelectedValue IsNot Nothing Then
            zeiKbn = CShort(LComboBox5.SelectedValue)
        End If
        ' For class 2 or 4 the unit price box LTextBox7 is locked and the body and tax boxes
        ' LTextBox19 and LTextBox20 are editable; for any other class it is the reverse. Example:
        ' SelectedValue 4 gives flag True, so LTextBox7.ReadOnly is True and both other boxes
        ' become editable.
        Dim flag = (zeiKbn = 2 OrElse zeiKbn = 4)
        LTextBox7.ReadOnly = flag
        LTextBox19.ReadOnly = (Not flag)
        LTextBox20.ReadOnly = (Not flag)
        ' Repaints the three boxes at once after their ReadOnly state changes.
        LTextBox7.Refresh()
        LTextBox19.Refresh()
        LTextBox20.Refresh()
    End Sub

    ''売上処理詳細内容を画面に表示する
    Private Sub DispData_Uriage()
        ' Farmer and product fields are filled first, each method doing its own null checks, so
        ' this method only adds the date, trade, quantity, tax rate, account and remark.
        DispNouka_Uriage()
        DispSyohin_Uriage()
        If inpItiran IsNot Nothing Then
            With inpItiran
                If .Uriage IsNot Nothing Then
                    With .Uriage
                        ' Date.MinValue is treated as no date and clears the picker instead of
                        ' showing the earliest date.
                        If .Hiduke.Equals(Date.MinValue) Then
                            LDateTimePicker3.Value = Nothing
                        Else
                            LDateTimePicker3.Value = .Hiduke
                        End If
                        ' Combo selections are set only when a DataSource is bound; otherwise the
                        ' value is skipped, not kept for later.
                        If LComboBox1.DataSource IsNot Nothing Then LComboBox1.SelectedValue = CShort(.Genkin)
                        ' Quantity shows with thousands separators and no decimals, e.g. 1234
                        ' becomes "1,234"; the tax rate shows one decimal, e.g. 8 becomes "8.0".
                        LTextBox6.Text = .Suryo.ToString("#,##0")
                        LTextBox8.Text = .Zeiritu.ToString("0.0")
                        If LComboBox2.DataSource IsNot Nothing Then LComboBox2.SelectedValue = .KozaCode
                    End With
                End If
                ' The remark is shown even when there is no Uriage part.
                LTextBox9.Text = .Tekiyo
            End With
        End If
    End Sub
    ''' <summary>
    ''' Shows the farmer's details; both null checks must pass or the labels keep their previous
    ''' text.
    ''' </summary>
    Private Sub DispNouka_Uriage()
        If inpItiran IsNot Nothing Then
            If inpItiran.Nouka IsNot Nothing Then
                With inpItiran.Nouka
                    ' Format "#" writes nothing for zero, so a code of 0 leaves the box empty
                    ' while 1234 shows as "1234".
                    LTextBox2.Text = .Code.ToString("#")
                    LabelD2.Text = .Name
                    LabelD3.Text = .Bunrui
                    LabelD4.Text = .Name_Simebi
                    LabelD5.Text = .Name_KazeiDankai
                    LabelD6.Text = .Name_Hasuu
                    ' Purchase mode shows the purchase trade and tax names and every other mode
                    ' the sales ones, matching the captions chosen in DispSyori_Uriage.
                    If SyoriMode = ENUM_SYORI.Siire Then
                        LabelD7.Text = .Name_SiireTorihiki
                        LabelD8.Text = .Name_SiireKazei
                    Else
                        LabelD7.Text = .Name_HanbaiTorihiki
                        LabelD8.Text = .Name_HanbaiKazei
                    End If
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' Fills the product fields, then the price fields; either part is skipped when its object is
    ''' Nothing.
    ''' </summary>
    Private Sub DispSyohin_Uriage()
        If inpItiran IsNot Nothing Then
            If inpItiran.Syohin IsNot Nothing Then
                With inpItiran.Syohin
                    ' The class code is written as its number, not as the enum name.
                    LTextBox3.Text = CShort(.Kubun).ToString
                    LTextBox4.Text = .Code.ToString("#")
                    LTextBox5.Text = .Name
                    LTextBox18.Text = .Tani
                    If LComboBox5.DataSource IsNot Nothing Then LComboBox5.SelectedValue = CShort(.ZeiKubun)
                    ' In sales mode the reference price shows TankaZaiko, which the account-detail
                    ' loader fills from 入庫単価, otherwise TankaSyuko from 出庫単価. This test is for
                    ' Uriage, while the caption and farmer methods test for Siire, so any third
                    ' mode takes the Else branch here.
                    If SyoriMode = ENUM_SYORI.Uriage Then
                        LabelD12.Text = .TankaZaiko.ToString("#,##0.0000")
                    Else
                        LabelD12.Text = .TankaSyuko.ToString("#,##0.0000")
                    End If
                    LabelD13.Text = .JAN
                    ' Sales mode shows the credit account and sub-account for goods out, other
                    ' modes the debit pair for goods in.
                    If SyoriMode = ENUM_SYORI.Uriage Then
                        LabelD14.Text = .KamokuKasi
                        LabelD15.Text = .HojyoKasi
                    Else
                        LabelD14.Text = .KamokuKari
                        LabelD15.Text = .HojyoKari
                    End If
                End With
            End If
            If inpItiran.Uriage IsNot Nothing Then
                With inpItiran.Uriage
                    ' Unit price, body and tax show four decimals, e.g. 1234.5 becomes
                    ' "1,234.5000"; the total in LabelD11 shows as a whole number with separators.
                    ' These are the same fields DispTanka_Uriage refreshes.
                    LTextBox7.Text = .Tanka.ToString("#,##0.0000")
                    LTextBox8.Text = .Zeiritu.ToString("0.0")
                    LTextBox19.Text = .Hontai.ToString("#,##0.0000")
                    LTextBox20.Text = .Syohizei.ToString("#,##0.0000")
                    LabelD11.Text = .Kingaku.ToString("#,##0")
                End With
            End If
        End If
    End Sub
    ''' <summary>
    ''' A date change refreshes the same price, tax-rate and amount fields as a price change, taking
    ''' whatever inpItiran.Uriage holds at that point.
    ''' </summary>
    Private Sub DispDate_Uriage()
        DispTanka_Uriage()
    End Sub
    ''' <summary>
    ''' After a quantity change only the amount label is redrawn; price and tax fields are left as
    ''' they are.
    ''' </summary>
    Private Sub DispSuryo_Uriage()
        If inpItiran IsNot Nothing AndAlso inpItiran.Uriage IsNot Nothing Then
            With inpItiran.Uriage
                LabelD11.Text = .Kingaku.ToString("#,##0")
            End With
        End If
    End Sub
    ''' <summary>
    ''' Redraws every price field from inpItiran.Uriage; nothing is calculated here, so that object
    ''' must already hold the updated values.
    ''' </summary>
    Private Sub DispTanka_Uriage()
        If inpItiran IsNot Nothing AndAlso inpItiran.Uriage IsNot Nothing Then
            With inpItiran.Uriage
                LTextBox7.Text = .Tanka.ToString("#,##0.0000")
                LTextBox8.Text = .Zeiritu.ToString("0.0")
                LTextBox19.Text = .Hontai.ToString("#,##0.0000")
                LTextBox20.Text = .Syohizei.ToString("#,##0.0000")
                LabelD11.Text = .Kingaku.ToString("#,##0")
            End With
        End If
    End Sub

    ''' <summary>
    ''' Deposit slip printing is the sales case of PrintDenpyo.
    ''' </summary>
    Private Sub Print_Nyukin()
        PrintDenpyo(ENUM_SYORI.Uriage)
    End Sub

    ''' <summary>
    ''' Refund slip printing is the purchase case of PrintDenpyo.
    ''' </summary>
    Private Sub Print_Syukin()
        PrintDenpyo(ENUM_SYORI.Siire)
    End Sub
    ''' <summary>
    ''' Acts only for Uriage or Siire; any other kind returns without doing anything. Slip numbers
    ''' are gathered into the form field aryNo and the printer into actPrinter, and the method ends
    ''' by setting BackgroundMode rather than printing itself.
    ''' </summary>
    Private Sub PrintDenpyo(ByVal kub As ENUM_SYORI)
        If kub = ENUM_SYORI.Uriage OrElse kub = ENUM_SYORI.Siire Then
            ' IIf evaluates both branches and returns Object, hence CStr; these names feed the
            ' message texts below.
            Dim dName As String = CStr(IIf(kub = ENUM_SYORI.Siire, "仕入", "売上"))
            Dim repName As String = CStr(IIf(kub = ENUM_SYORI.Siire, "払戻請求書", "入金申込書"))
            Dim rtn As ElreNix.DalbedexFuncClass.RetCode = ElreNix.DalbedexFuncClass.RetCode.Success

            ' aryNo is reused across calls, so old numbers are cleared first; actPrinter is reset
            ' so a cancelled dialog cannot leave an earlier printer in place.
            If aryNo Is Nothing Then
                aryNo = New List(Of Integer)
            Else
                aryNo.Clear()
            End If
            actPrinter = ""

            ' BS is walked by position, so the numbers follow the order and filter of the bound
            ' view, not the order of aryItiran.
            For i = 0 To BS.Count - 1
                Dim drv As System.Data.DataRowView = CType(BS.Item(i), System.Data.DataRowView)
                Dim dr As System.Data.DataRow = drv.Row
                If dr IsNot Nothing Then
                    ' Only rows whose 対象 column is checked count; a NULL there would make CBool
                    ' throw.
                    If CBool(dr("対象")) = True Then
                        Dim kbn As Short = CShort(dr("区分コード"))
                        Dim sno As Integer = CInt(dr("格納No"))
                        ' A row counts only when its kind equals kub and 格納No is a valid index
                        ' into aryItiran with an Uriage part; with 3 items in aryItiran, a 格納No of
                        ' 3 or -1 is skipped silently. Two rows pointing at the same item add its
                        ' number twice.
                        If kbn = kub AndAlso sno >= 0 AndAlso sno < aryItiran.Count AndAlso aryItiran.Item(sno).Uriage IsNot Nothing Then
                            aryNo.Add(aryItiran.Item(sno).Uriage.No)
                        End If
                    End If
                End If
            Next

            ' No matching row ends the run here with an information message naming the data and
            ' slip type.
            If aryNo.Count <= 0 Then
                rtn = ElreNix.DalbedexFuncClass.RetCode.NoData
                ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Info, "対象の" & dName & "データはありません。", repName & "印刷不可")
            ElseIf (kub = ENUM_SYORI.Uriage AndAlso Not [Enum].IsDefined(GetType(CsBillCommonClass.DenpyoPrintPatternN), CsBillCommonClass.MyXMLData.PrintPattern_Nyukin)) OrElse (kub = ENUM_SYORI.Siire AndAlso Not [Enum].IsDefined(GetType(CsBillCommonClass.DenpyoPrintPatternS), CsBillCommonClass.MyXMLData.PrintPattern_Syukin)) Then
                ' A paper pattern in the XML settings that is not a defined member of
                ' DenpyoPrintPatternN for sales or DenpyoPrintPatternS for purchases stops
                ' printing with a message.
                rtn = ElreNix.DalbedexFuncClass.RetCode.Err
                ElreNix.DalbedexFuncClass.MesDisp(ElreNix.DalbedexFuncClass.MesKubun.Info, repName & "の用紙種別が設定されていません。", repName & "印刷不可")
            Else
                'パラメータにプリンタ名があればそれを使用
                If kub = ENUM_SYORI.Uriage AndAlso Not String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.PrinterName_Nyukin) Then
                    ' A printer name in the settings is used as given, without showing the dialog.
                    actPrinter = CsBillCommonClass.MyXMLData.PrinterName_Nyukin
                ElseIf kub = ENUM_SYORI.Siire AndAlso Not String.IsNullOrEmpty(CsBillCommonClass.MyXMLData.PrinterName_Syukin) Then
                    actPrinter = CsBillCommonClass.MyXMLData.PrinterName_Syukin
                Else
                    'パラメータにプリンタ名がない場合
                    'プリンタダイアログボックスを表示させプリンタを設定

                    Using p As New PrintDialog()
                        ' The extended dialog style is used and the print-to-file option is not
                        ' offered.
                        p.UseEXDialog = True
                        p.AllowPrintToFile = False

                        ' Only OK takes the chosen printer; cancelling leaves actPrinter empty.
                        If p.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                            actPrinter = p.PrinterSettings.PrinterName
                        End If
                    End Using

                    ' An empty printer name after the dialog ends the run as Abort, with no
                    ' message.
                    If String.IsNullOrEmpty(actPrinter) Then
                        rtn = ElreNix.DalbedexFuncClass.RetCode.Abort
                    End If
                End If

                ' Only a full success sets BackgroundMode; NoData, Err and Abort leave it
                ' unchanged while aryNo keeps what was collected.
                If rtn = ElreNix.DalbedexFuncClass.RetCode.Success Then
                    If kub = ENUM_SYORI.Uriage Then
                        BackgroundMode = ENUM_BACKGROUND.PrintUriage
                    Else
                        BackgroundMode = ENUM_BACKGROUND.PrintSiire
                    End If
                End If
            End If

        End If
    End Sub

End Class
End Namespace
