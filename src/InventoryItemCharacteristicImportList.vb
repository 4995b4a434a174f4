Imports System.Collections
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
''' <summary>
''' List of InventoryItemCharacteristicImport rows. The reader constructors consume every
''' remaining row of the reader's current result set.
''' </summary>
<Serializable()> _
Public Class InventoryItemCharacteristicImportList
    Inherits Generic.List(Of InventoryItemCharacteristicImport)
#Region "CONSTRUCTORS"
    ''' <summary>
    ''' Creates a new, empty list of InventoryItemCharacteristicImport.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new list of InventoryItemCharacteristicImport and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Closes the reader once all rows have been read.
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Creates a new list of InventoryItemCharacteristicImport and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)

        ' Items are created with closeAfterRead False so the reader stays open for the rows
        ' that follow.
        Try
            Do While reader.Read()
                Me.Add(New InventoryItemCharacteristicImport(reader, False))
            Loop
        Finally
            ' A reader that is already closed is left alone. With closeAfterRead False, the caller
            ' keeps the reader and must close it.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

#End Region
#Region "Methods"
    ''' <summary>
    ''' Creates a new, typed list of Entity objects from the existing list of InventoryItemCharacteristicImports.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

#End Region
#Region "Functions"

    ''' <summary>
    ''' Exposes this list as a data reader whose columns come from
    ''' InventoryItemCharacteristicImport.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryItemCharacteristicImport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of InventoryItemCharacteristicImport)(Me, InventoryItemCharacteristicImport.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Creates a new list of InventoryItemCharacteristicImport objects and copies data from the old ist into the new InventoryItemCharacteristicImports.
    ''' </summary>
    Public Function Copy() As InventoryItemCharacteristicImportList
        Dim new_list As New InventoryItemCharacteristicImportList
        For Each item As InventoryItemCharacteristicImport In Me
            new_list.Add(New InventoryItemCharacteristicImport(item))
        Next

        Return new_list
    End Function
#End Region
End Class
