' A PrintDocument that carries its own CsBillDenpyoData, so a PrintPage handler can reach the slip
' fields through the sender argument.
Imports System.Drawing.Printing

Namespace CsBill
Public Class CsBillDenpyoDocument
    Inherits Drawing.Printing.PrintDocument

    Public prnData As CsBillDenpyoData

    Public Sub New()
        Me.Init()
    End Sub

    Public Sub New(ByVal data As CsBillDenpyoData)
        Me.Init(data)
    End Sub

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Public Sub Init()
        If Me.prnData Is Nothing Then
            Me.prnData = New CsBillDenpyoData
        Else
            Me.prnData.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Copies the fields of data into prnData rather than keeping the reference, so the caller can
    ''' reuse or clear its object afterwards.
    ''' </summary>
    Public Sub Init(ByVal data As CsBillDenpyoData)
        If Me.prnData Is Nothing Then
            Me.prnData = New CsBillDenpyoData
        End If
        Me.prnData.MemberCopy(data)
    End Sub


End Class
End Namespace
