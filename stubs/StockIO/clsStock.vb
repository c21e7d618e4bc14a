' Stand-in for PMS's StockIO.dll: posts CsBill's stock movements into PMS's stock slips
' (T_ZAIKO_DEN, T_ZAIKO_MEI in 圃場DB) through the connection and transaction it is handed.
Imports System.Data
Imports System.Data.SqlClient

Namespace StockIO
    Public Class clsStock
        ''' <summary>The data block, space-padded.</summary>
        Public Property BLOCKID As String
        ''' <summary>The slip's processing kind; CsBill clears it on a delete.</summary>
        Public Property Den As String = ""
        ''' <summary>The stock slip: 0 asks for a new one, whose number comes back here.</summary>
        Public Property DenNo As Integer
        Public Property SqlCn As SqlConnection
        Public Property ConnectionString As String
        Public Property SqlTrans As SqlTransaction

        ''' <summary>
        ''' With post True, writes the table's line as slip DenNo (a new slip when DenNo is 0);
        ''' with post False, removes slip DenNo.
        ''' </summary>
        Public Sub Update(ByVal ZaikoTable As DataTable, ByVal post As Boolean)
            Dim bid As String = BLOCKID.TrimEnd()
            If Not post Then
                Exec("delete from [T_ZAIKO_MEI] where [データブロックID]=@bid and [伝票番号]=@no;", bid, DenNo)
                Exec("delete from [T_ZAIKO_DEN] where [データブロックID]=@bid and [伝票番号]=@no;", bid, DenNo)
                Return
            End If
            Dim line As DataRow = ZaikoTable.Rows(0)
            If DenNo = 0 Then
                DenNo = CInt(Scalar("select coalesce(max([伝票番号]), 0) + 1 from [T_ZAIKO_DEN] where [データブロックID]=@bid;", bid))
                Exec("insert into [T_ZAIKO_DEN] ([データブロックID], [伝票番号]) values (@bid, @no);", bid, DenNo)
            Else
                Exec("delete from [T_ZAIKO_MEI] where [データブロックID]=@bid and [伝票番号]=@no;", bid, DenNo)
            End If
            Exec("update [T_ZAIKO_DEN] set [処理区分]=@p2, [処理日]=@p3, [取引先コード]=@p4, [納品先コード]=@p5, [社員コード]=@p6, [摘要]=@p7 " &
                 "where [データブロックID]=@bid and [伝票番号]=@no;",
                 bid, DenNo, line("処理区分"), line("処理日"), line("取引先コード"), line("納品先コード"), line("社員コード"), line("摘要"))
            Exec("insert into [T_ZAIKO_MEI] ([データブロックID], [伝票番号], [行番号], [場所コード], [区分コード], [種別コード], [資材区分], " &
                 "[資材コード], [資材名], [単位], [単価], [数量], [行摘要], [JAN]) " &
                 "values (@bid, @no, 1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12);",
                 bid, DenNo, line("場所コード"), line("区分コード"), line("種別コード"), line("資材区分"), line("資材コード"),
                 line("資材名"), line("単位"), Decimal.Parse(CStr(line("単価"))), line("数量"), line("行摘要"), line("JAN"))
        End Sub

        Private Function Command(sql As String, values As Object()) As SqlCommand
            Dim cmd As New SqlCommand(sql, SqlCn, SqlTrans)
            For k = 0 To values.Length - 1
                cmd.Parameters.AddWithValue(If(k = 0, "@bid", If(k = 1, "@no", "@p" & k)), If(values(k), DBNull.Value))
            Next
            Return cmd
        End Function

        Private Sub Exec(sql As String, ParamArray values As Object())
            Using cmd = Command(sql, values)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Private Function Scalar(sql As String, ParamArray values As Object()) As Object
            Using cmd = Command(sql, values)
                Return cmd.ExecuteScalar()
            End Using
        End Function
    End Class
End Namespace
