' Maps one sales line of a transaction between database rows, dictionaries and a typed object, and
' exposes its five fields as a lazily built name-to-value dictionary through Items. Every property
' setter drops that cached dictionary, so the next read of Items rebuilds it from current values.
' The list class reads each row of a reader into an item, passing False so the per-row constructor
' leaves the reader open, and then closes the reader itself.
Imports Brinofen.Common.Domain
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


#Region "ActiveRewardsTransactionSalesItem"
<Serializable()> _
Public Class ActiveRewardsTransactionSalesItem
    Inherits MxBusinessObject

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly and bypasses the setters; no Items dictionary exists yet, so
    ''' nothing needs clearing.
    ''' </summary>
    Public Sub New(ByVal systemTransactionID As Int64, _
                   ByVal itemCode As String, _
                   ByVal description As String, _
                   ByVal quantity As Double, _
                   ByVal sales_Excl_GST As Decimal)

        _systemTransactionID = systemTransactionID
        _itemCode = itemCode
        _description = description
        _quantity = quantity
        _sales_Excl_GST = sales_Excl_GST

    End Sub

    ''' <summary>
    ''' Reads only the current row and never calls Read, so the reader must already be positioned.
    ''' Text columns pass Nothing as the fallback argument, while the dictionary constructor and
    ''' Empty use String.Empty. The default closeAfterRead of True closes the reader after this one
    ''' row, so callers that loop over rows must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        _systemTransactionID = MxDataUtility.TryGetValueFromReader(reader, "SystemTransactionID", Int64.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = MxDataUtility.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _quantity = MxDataUtility.TryGetValueFromReader(reader, "Quantity", Double.MinValue)
        _sales_Excl_GST = MxDataUtility.TryGetValueFromReader(reader, "Sales_Excl_GST", Decimal.MinValue)

        If closeAfterRead Then
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Looks up the same keys that Items writes, but text fields pass String.Empty where the reader
    ''' constructor passes Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _systemTransactionID = MxDataUtility.TryGetValueFromDictionary(dictionary, "SystemTransactionID", Int64.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _quantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "Quantity", Double.MinValue)
        _sales_Excl_GST = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales_Excl_GST", Decimal.MinValue)

    End Sub

#End Region

#Region "Public Methods"

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it. Example: read Items, set Quantity to
            ' 2.5, then read Items again. The second read returns a new dictionary holding 2.5,
            ' while the first dictionary a caller kept still holds the old quantity.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("SystemTransactionID", _systemTransactionID)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("Quantity", _quantity)
                _items.Add("Sales_Excl_GST", _sales_Excl_GST)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As ActiveRewardsTransactionSalesItem
    Public Shared ReadOnly Property [Empty]() As ActiveRewardsTransactionSalesItem
        Get
            ' Created on first use, and every later call returns that same shared instance. It is
            ' filled through the setters with the sentinels that the reader and dictionary
            ' constructors also pass.
            If _empty Is Nothing Then
                Dim emptyInstance As New ActiveRewardsTransactionSalesItem
                With emptyInstance
                    .SystemTransactionID = Int64.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    .Quantity = Double.MinValue
                    .Sales_Excl_GST = Decimal.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Private _systemTransactionID As Int64
    Public Property SystemTransactionID() As Int64
        Get
            Return _systemTransactionID
        End Get
        Set(ByVal value As Int64)
            _systemTransactionID = value
            ' Each setter clears the cached dictionary so Items never reports a value older than
            ' its field.
            _items = Nothing
        End Set
    End Property

    Private _itemCode As String
    Public Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal value As String)
            _itemCode = value
            _items = Nothing
        End Set
    End Property

    Private _description As String
    Public Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    Private _quantity As Double
    Public Property Quantity() As Double
        Get
            Return _quantity
        End Get
        Set(ByVal value As Double)
            _quantity = value
            _items = Nothing
        End Set
    End Property

    Private _sales_Excl_GST As Decimal
    Public Property Sales_Excl_GST() As Decimal
        Get
            Return _sales_Excl_GST
        End Get
        Set(ByVal value As Decimal)
            _sales_Excl_GST = value
            _items = Nothing
        End Set
    End Property

#End Region

End Class
#End Region


#Region "ActiveRewardsTransactionSalesItemCollection"
<Serializable()> _
Public Class ActiveRewardsTransactionSalesItemList
    Inherits List(Of ActiveRewardsTransactionSalesItem)

#Region "Constructors"

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Calls Read until it returns False. Each row becomes an item built with closeAfterRead False,
    ''' so the reader stays open for the next Read. Afterwards the reader is closed unless it is
    ''' already closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        'Get the resultSet and convert it into a list
        While reader.Read
            Me.Add(New ActiveRewardsTransactionSalesItem(reader, False))
        End While
        'close the reader if necessary
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

#End Region

#Region "Public Methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray snapshots the items into a new list typed to the base class; that list is
        ' independent, but the item objects are shared.
        Return New List(Of MxBusinessObject)(Me.ToArray())
    End Function

#End Region

End Class
#End Region
