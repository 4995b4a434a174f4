''' <summary>
''' Holds one department's product-mix figures: a String name, a Long ID and twelve Decimal values,
''' where each count or amount has a matching total and an LY counterpart. An instance is filled in
''' one of two ways: by a constructor that reads a DataRow, an IDataReader or an IDictionary through
''' the MxDataUtility TryGet helpers with MinValue defaults, or by the property setters. Every
''' setter drops the cached Items dictionary, so Items is rebuilt from the current fields on its
''' next read. Empty is a lazily built shared instance holding the MinValue values.
''' PropertyInformation lists the properties by name in the same order, for
''' MxBusinessObjectDataReader through ReaderPropertyInformation.
''' </summary>
<System.Serializable()> _
  Public Class TransactionSalesItemProductMix
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Fields "

    ''' <summary>
    ''' Never-browsable hides the backing fields from debugger windows so only the public properties
    ''' show there; the same attribute repeats on each field below except _items.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemDept As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemDeptID As Long
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _sales As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalSales As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemCount As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalItemCount As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionCount As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalTransactionCount As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesLY As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalSalesLY As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _itemCountLY As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalItemCountLY As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _transactionCountLY As Decimal
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalTransactionCountLY As Decimal
    ''' <summary>
    ''' Backing store for the shared Empty instance; it stays Nothing until Empty is first read.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionSalesItemProductMix
    ''' <summary>
    ''' Cached snapshot for Items; Nothing means it must be rebuilt, and every setter resets it to
    ''' Nothing.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Overridable Property SalesItemDept() As String
        Get
            Return _salesItemDept
        End Get
        Set(ByVal value As String)
            ' String.Equals treats two Nothing values as equal, so setting Nothing over Nothing
            ' raises no change.
            ' Cleared even when the value is unchanged, so Items never keeps a stale snapshot.
            _items = Nothing
            If Not String.Equals(_salesItemDept, value) Then
                _salesItemDept = value
                OnPropertyChanged("SalesItemDept")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the SalesItemDept setter: it drops the Items cache first and raises
    ''' OnPropertyChanged only when the stored value actually differs.
    ''' </summary>
    Public Overridable Property SalesItemDeptID() As Long
        Get
            Return _salesItemDeptID
        End Get
        Set(ByVal value As Long)
            _items = Nothing
            ' Long.Equals compares by value, so assigning the current ID again raises no change
            ' notification.
            If Not _salesItemDeptID.Equals(value) Then
                _salesItemDeptID = value
                OnPropertyChanged("SalesItemDeptID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same setter pattern as the other properties, applied to a Decimal field.
    ''' </summary>
    Public Overridable Property Sales() As Decimal
        Get
            Return _sales
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            ' Decimal.Equals compares numeric value and ignores scale, so setting 1.00 over a
            ' stored 1.0 counts as unchanged; the field keeps 1.0 and no event is raised.
            If Not _sales.Equals(value) Then
                _sales = value
                OnPropertyChanged("Sales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Each Total figure is an independent field; nothing in this class derives it from, or checks
    ''' it against, the per-department figure (Sales may exceed TotalSales).
    ''' </summary>
    Public Overridable Property TotalSales() As Decimal
        Get
            Return _totalSales
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _totalSales.Equals(value) Then
                _totalSales = value
                OnPropertyChanged("TotalSales")
            End If
        End Set
    End Property

    ''' <summary>
    ''' ItemCount and the other counts are Decimal, not integer, so fractional values are stored as
    ''' given.
    ''' </summary>
    Public Overridable Property ItemCount() As Decimal
        Get
            Return _itemCount
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _itemCount.Equals(value) Then
                _itemCount = value
                OnPropertyChanged("ItemCount")
            End If
        End Set
    End Property

    Public Overridable Property TotalItemCount() As Decimal
        Get
            Return _totalItemCount
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _totalItemCount.Equals(value) Then
                _totalItemCount = value
                OnPropertyChanged("TotalItemCount")
            End If
        End Set
    End Property

    Public Overridable Property TransactionCount() As Decimal
        Get
            Return _transactionCount
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _transactionCount.Equals(value) Then
                _transactionCount = value
                OnPropertyChanged("TransactionCount")
            End If
        End Set
    End Property

    Public Overridable Property TotalTransactionCount() As Decimal
        Get
            Return _totalTransactionCount
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _totalTransactionCount.Equals(value) Then
                _totalTransactionCount = value
                OnPropertyChanged("TotalTransactionCount")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The LY properties mirror the current-period ones field for field, with the same cache reset
    ''' and change guard.
    ''' </summary>
    Public Overridable Property SalesLY() As Decimal
        Get
            Return _salesLY
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _salesLY.Equals(value) Then
                _salesLY = value
                OnPropertyChanged("SalesLY")
            End If
        End Set
    End Property

    Public Overridable Property TotalSalesLY() As Decimal
        Get
            Return _totalSalesLY
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _totalSalesLY.Equals(value) Then
                _totalSalesLY = value
                OnPropertyChanged("TotalSalesLY")
            End If
        End Set
    End Property

    Public Overridable Property ItemCountLY() As Decimal
        Get
            Return _itemCountLY
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _itemCountLY.Equals(value) Then
                _itemCountLY = value
                OnPropertyChanged("ItemCountLY")
            End If
        End Set
    End Property

    Public Overridable Property TotalItemCountLY() As Decimal
        Get
            Return _totalItemCountLY
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _totalItemCountLY.Equals(value) Then
                _totalItemCountLY = value
                OnPropertyChanged("TotalItemCountLY")
            End If
        End Set
    End Property

    Public Overridable Property TransactionCountLY() As Decimal
        Get
            Return _transactionCountLY
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _transactionCountLY.Equals(value) Then
                _transactionCountLY = value
                OnPropertyChanged("TransactionCountLY")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Last of the twelve Decimal properties; any property added to the class must also be added to
    ''' every constructor, Items and PropertyInformation to stay in step.
    ''' </summary>
    Public Overridable Property TotalTransactionCountLY() As Decimal
        Get
            Return _totalTransactionCountLY
        End Get
        Set(ByVal value As Decimal)
            _items = Nothing
            If Not _totalTransactionCountLY.Equals(value) Then
                _totalTransactionCountLY = value
                OnPropertyChanged("TotalTransactionCountLY")
            End If
        End Set
    End Property


#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves the name Nothing and every number at 0, not the MinValue values that Empty uses;
    ''' Items is built on its first read.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no OnPropertyChanged fires and _items
    ''' keeps its initial Nothing until Items is read.
    ''' </summary>
    Public Sub New( _
      ByVal salesItemDept As String, _
      ByVal salesItemDeptID As Long, _
      ByVal sales As Decimal, _
      ByVal totalSales As Decimal, _
      ByVal itemCount As Decimal, _
      ByVal totalItemCount As Decimal, _
      ByVal transactionCount As Decimal, _
      ByVal totalTransactionCount As Decimal, _
      ByVal salesLY As Decimal, _
      ByVal totalSalesLY As Decimal, _
      ByVal itemCountLY As Decimal, _
      ByVal totalItemCountLY As Decimal, _
      ByVal transactionCountLY As Decimal, _
      ByVal totalTransactionCountLY As Decimal)

      _salesItemDept = salesItemDept
      _salesItemDeptID = salesItemDeptID

      _sales = sales
      _totalSales = totalSales
      _itemCount = itemCount
      _totalItemCount = totalItemCount
      _transactionCount = transactionCount
      _totalTransactionCount = totalTransactionCount
      _salesLY = salesLY
      _totalSalesLY = totalSalesLY
      _itemCountLY = itemCountLY
      _totalItemCountLY = totalItemCountLY
      _transactionCountLY = transactionCountLY
      _totalTransactionCountLY = totalTransactionCountLY
    End Sub

    ''' <summary>
    ''' Each column is looked up by the property's own name, so a column must carry exactly that
    ''' name; the name's default is Nothing and each number's default is its type's MinValue.
    ''' </summary>
    Public Sub New(ByVal row As System.Data.DataRow)
      _salesItemDept = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesItemDept", CType(Nothing, String))
      _salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesItemDeptID", CType(Long.MinValue, Long))
      _sales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "Sales", CType(Decimal.MinValue, Decimal))
      _totalSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalSales", CType(Decimal.MinValue, Decimal))
      _itemCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "ItemCount", CType(Decimal.MinValue, Decimal))
      _totalItemCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalItemCount", CType(Decimal.MinValue, Decimal))
      _transactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TransactionCount", CType(Decimal.MinValue, Decimal))
      _totalTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalTransactionCount", CType(Decimal.MinValue, Decimal))
      _salesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "SalesLY", CType(Decimal.MinValue, Decimal))
      _totalSalesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalSalesLY", CType(Decimal.MinValue, Decimal))
      _itemCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "ItemCountLY", CType(Decimal.MinValue, Decimal))
      _totalItemCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalItemCountLY", CType(Decimal.MinValue, Decimal))
      _transactionCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TransactionCountLY", CType(Decimal.MinValue, Decimal))
      _totalTransactionCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromRow(row, "TotalTransactionCountLY", CType(Decimal.MinValue, Decimal))
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read itself, so the caller must
    ''' position the reader first.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
      _salesItemDept = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemDept", CType(Nothing, String))
      _salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesItemDeptID", CType(Long.MinValue, Long))
      _sales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "Sales", CType(Decimal.MinValue, Decimal))
      _totalSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalSales", CType(Decimal.MinValue, Decimal))
      _itemCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ItemCount", CType(Decimal.MinValue, Decimal))
      _totalItemCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalItemCount", CType(Decimal.MinValue, Decimal))
      _transactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TransactionCount", CType(Decimal.MinValue, Decimal))
      _totalTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalTransactionCount", CType(Decimal.MinValue, Decimal))
      _salesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "SalesLY", CType(Decimal.MinValue, Decimal))
      _totalSalesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalSalesLY", CType(Decimal.MinValue, Decimal))
      _itemCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "ItemCountLY", CType(Decimal.MinValue, Decimal))
      _totalItemCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalItemCountLY", CType(Decimal.MinValue, Decimal))
      _transactionCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TransactionCountLY", CType(Decimal.MinValue, Decimal))
      _totalTransactionCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromReader(reader, "TotalTransactionCountLY", CType(Decimal.MinValue, Decimal))
      ' With the default of True, the reader is closed after one row; code that loops over rows
      ' must pass False, as the list classes do.
      If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Unlike the row and reader constructors, the name defaults to String.Empty here, so an absent
    ''' name ends up "" rather than Nothing depending on the source.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
      _salesItemDept = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemDept", String.Empty)
      _salesItemDeptID = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemDeptID", CType(Long.MinValue, Long))
      _sales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "Sales", CType(Decimal.MinValue, Decimal))
      _totalSales = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalSales", CType(Decimal.MinValue, Decimal))
      _itemCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCount", CType(Decimal.MinValue, Decimal))
      _totalItemCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalItemCount", CType(Decimal.MinValue, Decimal))
      _transactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionCount", CType(Decimal.MinValue, Decimal))
      _totalTransactionCount = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalTransactionCount", CType(Decimal.MinValue, Decimal))
      _salesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesLY", CType(Decimal.MinValue, Decimal))
      _totalSalesLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalSalesLY", CType(Decimal.MinValue, Decimal))
      _itemCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemCountLY", CType(Decimal.MinValue, Decimal))
      _totalItemCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalItemCountLY", CType(Decimal.MinValue, Decimal))
      _transactionCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionCountLY", CType(Decimal.MinValue, Decimal))
      _totalTransactionCountLY = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalTransactionCountLY", CType(Decimal.MinValue, Decimal))
    End Sub

