Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel

''' <summary>
''' List of Vendor objects, filled from an IDataReader or from another sequence. The IEnumerable
''' constructor puts the same Vendor objects into the new list, without copying them.
''' </summary>
<Serializable()> _
Public Class VendorList
    Inherits List(Of Vendor)

#Region "Constructors"

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Overloaded constructor. Creates a collection from an existing collection.
    ''' </summary>
    ''' <param name="collection">This collection containing items to be added to the new list.</param>
    Public Sub New(ByVal collection As IEnumerable(Of Vendor))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        ' Closes the reader once the last row is read. Use the two-argument form to keep it
        ' open.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As System.Data.IDataReader, _
                   ByVal closeAfterRead As Boolean)
        ' Each row is built with closeAfterRead False so the reader stays open for the next
        ' Read. Closing is decided once, after the loop.
        Try
            While reader.Read()
                MyBase.Add(New Vendor(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead = True Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region
    ''' <summary>
    ''' Used to convert an instance of <see cref="VendorList" /> to a List.
    ''' </summary>
    ''' <returns>List containing the converted instance.</returns>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' The array converts because Vendor derives from EntityBase. The new list holds the
        ' same Vendor objects, not copies.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Used to create an instance of <see cref="MxBusinessObjectDataReader(Of Vendor)" /> to a List.
    ''' </summary>
    ''' <returns>List containing the converted instance.</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Vendor)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Vendor)(Me, Vendor.ReaderPropertyInformation)
    End Function

End Class
