' Loads AuditLogItem objects from every row of a data reader and can copy them into a base-typed
' list. It can also present them again as a data reader whose properties come from
' AuditLogItem.PropertyInformation.
Imports System.Collections.Generic

<Serializable()>
Public Class AuditLogItemList
    Inherits List(Of AuditLogItem)

#Region "Constructors"

    Public Sub New()
        'default constructor
        MyBase.New()
    End Sub

    ''' <summary>
    ''' closeAfterRead set to False keeps the reader open between rows. The reader is closed once
    ''' after the loop, if it is still open.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            Add(New AuditLogItem(reader, False))
        End While
        If Not (reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "Other Methods"

    ''' <summary>
    ''' Converts an AuditLogItemList
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of Brinofen.BusinessObjects.MxBusinessObject)
        ' Returns a new list holding the same item objects.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

#Region "DataReader Methods"
    ''' <summary>
    ''' Each call returns a new reader built from this list and the twelve properties, in order,
    ''' that AuditLogItem.PropertyInformation lists.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditLogItem)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditLogItem)(Me, AuditLogItem.PropertyInformation)
    End Function
#End Region
End Class