#End Region

    ''' <summary>
    ''' XmlIgnore keeps this derived snapshot out of XML serialization; the properties themselves
    ''' carry the data.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
      Get
        ' Built lazily from the fields in declaration order. The same dictionary is returned until
        ' a setter clears it. Editing the dictionary does not write back to the fields, and the
        ' next setter call discards those edits.
        If _items Is Nothing Then
          _items = New Generic.Dictionary(Of String, Object)
          _items.Add("SalesItemDept", _salesItemDept)
          _items.Add("SalesItemDeptID", _salesItemDeptID)
          _items.Add("Sales", _sales)
          _items.Add("TotalSales", _totalSales)
          _items.Add("ItemCount", _itemCount)
          _items.Add("TotalItemCount", _totalItemCount)
          _items.Add("TransactionCount", _transactionCount)
          _items.Add("TotalTransactionCount", _totalTransactionCount)
          _items.Add("SalesLY", _salesLY)
          _items.Add("TotalSalesLY", _totalSalesLY)
          _items.Add("ItemCountLY", _itemCountLY)
          _items.Add("TotalItemCountLY", _totalItemCountLY)
          _items.Add("TransactionCountLY", _transactionCountLY)
          _items.Add("TotalTransactionCountLY", _totalTransactionCountLY)
        End If
        Return _items
      End Get
    End Property

    ''' <summary>
    ''' Lazily created shared instance whose name is String.Empty and whose numbers are all
    ''' MinValue. It is returned by reference, so a setter called on Empty changes it for every
    ''' later caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionSalesItemProductMix
      Get
        If _empty Is Nothing Then
          ' Filled through the setters, so each assignment raises OnPropertyChanged on this
          ' not-yet-published instance; for example, the name going from Nothing to String.Empty
          ' counts as a change.
          Dim emptyInstance As New TransactionSalesItemProductMix
          With emptyInstance
            .SalesItemDept = String.Empty
            .SalesItemDeptID = Long.MinValue
            .Sales = Decimal.MinValue
            .TotalSales = Decimal.MinValue
            .ItemCount = Decimal.MinValue
            .TotalItemCount = Decimal.MinValue
            .TransactionCount = Decimal.MinValue
            .TotalTransactionCount = Decimal.MinValue
            .SalesLY = Decimal.MinValue
            .TotalSalesLY = Decimal.MinValue
            .ItemCountLY = Decimal.MinValue
            .TotalItemCountLY = Decimal.MinValue
            .TransactionCountLY = Decimal.MinValue
            .TotalTransactionCountLY = Decimal.MinValue
          End With
          ' Stored only after every property has been set.
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

    ''' <summary>
    ''' Builds a new collection by reflection on each call. Each name must match a declared
    ''' property, because Type.GetProperty returns Nothing for an unknown name. The order matches
    ''' Items and the constructors.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim PropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
      Dim type As Type = GetType(TransactionSalesItemProductMix)
      PropertyInfoCollection.Add(type.GetProperty("SalesItemDept"))
      PropertyInfoCollection.Add(type.GetProperty("SalesItemDeptID"))
      PropertyInfoCollection.Add(type.GetProperty("Sales"))
      PropertyInfoCollection.Add(type.GetProperty("TotalSales"))
      PropertyInfoCollection.Add(type.GetProperty("ItemCount"))
      PropertyInfoCollection.Add(type.GetProperty("TotalItemCount"))
      PropertyInfoCollection.Add(type.GetProperty("TransactionCount"))
      PropertyInfoCollection.Add(type.GetProperty("TotalTransactionCount"))
      PropertyInfoCollection.Add(type.GetProperty("SalesLY"))
      PropertyInfoCollection.Add(type.GetProperty("TotalSalesLY"))
      PropertyInfoCollection.Add(type.GetProperty("ItemCountLY"))
      PropertyInfoCollection.Add(type.GetProperty("TotalItemCountLY"))
      PropertyInfoCollection.Add(type.GetProperty("TransactionCountLY"))
      PropertyInfoCollection.Add(type.GetProperty("TotalTransactionCountLY"))
      Return PropertyInfoCollection
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation; CreateReader on the list class passes it to
    ''' MxBusinessObjectDataReader to expose the entities as columns.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Return PropertyInformation()
    End Function

  End Class
