' Collects StoreCalendarImport objects, one for each row read from an IDataReader. The collection
' can be turned into a base-typed list, into a data reader driven by
' StoreCalendarImport.ReaderPropertyInformation, or into a copy built item by item through
' StoreCalendarImport's copy constructor.
Imports Brinofen.Common.Domain
Imports System.Data
Imports RENVATEC.Utilities


<Serializable()> _
Public Class StoreCalendarImportList
    Inherits List(Of StoreCalendarImport)

    Public Sub New()
        ' empty constructor
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is handed over with False, so the item never closes the reader mid-loop. The
    ''' Finally block closes the reader only when closeAfterRead is True and it is still open, even
    ''' if a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            Do While reader.Read
                MyBase.Add(New StoreCalendarImport(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of StoreCalendarImport)
        Return New MxBusinessObjectDataReader(Of StoreCalendarImport)(Me, StoreCalendarImport.ReaderPropertyInformation)
    End Function

    Public Function Copy() As StoreCalendarImportList
        Dim newList As New StoreCalendarImportList
        For Each instance As StoreCalendarImport In Me
            newList.Add(New StoreCalendarImport(instance))
        Next
        Return newList
    End Function

End Class
