' Loads AuditItemAttendance objects from every remaining row of a data reader and offers a copy
' typed as a list of the base business object.
Imports System.Collections.Generic

<Serializable()>
Public Class AuditItemAttendanceList
    Inherits List(Of AuditItemAttendance)

#Region "Constructors"

    Public Sub New()
        'default constructor
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Rows are read with closeAfterRead set to False so the reader is not closed mid-loop. The
    ''' IsClosed check skips the Close call when the reader is already closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Add(New AuditItemAttendance(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Converts an AuditItemAttendanceList
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)
        ' The new list shares the item objects but not the list itself.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
