#Region " Option Statements "

Option Explicit On
Option Strict On

#End Region

#Region " Imports "

Imports System.Collections.Generic

Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

#End Region

''*****************************************************************************
''
'' Summary description for :  LabourDayShiftList
'' 
''
''*****************************************************************************
<Serializable()> _
Public Class LabourDayShiftList
	Inherits List(Of LabourDayShift)

#Region " Public Methods "

	Public Sub New()
	End Sub

       ''' <summary>
       ''' Fills the list from every remaining row of the reader.
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
           MyBase.New()

           Dim item As LabourDayShift

           ' Children get closeAfterRead False so only this constructor decides when the reader
           ' closes. No rows gives an empty list.
           Try
               Do While reader.Read
                   item = New LabourDayShift(reader, False)
                   MyBase.Add(item)
               Loop
           Finally
               ' Closes only if the caller asks and the reader is still open.
               If Not reader.IsClosed Then
                   If closeAfterRead = True Then
                       reader.Close()
                   End If
               End If
           End Try
       End Sub

	''' <summary>
	''' Converts the list to a generic list of EntityBase.
	''' </summary>
	''' <returns>A generic list of of EntityBase.</returns>
	''' <remarks></remarks>
	Public Function ToBaseList() As List(Of EntityBase)
		' LabourDayShift is a class, so the new list shares the same entries. Only the list
		' itself is new.
		Return New List(Of EntityBase)(ToArray)
	End Function

	''' <summary>
	''' Create a specific type reader over a business object list.
	''' </summary>
	''' <returns>A business object data reader of LabourDayShift type.</returns>
	''' <remarks></remarks>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of LabourDayShift)
		Return New MxBusinessObjectDataReader(Of LabourDayShift)(Me, LabourDayShift.ReaderPropertyInformation)
	End Function

#End Region

End Class
