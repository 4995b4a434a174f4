' Holds one sales line of a loyalty transaction: three Long identifiers, the amount including and
' excluding GST, and a description. It also defines a list type for many such lines. Entities can
' be built from arguments, the current row of an IDataReader, an IDictionary or another instance,
' with DataHelper given a fallback for each field. Setters raise change notification through
' EntityBase and clear the cached Items dictionary, which its getter rebuilds on demand. The list
' fills itself by advancing a reader and can expose itself as a reader using
' ReaderPropertyInformation.
Option Strict On
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

<Serializable()> _
Public Class LoyaltyTransactionSalesItem
    Inherits EntityBase
#Region "Properties"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSalesItemID As Long
    Public Overridable Property TransactionSalesItemID() As Long
        Get
            Return _transactionSalesItemID
        End Get
        Set(ByVal value As Long)
            ' CObj boxes the Long, and a boxed value is never Nothing, so only the Equals test
            ' decides here and in the other Long setters. For example, assigning 42 over 42 raises
            ' nothing and keeps Items cached.
            If CObj(_transactionSalesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _transactionSalesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_transactionSalesItemID) IsNot Nothing) Then
                _transactionSalesItemID = value
                _items = Nothing
                MyBase.OnPropertyChanged("TransactionSalesItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long
    Public Overridable Property SalesItemID() As Long
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long)
            If CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
                _salesItemID = value
                _items = Nothing
                MyBase.OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                _entityID = value
                _items = Nothing
                MyBase.OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales_Incl_GST As Decimal
    Public Overridable Property Sales_Incl_GST() As Decimal
        Get
            Return _sales_Incl_GST
        End Get
        Set(ByVal value As Decimal)
            ' Decimal.Equals compares numeric value, so replacing 1.0 with 1.00 raises no event
            ' and keeps the old scale, even though the two print differently.
            If CObj(_sales_Incl_GST) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales_Incl_GST.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Incl_GST) IsNot Nothing) Then
                _sales_Incl_GST = value
                _items = Nothing
                MyBase.OnPropertyChanged("Sales_Incl_GST")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sales_Excl_GST As Decimal
    Public Overridable Property Sales_Excl_GST() As Decimal
        Get
            Return _sales_Excl_GST
        End Get
        Set(ByVal value As Decimal)
            If CObj(_sales_Excl_GST) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sales_Excl_GST.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales_Excl_GST) IsNot Nothing) Then
                _sales_Excl_GST = value
                _items = Nothing
                MyBase.OnPropertyChanged("Sales_Excl_GST")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' String change test covering Nothing to text, text to Nothing, and different text by
            ' case-sensitive Equals. For example, changing "Tea" to "tea" raises PropertyChanged.
            If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                MyBase.OnPropertyChanged("Description")
            End If
        End Set
    End Property

#End Region

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New( _
                    ByVal transactionSalesItemID As Long, _
                    ByVal salesItemID As Long, _
                    ByVal entityID As Long, _
                    ByVal sales_Incl_GST As Decimal, _
                    ByVal sales_Excl_GST As Decimal, _
                    ByVal description As String _
                  )
        ' Assigns the fields directly, so no PropertyChanged is raised and Items is built fresh on
        ' its first read.
        Me._transactionSalesItemID = transactionSalesItemID
        Me._salesItemID = salesItemID
        Me._entityID = entityID
        Me._sales_Incl_GST = sales_Incl_GST
        Me._sales_Excl_GST = sales_Excl_GST
        Me._description = description
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads the reader's current row without calling Read. The Long fields fall back to
    ''' Long.MinValue, the amounts to Decimal.MinValue and Description to Nothing.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _transactionSalesItemID = DataHelper.TryGetValueFromReader(reader, "TransactionSalesItemID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromReader(reader, "SalesItemID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _sales_Incl_GST = DataHelper.TryGetValueFromReader(reader, "Sales_Incl_GST", Decimal.MinValue)
        _sales_Excl_GST = DataHelper.TryGetValueFromReader(reader, "Sales_Excl_GST", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))

        ' LoyaltyTransactionSalesItemList passes False so the reader stays open for its next Read.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Description falls back to String.Empty here, not Nothing as in the reader constructor, so
    ''' the two sources can yield different values for a missing description.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _transactionSalesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSalesItemID", Long.MinValue)
        _salesItemID = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemID", Long.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _sales_Incl_GST = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Incl_GST", Decimal.MinValue)
        _sales_Excl_GST = DataHelper.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST", Decimal.MinValue)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
    End Sub

    ''' <summary>
    ''' Uses the setters, so each field that differs from a new instance's defaults (0 or Nothing)
    ''' raises PropertyChanged, and any subclass override of a setter runs.
    ''' </summary>
    Public Sub New(ByVal source As [LoyaltyTransactionSalesItem])
        Me.TransactionSalesItemID = source.TransactionSalesItemID
        Me.SalesItemID = source.SalesItemID
        Me.EntityID = source.EntityID
        Me.Sales_Incl_GST = source.Sales_Incl_GST
        Me.Sales_Excl_GST = source.Sales_Excl_GST
        Me.Description = source.Description
    End Sub

