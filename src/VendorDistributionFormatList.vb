Imports System.Runtime.InteropServices
Imports System.Collections.ObjectModel

''' <summary>
''' List of VendorDistributionFormat objects. The IEnumerable constructor shares its element
''' objects with the source, while Copy builds new ones.
''' </summary>
<Serializable()> _
Public Class VendorDistributionFormatList
    Inherits List(Of VendorDistributionFormat)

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
    Public Sub New(ByVal collection As IEnumerable(Of VendorDistributionFormat))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Overloaded constructor. Creates a collection from an <see cref="IDataReader" />.
    ''' </summary>
    ''' <param name="reader">An <see cref="IDataReader" /> that contains serialized Instances of this class.</param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As System.Data.IDataReader, _
                   ByVal closeAfterRead As Boolean)
        ' Rows are built with closeAfterRead False. The reader is closed once, after the loop,
        ' and only when closeAfterRead is True and the reader is still open.
        Try
            While reader.Read()
                MyBase.Add(New VendorDistributionFormat(reader, False))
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
    ''' Used to convert an instance of <see cref="VendorDistributionFormatList" /> to a List.
    ''' </summary>
    ''' <returns>List containing the converted instance.</returns>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Used to create an instance of <see cref="MxBusinessObjectDataReader(Of VendorDistributionFormat)" /> to a List.
    ''' </summary>
    ''' <returns>List containing the converted instance.</returns>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorDistributionFormat)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorDistributionFormat)(Me, VendorDistributionFormat.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Copy Method for <see cref="VendorDistributionFormatList" />.
    ''' </summary>
    ''' <returns>Element By element copy for <see cref="VendorDistributionFormatList" />.</returns>
    Public Function Copy() As VendorDistributionFormatList
        ' Each element goes through New VendorDistributionFormat(element), so the result holds
        ' new objects and changing one leaves the source list alone. An empty list gives an
        ' empty copy.
        Dim results As New VendorDistributionFormatList
        For Each element As VendorDistributionFormat In Me
            results.Add(New VendorDistributionFormat(element))
        Next
        Return results
    End Function
End Class
