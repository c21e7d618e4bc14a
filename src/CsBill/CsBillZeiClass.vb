' Tax-rate entries keyed by the date they take effect, with lookups that return either the
' standard rate or the reduced rate.
Namespace CsBill
Public Class CsBillZeiClass
    Public Taisyo As DateTime
    Public Zeiritu As Decimal
    Public ZeirituKeigen As Decimal
    Public Sub New()
        Me.Taisyo = DateTime.MinValue
        Me.Zeiritu = 0D
        Me.ZeirituKeigen = 0D
    End Sub
    Public Sub New(day As DateTime, ritu As Decimal, rituKeigen As Decimal)
        Me.Taisyo = day
        Me.Zeiritu = ritu
        Me.ZeirituKeigen = rituKeigen
    End Sub

    ''' <summary>
    ''' Only the two reduced-rate kinds select ZeirituKeigen. HiKazei, UtiZei and SotoZei all get
    ''' the standard rate, even the untaxed one.
    ''' </summary>
    Public Shared Function FindZeiritu(ByVal lstData As List(Of CsBillZeiClass), dtmTaisyo As DateTime, eZeiKubun As CsBillCommonClass.EnumSyohiZei) As Decimal
        Dim zfNormal As Boolean = True
        If eZeiKubun = CsBillCommonClass.EnumSyohiZei.UtiZei_Keigen Then
            zfNormal = False
        End If
        If eZeiKubun = CsBillCommonClass.EnumSyohiZei.SotoZei_Keigen Then
            zfNormal = False
        End If
        Return FindZeiritu(lstData, dtmTaisyo, zfNormal)
    End Function
    ''' <summary>
    ''' Returns the first entry in list order whose Taisyo is on or before the date, so the list
    ''' must be ordered newest first. For example, with entries effective on day 10 and day 1 in
    ''' that order, day 12 gets day 10's rate; in the reverse order it would get day 1's rate. A
    ''' Nothing list, or no entry early enough, gives 0.
    ''' </summary>
    Public Shared Function FindZeiritu(ByVal lstData As List(Of CsBillZeiClass), dtmTaisyo As DateTime, blnNormal As Boolean) As Decimal
        If Not lstData Is Nothing Then
            For Each col As CsBillZeiClass In lstData
                If col.Taisyo <= dtmTaisyo Then
                    If (blnNormal) Then Return col.Zeiritu Else Return col.ZeirituKeigen
                End If
            Next
        End If
        Return 0D
    End Function
End Class
End Namespace