#End Region

#Region "Custom Properties"
    ''' <summary>
    ''' Snapshot of field values keyed by property name, discarded by each setter and rebuilt lazily
    ''' below.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionSalesItemID", _transactionSalesItemID)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("EntityID", _entityID)
                _items.Add("Sales_Incl_GST", _sales_Incl_GST)
                _items.Add("Sales_Excl_GST", _sales_Excl_GST)
                _items.Add("Description", _description)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyTransactionSalesItem
    ''' <summary>
    ''' Shared placeholder created once on first access. All callers receive the same object, so
    ''' setting its properties changes it for all of them.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As LoyaltyTransactionSalesItem
        Get
            If _empty Is Nothing Then
                Dim item As New LoyaltyTransactionSalesItem
                item.TransactionSalesItemID = Long.MinValue
                item.SalesItemID = Long.MinValue
                item.EntityID = Long.MinValue
                item.Sales_Incl_GST = Decimal.MinValue
                item.Sales_Excl_GST = Decimal.MinValue
                item.Description = String.Empty
                _empty = item
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information"

    ''' <summary>
    ''' New collection on each call, in Items order. GetProperty yields Nothing for a name that no
    ''' longer matches a property.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(LoyaltyTransactionSalesItem)

        info.Add(t.GetProperty("TransactionSalesItemID"))
        info.Add(t.GetProperty("SalesItemID"))
        info.Add(t.GetProperty("EntityID"))
        info.Add(t.GetProperty("Sales_Incl_GST"))
        info.Add(t.GetProperty("Sales_Excl_GST"))
        info.Add(t.GetProperty("Description"))

        Return info
    End Function


    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ReaderPropertyInformation = PropertyInformation()
    End Function

#End Region


End Class

''' <summary>
''' List of sales items that can be loaded from a reader, turned into an EntityBase list, exposed as
''' a reader or copied item by item.
''' </summary>
<Serializable()> _
Public Class LoyaltyTransactionSalesItemList
    Inherits List(Of LoyaltyTransactionSalesItem)

#Region "Constructors"
    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each item is built with closeAfterRead False so the loop can keep reading. The close check
    ''' runs only after the loop ends normally, so an exception from Read or a constructor
    ''' propagates before it.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        While reader.Read()
            Me.Add(New LoyaltyTransactionSalesItem(reader, False))
        End While

        If reader.IsClosed = False Then
            If closeAfterRead Then
                reader.Close()
            End If
        End If
    End Sub

#End Region

#Region " Functionality "

    ''' <summary>
    ''' Same entity objects placed in a new list typed as EntityBase.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyTransactionSalesItem)
        Return New MxBusinessObjectDataReader(Of LoyaltyTransactionSalesItem)(Me, LoyaltyTransactionSalesItem.ReaderPropertyInformation())
    End Function
    ''' <summary>
    ''' Rebuilds each entity with the copy constructor so the copy's items can be edited without
    ''' touching the originals.
    ''' </summary>
    Public Function Copy() As LoyaltyTransactionSalesItemList
        Dim newList As New LoyaltyTransactionSalesItemList()
        For Each item As LoyaltyTransactionSalesItem In Me
            newList.Add(New LoyaltyTransactionSalesItem(item))
        Next
        Return newList
    End Function
#End Region

End Class
