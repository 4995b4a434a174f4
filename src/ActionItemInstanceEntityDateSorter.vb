' Orders action item instances by EntityID and then, within one entity, by ActionItemDate, both
' ascending.
Imports System.Collections.Generic

Public Class ActionItemInstanceEntityDateSorter
    Implements IComparer(Of ActionItemInstance)

    Public Function Compare(ByVal x As ActionItemInstance, ByVal y As ActionItemInstance) As Integer Implements IComparer(Of ActionItemInstance).Compare
        Dim entityComapre As Integer = x.EntityID.CompareTo(y.EntityID)
        If entityComapre <> 0 Then
            Return entityComapre
        Else
            Return x.ActionItemDate.CompareTo(y.ActionItemDate)
        End If
    End Function
End Class
