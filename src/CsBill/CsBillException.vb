' An exception type used as a result carrier: PrintDenpyo2 returns it instead of throwing it. It
' bundles a result code, the user-facing Message and a separate text meant for the log.
Imports ElreNix.DalbedexFuncClass

Namespace CsBill
Public Class CsBillException
    Inherits Exception

    Public ResCode As RetCode
    Public LogString As String

    ''' <summary>
    ''' Defaults to Success with an empty log text, which PrintDenpyo treats as nothing to log.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ResCode = RetCode.Success
        Me.LogString = ""
    End Sub

    Public Sub New(ret As RetCode, message As String, log As String)
        MyBase.New(message)
        Me.ResCode = ret
        Me.LogString = log
    End Sub

    Public Sub New(ret As RetCode, message As String, log As String, inner As Exception)
        MyBase.New(message, inner)
        Me.ResCode = ret
        Me.LogString = log
    End Sub

End Class
End Namespace
