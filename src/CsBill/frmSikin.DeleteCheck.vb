' Checks every entry in aryCheck before deletion. An entry is rejected if its date falls within a
' closed billing, payment or settlement period for its farmer code, or if its slip already has a
' matching T04 ledger row. One connection is opened, and two parameterised commands are built once
' and reused across the loop, with only their parameter values changing. The first rejected entry
' stops the loop. The outcome, its messages and any exception are returned together in a
' CsBillException rather than thrown.
Imports System
Imports System.Collections.Generic
Imports System.Linq
Imports System.Data
Imports System.Data.SqlClient
Imports ElreNix.DalbedexFuncClass
Imports CsBill.CsBillCommonClass

Namespace CsBill
Partial Public Class frmSikin
    Inherits CsBill.frmBase

    Private Function DeleteDataCheck() As CsBillException

        ' Only a failing check changes this to Abort, so the success message at the end depends on
        ' it staying Success.
        Dim RtCd As ElreNix.DalbedexFuncClass.RetCode = RetCode.Success
        Dim sErrMsg As String = ""
        Dim sErrClose As String = ""
        Dim DBException As Exception = Nothing

        ' Records which table group is being queried when an exception occurs, so DBError can name
        ' it.
        Dim strStmt As String = ""

        Try
            Using cnn As New SqlConnection(MyXMLData.DBConnectionS)

                cnn.Open()

                Try
                    Using cmdselect As New SqlCommand
                        cmdselect.Connection = cnn
                        cmdselect.CommandType = CommandType.Text
                        ' Each of the three branches returns exactly one row, tagged 1, 2 or 3. A
                        ' table with no rows for the farmer still yields its row, with a NULL
                        ' date, because MAX over nothing is NULL.
                        cmdselect.CommandText = String.Format("{0}; " & _
                                             "select cast(1 as smallint), MAX([終了日]) from [T09_仕切] where ([農家顧客コード]=@ncd) " & _
                                            "union all select cast(2 as smallint), MAX([終了日]) from [T07_請求] where ([農家顧客コード]=@ncd) " & _
                                            "union all select cast(3 as smallint), MAX([終了日]) from [T12_支払] where ([農家顧客コード]=@ncd);", ElreNix.DalbedexFuncClass.SQLSetString)

                        ' Parameters are created once with DBNull, and the real value is assigned
                        ' on each lookup.
                        cmdselect.Parameters.Add("@ncd", SqlDbType.Int).Value = DBNull.Value

                        Using cmdcount As New SqlCommand
                            With cmdcount
                                .Connection = cnn
                                .CommandType = CommandType.Text
                                ' Counts T04 rows that have the given deposit/withdrawal kind and
                                ' slip number.
                                .CommandText = String.Format("{0}; " & _
                                                   "select COUNT(*) from [T04_口座明細] where ([入出金区分]=@kub) and ([伝票Ｎｏ]=@no);", ElreNix.DalbedexFuncClass.SQLSetString)

                                .Parameters.Add("@kub", SqlDbType.SmallInt).Value = DBNull.Value
                                .Parameters.Add("@no", SqlDbType.Int).Value = DBNull.Value
                            End With

                            ' Using -1 as a starting value makes the first entry trigger a lookup,
                            ' unless its code is itself -1.
                            Dim nouka As Integer = -1
                            Dim LastSikiri As Date
                            Dim LastSeikyuu As Date
                            Dim LastSiharai As Date
                            For Each obj In aryCheck
                                ' The dates are reset and re-read only when the code differs from
                                ' the previous entry's code. Consecutive entries for the same
                                ' farmer reuse the dates already read.
                                If obj.Nouka.Code <> nouka Then
                                    strStmt = "T09･T07･T12"

                                    nouka = obj.Nouka.Code
                                    ' For a Date, Nothing is DateTime.MinValue. A farmer with no
                                    ' closings therefore keeps the minimum, and the comparisons
                                    ' below only match an entry dated at that minimum, which is
                                    ' skipped anyway.
                                    LastSikiri = Nothing
                                    LastSeikyuu = Nothing
                                    LastSiharai = Nothing
                                    ' Code 0 runs no query, so all three dates stay at the minimum
                                    ' and no closing-date check can fail.
                                    If nouka = 0 Then
                                    Else
                                        cmdselect.Parameters("@ncd").Value = nouka

                                        Using drw As SqlDataReader = cmdselect.ExecuteReader
                                            Try
                                                If drw.HasRows Then
                                                    While drw.Read
                                                        Dim kb As Short = drw.GetInt16(0)
                                                        ' A NULL maximum leaves that date at its minimum.
                                                        If Not drw.IsDBNull(1) Then
                                                            Select Case kb
                                                                Case 1
                                                                    LastSikiri = drw.GetDateTime(1)
                                                                Case 2
                                                                    LastSeikyuu = drw.GetDateTime(1)
                                                                Case 3
                                                                    LastSiharai = drw.GetDateTime(1)
                                                            End Select
                                                        End If
                                                    End While
                                                End If
                                            Finally
                                                drw.Close()
                                            End Try
                                        End Using
                                    End If
                                End If

                                Dim rDate As Date = obj.DispDate
                                ' An unset date equals MinValue. Such an entry skips the
                                ' closing-date checks but still reaches the T04 check below.
                                If rDate.Equals(Nothing) Then
                                    '未登録は対象とする
                                Else
                                    ' Sales and deposits are compared with the last billing close,
                                    ' and purchases and withdrawals with the last payment close.
                                    ' Both comparisons are inclusive, so an entry dated on the
                                    ' close day itself is blocked. Settlement uses a strict
                                    ' comparison, so an entry dated on the last settlement close
                                    ' day passes.
                                    Select Case obj.Kubun
                                        Case ENUM_SYORI.Uriage
                                            If rDate <= LastSeikyuu Then
                                                RtCd = RetCode.Abort
                                                sErrMsg = String.Format("請求済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 請求済み")
                                            End If
                                        Case ENUM_SYORI.Siire
                                            If rDate <= LastSiharai Then
                                                RtCd = RetCode.Abort
                                                sErrMsg = String.Format("支払済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 支払済み")
                                            End If
                                        Case ENUM_SYORI.Nyukin
                                            If rDate <= LastSeikyuu Then
                                                RtCd = RetCode.Abort
                                                sErrMsg = String.Format("請求済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 請求済み")
                                            End If
                                        Case ENUM_SYORI.Syukin
                                            If rDate <= LastSiharai Then
                                                RtCd = RetCode.Abort
                                                sErrMsg = String.Format("支払済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 支払済み")
                                            End If
                                        Case ENUM_SYORI.Sikiri
                                            If rDate < LastSikiri Then
                                                RtCd = RetCode.Abort
                                                sErrMsg = String.Format("仕切済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 仕切済み")
                                            End If
                                    End Select

                                    ' Leaves at the first failure, so the messages describe that
                                    ' entry only.
                                    If RtCd <> RetCode.Success Then
                                        Exit For
                                    End If
                                End If

                                ' Only sales and purchases are matched against ledger rows. Other
                                ' kinds pass once their date check succeeds.
                                If obj.Kubun = ENUM_SYORI.Uriage OrElse obj.Kubun = ENUM_SYORI.Siire Then
                                    strStmt = "T04"

                                    ' Purchases look for withdrawal (2) entries and sales for deposit
                                    ' (1) entries, matched by slip number.
                                    Dim kb As Short = CShort(IIf(obj.Kubun = ENUM_SYORI.Siire, 2S, 1S))
                                    ' The displayed number is used as the slip number in T04.
                                    Dim dno As Integer = obj.DispNo

                                    With cmdcount
                                        .Parameters("@kub").Value = kb
                                        .Parameters("@no").Value = dno
                                        Dim iCnt As Object = .ExecuteScalar
                                        ' COUNT(*) always returns a number. The null checks only
                                        ' guard the conversion, and any count above zero means the
                                        ' slip is already settled.
                                        If iCnt IsNot Nothing AndAlso Not iCnt.Equals(DBNull.Value) AndAlso CInt(iCnt) > 0 Then
                                            RtCd = RetCode.Abort
                                            If obj.Kubun = ENUM_SYORI.Siire Then
                                                sErrMsg = String.Format("出金済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 出金済み")
                                            Else
                                                sErrMsg = String.Format("入金済みデータが含まれている為、実行出来ません。")
                                                sErrClose = String.Format("Error: 入金済み")
                                            End If
                                            Exit For
                                        End If
                                    End With
                                End If
                            Next
                        End Using

                    End Using
                Finally
                    ' Runs whether or not the loop throws, before the Using block disposes the
                    ' connection.
                    cnn.Close()
                End Try

            End Using

            ' Reports how many entries were checked, for example "Success: [3]件" when all three
            ' entries pass.
            If RtCd = RetCode.Success Then
                sErrClose = String.Format("Success: [{0}]件", aryCheck.Count)
            End If

        Catch ex As SqlException
            ' The result code comes from DBError, which is given strStmt so the failing table
            ' group is identified. A line break is then appended to sErrClose.
            RtCd = DBError(ex, strStmt, sErrClose, sErrMsg)
            sErrClose += vbCrLf
            DBException = ex

        Catch ex As Exception
            ' Any other failure, such as a bad conversion while reading, goes through the same
            ' handling as a database error.
            RtCd = DBError(ex, strStmt, sErrClose, sErrMsg)
            sErrClose += vbCrLf
            DBException = ex

        End Try

        ' Every path ends here, so callers inspect the returned object instead of catching
        ' exceptions from this method.
        Return New CsBillException(RtCd, sErrMsg, sErrClose, DBException)
    End Function

End Class
End Namespace
