' Wraps each report row type in a List that can be filled straight from an IDataReader and turned
' back into a reader. The reader constructors call Read in a loop and build one row per record
' with closeAfterRead False, so the rows never close the reader mid-loop. Whether to close is
' decided once, in the Finally block.
Imports System
Imports System.Xml.Serialization
Imports System.Data
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace ClientSpecific.ZallaNor.Reporting
'''<summary>
''' Strongly typed collection of type PeriodSummaryReport_3a
'''</summary>
<Serializable()> _
Public Class PeriodSummaryReport_3aList
	Inherits List(Of PeriodSummaryReport_3a)

#Region "Constructors"

	Public Sub New()
        MyBase.New()
	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryReport_3a))
        MyBase.New(collection)
    End Sub
	Public Sub New(ByVal reader as IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader as IDataReader, ByVal closeAfterRead as Boolean)

		' An empty result set leaves the list empty. An exception from Read or from a row
		' constructor still runs the Finally block before it propagates.
		Try
			While reader.Read()
				Me.Add(new PeriodSummaryReport_3a(reader, False))
			End While
		Finally
			' The IsClosed check skips a reader that is already closed. With closeAfterRead False,
			' the reader stays open for the caller.
			If reader.IsClosed = False Then
	            If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

#End Region

#Region "Public Methods"

	Public Function ToBaseList() As List(Of EntityBase)
		' ToArray copies the references into an array that the new List(Of EntityBase) takes, so
		' the result is a separate list holding the same row objects.
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() as MxBusinessObjectDataReader(Of PeriodSummaryReport_3a)
		' The reader gets this list itself, not a copy, together with the row class's property
		' list.
		Return New MxBusinessObjectDataReader(Of PeriodSummaryReport_3a)(Me, PeriodSummaryReport_3a.ReaderPropertyInformation())
	End Function

#End Region

End Class

'''<summary>
''' Strongly typed collection of type PeriodSummaryReport_3c
'''</summary>
<Serializable()> _
Public Class PeriodSummaryReport_3cList
	Inherits List(Of PeriodSummaryReport_3c)

#Region "Constructors"

	Public Sub New()
        MyBase.New()
	End Sub

	Public Sub New(ByVal collection As IEnumerable(Of PeriodSummaryReport_3c))
        MyBase.New(collection)
    End Sub
	Public Sub New(ByVal reader as IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader as IDataReader, ByVal closeAfterRead as Boolean)

		Try
			While reader.Read()
				Me.Add(new PeriodSummaryReport_3c(reader, False))
			End While
		Finally
			If reader.IsClosed = False Then
	            If closeAfterRead Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

#End Region

#Region "Public Methods"

	Public Function ToBaseList() As List(Of EntityBase)
		Return New List(Of EntityBase)(Me.ToArray())
	End Function

	Public Function CreateReader() as MxBusinessObjectDataReader(Of PeriodSummaryReport_3c)
		Return New MxBusinessObjectDataReader(Of PeriodSummaryReport_3c)(Me, PeriodSummaryReport_3c.ReaderPropertyInformation())
	End Function

#End Region

End Class

End Namespace
