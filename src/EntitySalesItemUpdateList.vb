Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' List of sales item updates, filled from a data reader or a DataTable.
''' </summary>
<Serializable()> _
Public Class EntitySalesItemUpdateList
	Inherits List(Of EntitySalesItemUpdate)

#Region "Constructors & Finalizers"

	Public Sub New()
		MyBase.New()
	End Sub

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	'''     Creates a new object from a data reader. If closeAfterRead is sent as false,
	'''     then the caller is responsible for closing the reader after calling this constructor.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()

        Try
            While reader.Read()
                ' Passing False keeps the reader open for the next row; closing happens once, after
                ' the loop.
                Me.Add(New EntitySalesItemUpdate(reader, False))
            End While
        Finally
            If (reader.IsClosed = False) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Adds one entity per row, in row order, and an empty table gives an empty list. Unlike the
    ''' reader constructors, this closes nothing.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            Me.Add(New EntitySalesItemUpdate(row))
        Next
    End Sub

#End Region

#Region "Conversion to Other Collections"

	Public Function ToBaseList() As List(Of EntityBase)
		' The new list holds the same entity objects, not copies.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

#End Region

    Function CreateReader() As MxBusinessObjectDataReader(Of EntitySalesItemUpdate)
        Return New MxBusinessObjectDataReader(Of EntitySalesItemUpdate)(Me, EntitySalesItemUpdate.ReaderPropertyInformation())
    End Function

End Class
