#Region " Imports "

Imports System
Imports System.Data
Imports System.Collections.Generic
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Xml

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.Extensions
#End Region

''' <summary>
''' A list of ItemWaste records. It loads from a data reader, copies item by item, and can be
''' read back as a data reader.
''' </summary>
<Serializable()> _
Public Class ItemWasteList
    Inherits List(Of ItemWaste)

#Region " Constructors "
    Public Sub New()
    End Sub


#End Region

#Region " Data Reader Constructor "
    ''' <summary>
    ''' Initializes an instance of List of <see cref="ItemWaste">ItemWaste</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>        
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes an instance of List of <see cref="ItemWaste">ItemWaste</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>
    ''' <param name="closeAfterRead">Flag indicates whether reader object will be closed after this operation</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row becomes one ItemWaste, and no rows gives an empty list. False stops each
        ' item from closing the reader while rows remain.
        Try
            Do While reader.Read()
                Me.Add(New ItemWaste(reader, False))
            Loop
        Finally
            ' When closeAfterRead is False, the reader is left open and the caller must close it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies list of objects of this type to <see cref="Brinofen.Common.Domain.EntityBase">EntityBase</see>
    ''' objects.
    ''' </summary>        
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        ' This returns a new list. Adding or removing items on it does not change this list.
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Returns a typed data reader for this collection of objects. 
    ''' </summary>
    ''' <returns>A <see cref="RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemWaste)">typed</see> 
    ''' <see cref="IDataReader">data reader</see> for this collection of objects.</returns>        
    ''' <seealso cref="ReaderPropertyInformation()"/>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemWaste)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemWaste)(Me, ItemWaste.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of this list
    ''' </summary>
    ''' <returns>Newly created copy of this list</returns>
    ''' <remarks>
    ''' This method creates deep copy of the list by calling the clone method on each 
    ''' <see cref="ItemWaste">ItemWaste</see> object. The created list will contain
    ''' the cloned objects.
    ''' </remarks>
    Public Function Copy() As ItemWasteList
        Dim newList As New ItemWasteList
        For Each item As ItemWaste In Me
            ' The copy constructor builds a new ItemWaste through its setters, so change
            ' notifications are raised on the copy, not on the original.
            newList.Add(New ItemWaste(item))
        Next
        Return newList
    End Function
End Class
