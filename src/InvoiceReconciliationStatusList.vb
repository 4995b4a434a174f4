' Collects InvoiceReconciliationStatus objects from a data reader or a DataTable, one per row and
' in source order. It then offers them either as a list of MxBusinessObject or as an
' MxBusinessObjectDataReader over the same list.
Imports System
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Security

Imports Microsoft.VisualBasic

<Serializable()>
Public Class InvoiceReconciliationStatusList
    Inherits List(Of InvoiceReconciliationStatus)

#Region " Class Constructors "
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' Each row is built with closeAfterRead False so the reader stays open for the next Read;
        ' the reader is closed below once Read returns False.
        While reader.Read()
            MyBase.Add(New InvoiceReconciliationStatus(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub
    Public Sub New(ByVal table As DataTable)
        MyBase.new()

        For Each row As DataRow In table.Rows
            MyBase.Add(New InvoiceReconciliationStatus(row))
        Next
    End Sub

#End Region

#Region " Overridden Functions "

#Region " MxBusinessObjects List "
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies the element references into a new list, so adding to or removing from the
        ' result leaves this list unchanged, though both hold the same objects.
        Return New List(Of MxBusinessObject)(ToArray)
    End Function


    Public Function CreateReader() AS MxBusinessObjectDataReader(Of InvoiceReconciliationStatus)
        Dim retValue As MxBusinessObjectDataReader(Of InvoiceReconciliationStatus)

        ' Convert The List to a Do Reader
        retValue = New MxBusinessObjectDataReader(Of InvoiceReconciliationStatus)(Me, InvoiceReconciliationStatus.PropertyInformation)

        ' Return The Populated Reader
        Return retValue
    End Function
#End Region

#End Region

End Class
