' Collects AdjustLogCheck objects, one per row of a data reader, and can copy them into a list
' typed by the shared base class.
Imports System.Collections.Generic

<Serializable()>
Public Class AdjustLogCheckList
    Inherits List(Of AdjustLogCheck)

#Region "Constructors"

    Public Sub New()
        'default constructor
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Each row is read with closeAfterRead set to False so the loop can continue. The reader is
    ''' closed once Read returns False, and an empty result gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Add(New AdjustLogCheck(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Converts an AdjustLogCheckList
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)
        ' Returns a new list holding the same objects, so adding or removing items there does not
        ' change this list.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
