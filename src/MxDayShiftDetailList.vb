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
'' Summary description for :  MxDayShiftDetailList
'' 
''
''*****************************************************************************
<Serializable()> _
Public Class MxDayShiftDetailList
	Inherits List(Of MxDayShiftDetail)

#Region " Public Methods "

	Public Sub New()
	End Sub

       ''' <summary>
       ''' Fills the list from every remaining row of the reader.
       ''' </summary>
       Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
           MyBase.New()

           Dim item As MxDayShiftDetail

           ' Children are created with closeAfterRead False so the shared reader stays open
           ' between rows. A reader with no rows gives an empty list.
           Try
               Do While reader.Read
                   item = New MxDayShiftDetail(reader, False)
                   MyBase.Add(item)
               Loop
           Finally
               ' Closes only when requested and only if the reader is not already closed.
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
		' MxDayShiftDetail is a class, so both lists refer to the same entries. Only the list
		' itself is new.
		Return New List(Of EntityBase)(ToArray)
	End Function

	''' <summary>
	''' Create a specific type reader over a business object list.
	''' </summary>
	''' <returns>A business object data reader of MxDayShiftDetail type.</returns>
	''' <remarks></remarks>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of MxDayShiftDetail)
		Return New MxBusinessObjectDataReader(Of MxDayShiftDetail)(Me, MxDayShiftDetail.ReaderPropertyInformation)
	End Function

#End Region

End Class
