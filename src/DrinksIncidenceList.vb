' Builds a list of DrinksIncidence records from the remaining rows of an IDataReader or all rows
' of a DataTable, and turns it into an EntityBase list, a MxBusinessObjectDataReader over its
' items, or a copy made item by item.
Imports RENVATEC.Utilities
<Serializable()> _
Public Class DrinksIncidenceList
    Inherits System.Collections.Generic.List(Of DrinksIncidence)

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each element is built with closeAfterRead False, so it reads one record without closing the
    ''' reader mid-loop. The Finally closes the reader, when asked and still open, even if an
    ''' element constructor throws. An empty result set gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            Do While reader.Read()
                Me.Add(New DrinksIncidence(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub


	  Public Sub New(ByVal table As System.Data.DataTable)
		  MyBase.New()
		  For Each row As System.Data.DataRow In table.Rows
			  Me.Add(New DrinksIncidence(row))
		  Next
	  End Sub


#End Region

#Region " Methods "
    Public Function ToBaseList() As System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)
        ' Holds the same element instances, only typed as EntityBase, so a change made through
        ' either list's items shows in both.
        Return New System.Collections.Generic.List(Of Global.Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of DrinksIncidence)
        Return New MxBusinessObjectDataReader(Of DrinksIncidence)(Me, DrinksIncidence.ReaderPropertyInformation())
    End Function

    Public Function Copy() As DrinksIncidenceList
        Dim returnValue As New DrinksIncidenceList()
        For Each item As DrinksIncidence In Me
            ' Goes through the DrinksIncidence copy constructor, so the new list holds distinct
            ' instances with equal values, and adding or removing items in either list leaves the
            ' other unchanged.
            returnValue.Add(New DrinksIncidence(item))
        Next
        Return returnValue
    End Function
#End Region

End Class
