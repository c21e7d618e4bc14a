' An account record, with a lookup that finds an entry by its ID in a list of accounts.
Namespace CsBill
Public Class CsBillKozaClass
    Public AccountID As Integer
    Public AccountName As String
    Public AccountCode As String
    Public JAN As String
    Public Sub New()
        Me.AccountID = 0
        Me.AccountName = ""
        Me.AccountCode = ""
        Me.JAN = ""
    End Sub

    ''' <summary>
    ''' Returns a new copy of the first entry whose AccountID equals id, so edits to the result
    ''' leave the list untouched. It returns Nothing when no entry matches or the list is empty, and
    ''' For Each raises an exception on a Nothing list.
    ''' </summary>
    Public Shared Function FindData(ByVal myList As List(Of CsBillKozaClass), id As Integer) As CsBillKozaClass
        Dim temp As CsBillKozaClass = Nothing
        For Each col As CsBillKozaClass In myList
            If col.AccountID = id Then
                temp = New CsBillKozaClass
                temp.AccountID = col.AccountID
                temp.AccountName = col.AccountName
                temp.AccountCode = col.AccountCode
                temp.JAN = col.JAN
                Exit For
            End If
        Next
        Return temp
    End Function
End Class
End Namespace
