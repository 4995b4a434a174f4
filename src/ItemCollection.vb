' Holds Item objects keyed by ItemID and can be filled row by row from an IDataReader. It can also
' expose its contents again as an MxBusinessObjectDataReader, built with Item.PropertyInformation.
Option Strict On
Imports System.Configuration
Imports System.Data.Common

Imports RENVATEC.Utilities


<Serializable()>
Public Class ItemCollection : Inherits System.Collections.ObjectModel.KeyedCollection(Of Long, Item)

#Region "Constructors"

    Public Sub New()
    End Sub

#Region "KeyedCollection Implementation"
    ''' <summary>
    ''' KeyedCollection calls this on each Add, so a second Item with the same ItemID makes Add
    ''' throw ArgumentException.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As Item) As Long

        Return item.ItemID

    End Function
#End Region

#End Region

#Region "Data Reader Constructor"

    Public Sub New(ByVal reader As IDataReader)

        While reader.Read

            Dim currentItem As New Item(reader, False)

            Me.Add(currentItem)

        End While

        'Close the DataReader
        If reader.IsClosed = False Then
            ' The reader is closed after the last row unless it is already closed.
            reader.Close()
        End If

    End Sub

#End Region

#Region "Public Methods"
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Item)

        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of Item)(CType(Me, IList(Of Item)), _
                                                                     Brinofen.BusinessObjects.Item.PropertyInformation())


    End Function
#End Region

End Class
