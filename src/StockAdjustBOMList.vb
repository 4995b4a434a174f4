' Builds a list of StockAdjustBOM objects from every remaining row of a data reader. It can also
' hand the items back as a base-class list or wrap them in a new data reader.
Imports System
Imports System.Collections.Generic
Imports System.Data

Imports RENVATEC.Utilities

<Serializable()>
Public Class StockAdjustBOMList
    Inherits List(Of StockAdjustBOM)
#Region "Constructors"
    ''' <summary>
    ''' Creates a new instance of this list.
    ''' </summary>
    Public Sub New()
        ' intentionally left blank
    End Sub

    ''' <summary>
    ''' Creates a new instance of this list.
    ''' </summary>
    Public Sub New(reader As IDataReader, Optional closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                ' Passing False keeps the reader open for the next call to Read.
                Add(New StockAdjustBOM(reader, False))
            End While
        Finally
            ' Runs even if a row throws. The reader is closed only when requested and only if it
            ' is still open.
            If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub
#End Region

#Region "Methods"
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Copies the items into a new list, so later changes to either list do not affect the
        ' other.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of StockAdjustBOM)
        ' The reader's columns come from ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of StockAdjustBOM)(Me, StockAdjustBOM.ReaderPropertyInformation())
    End Function
#End Region
End Class
