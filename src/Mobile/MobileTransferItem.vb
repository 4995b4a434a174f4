' Defines a transfer item entity with a single id, plus a list type that converts its items for
' base-typed consumers and wraps them in a data reader. The item follows the same pattern as the
' other mobile entities: the setter clears the cached Items and raises OnPropertyChanged on
' change, and Empty is a shared instance with Id set to Long.MinValue.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Mobile
<Serializable> _
Public Class MobileTransferItem
    Inherits Brinofen.Common.Domain.EntityBase

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _id As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MobileTransferItem

    Public Overridable Property Id() As Long
        Get
            Return _id
        End Get
        Set(ByVal value As Long)
            ' CObj never yields Nothing for a Long, so only a differing value passes. That clears
            ' the Items cache and raises the event.
            If (CObj(_id) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_id) IsNot Nothing)) Then
                _id = value
                _items = Nothing
                OnPropertyChanged("Id")
            End If
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal id As Long)
        _id = id
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _id = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "Id", Long.MinValue)
    End Sub

    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("Id", _id)
            End If
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As MobileTransferItem
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MobileTransferItem()
                emptyInstance.Id = Long.MinValue
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#Region "Property Info"
    Public Shared Function PropertyInformation() As PropertyInfoCollection 
        Dim results As New PropertyInfoCollection
        With GetType(MobileTransferItem)
            results.Add(.GetProperty("Id"))
        End With
        Return results
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()   
    End Function

#End Region

End Class

''' <summary>
''' A typed list of transfer items. The collection constructor copies the given items into the new
''' list.
''' </summary>
<Serializable> _
Public Class MobileTransferItemList
    Inherits List(Of MobileTransferItem)

    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of MobileTransferItem))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' ToArray feeds a new list typed as EntityBase. The list is new, but its elements are the same
    ''' item objects, so changes to an item are seen through both lists.
    ''' </summary>
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Passes the list itself, along with the reader property set, to MxBusinessObjectDataReader.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileTransferItem)
        Return New MxBusinessObjectDataReader(Of MobileTransferItem)(Me, MobileTransferItem.ReaderPropertyInformation())
    End Function

End Class

End Namespace
