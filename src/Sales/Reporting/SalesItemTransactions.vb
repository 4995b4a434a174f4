' Holds one row of a sales-item report in private fields: department labels, quantity, gross,
' discount, net and total amounts, and integer Show flags. An instance is filled from a DataRow,
' from the current record of an IDataReader, from an IDictionary or from explicit arguments. Each
' of these writes the fields directly, so no change notification fires while loading. After that,
' every property setter compares the old and new values, stores a real change, drops the cached
' Items dictionary and calls OnPropertyChanged. Items rebuilds that name-to-value dictionary on
' demand, and PropertyInformation lists the same fourteen properties in the same order for the
' list class's data reader.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Sales.Reporting

 ''' <summary>
 ''' Binary serialization copies the private fields, including the _items cache; the shared _empty
 ''' field belongs to no instance and is not serialized with it.
 ''' </summary>
 <Serializable()>
  Public Class SalesItemTransactions
  Inherits EntityBase

  ''' <summary>
  ''' XmlIgnore keeps XmlSerializer from writing this derived dictionary, so XML output carries the
  ''' data only through the fourteen public properties.
  ''' </summary>
  <XmlIgnore()>
  Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
   Get
    ' The dictionary is built once and reused until a setter sets _items back to Nothing. Each key
    ' equals its property name, so Items("NetSales") gives the same number that NetSales returns.
    If _items Is Nothing Then
     _items = New Dictionary(Of String, Object)
     ' The numeric fields are boxed as they are added, so the dictionary holds copies taken at
     ' build time. A later field change shows up only because the setter discards the whole
     ' dictionary. Keys must stay distinct, since Add throws on a duplicate.
     _items.Add("SortOrder", _sortOrder)
     _items.Add("ReportType", _reportType)
     _items.Add("Entity", _entity)
     _items.Add("SalesItemDept", _salesItemDept)
     _items.Add("SalesItemReportDept", _salesItemReportDept)
     _items.Add("Quantity", _quantity)
     _items.Add("GrossSales", _grossSales)
     _items.Add("Discount", _discount)
     _items.Add("NetSales", _netSales)
     _items.Add("ShowNetSales", _showNetSales)
     _items.Add("ShowGrossSales", _showGrossSales)
     _items.Add("ShowQuantity", _showQuantity)
     _items.Add("ShowDiscount", _showDiscount)
     _items.Add("TotalSales", _totalSales)
    End If
    Return _items
   End Get
  End Property
  ''' <summary>
  ''' Cache behind Items; Nothing means it must be rebuilt. No constructor fills it, so the first
  ''' read of Items after construction builds it.
  ''' </summary>
  Private _items As Dictionary(Of String, Object)

#Region " Private Member Variables "

  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _sortOrder As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _reportType As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _entity As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _salesItemDept As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _salesItemReportDept As String
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _quantity As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _grossSales As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _discount As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _netSales As Double
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _showNetSales As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _showGrossSales As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _showQuantity As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _showDiscount As Int32
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private _totalSales As Double = 0
  ''' <summary>
  ''' Holds the single instance handed out by Empty; it is shared by the whole type and created on
  ''' first use.
  ''' </summary>
  <DebuggerBrowsable(DebuggerBrowsableState.Never)>
  Private Shared _empty As SalesItemTransactions

#End Region

#Region " Constructors "

  ''' <summary>
  ''' Leaves every field at its language default (0, 0.0 or Nothing), which differs from the
  ''' MinValue markers Empty uses; for example, SortOrder is 0 here but Int32.MinValue on Empty.
  ''' </summary>
  Public Sub New()
  End Sub

  ''' <summary>
  ''' Copies each argument straight into its field without going through the setters, so no
  ''' PropertyChanged is raised while the object is built.
  ''' </summary>
  Public Sub New(ByVal sortOrder As Int32, ByVal reportType As String, ByVal entity As String, ByVal salesItemDept As String, ByVal salesItemReportDept As String, ByVal quantity As Double, ByVal grossSales As Double, ByVal discount As Double, ByVal netSales As Double, ByVal showNetSales As Int32, ByVal showGrossSales As Int32, ByVal showQuantity As Int32, ByVal showDiscount As Int32, ByVal totalSales As Double)
   _sortOrder = sortOrder
   _reportType = reportType
   _entity = entity
   _salesItemDept = salesItemDept
   _salesItemReportDept = salesItemReportDept
   _quantity = quantity
   _grossSales = grossSales
   _discount = discount
   _netSales = netSales
   _showNetSales = showNetSales
   _showGrossSales = showGrossSales
   _showQuantity = showQuantity
   _showDiscount = showDiscount
   _totalSales = totalSales
  End Sub

  ''' <summary>
  ''' Pulls each field from the row by column name through DataHelper, passing a fallback for each
  ''' field: Int32.MinValue for integers, Double.MinValue for amounts, Nothing for strings and 0 for
  ''' TotalSales. The string fallback differs from the String.Empty used by the dictionary
  ''' constructor and by Empty.
  ''' </summary>
  Public Sub New(ByVal row As DataRow)
   _sortOrder = DataHelper.TryGetValueFromRow(row, "SortOrder", Int32.MinValue)
   _reportType = DataHelper.TryGetValueFromRow(row, "ReportType", CType(Nothing, String))
   _entity = DataHelper.TryGetValueFromRow(row, "Entity", CType(Nothing, String))
   _salesItemDept = DataHelper.TryGetValueFromRow(row, "SalesItemDept", CType(Nothing, String))
   _salesItemReportDept = DataHelper.TryGetValueFromRow(row, "SalesItemReportDept", CType(Nothing, String))
   _quantity = DataHelper.TryGetValueFromRow(row, "Quantity", Double.MinValue)
   _grossSales = DataHelper.TryGetValueFromRow(row, "GrossSales", Double.MinValue)
   _discount = DataHelper.TryGetValueFromRow(row, "Discount", Double.MinValue)
   _netSales = DataHelper.TryGetValueFromRow(row, "NetSales", Double.MinValue)
   _showNetSales = DataHelper.TryGetValueFromRow(row, "ShowNetSales", Int32.MinValue)
   _showGrossSales = DataHelper.TryGetValueFromRow(row, "ShowGrossSales", Int32.MinValue)
   _showQuantity = DataHelper.TryGetValueFromRow(row, "ShowQuantity", Int32.MinValue)
   _showDiscount = DataHelper.TryGetValueFromRow(row, "ShowDiscount", Int32.MinValue)
   _totalSales = DataHelper.TryGetValueFromRow(row, "TotalSales", CType(0, Double))
  End Sub

  ''' <summary>
  ''' Closes the reader after reading by default. A caller that walks many rows must use the
  ''' two-argument overload with False.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader)
   Me.New(reader, True)
  End Sub

  ''' <summary>
  ''' Reads the columns of the record the reader is on now and never calls Read itself, so the
  ''' caller must advance the reader first. SalesItemTransactionsList passes False for
  ''' closeAfterRead so the reader stays open for the next record.
  ''' </summary>
  Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
   _sortOrder = DataHelper.TryGetValueFromReader(reader, "SortOrder", Int32.MinValue)
   _reportType = DataHelper.TryGetValueFromReader(reader, "ReportType", CType(Nothing, String))
   _entity = DataHelper.TryGetValueFromReader(reader, "Entity", CType(Nothing, String))
   _salesItemDept = DataHelper.TryGetValueFromReader(reader, "SalesItemDept", CType(Nothing, String))
   _salesItemReportDept = DataHelper.TryGetValueFromReader(reader, "SalesItemReportDept", CType(Nothing, String))
   _quantity = DataHelper.TryGetValueFromReader(reader, "Quantity", Double.MinValue)
   _grossSales = DataHelper.TryGetValueFromReader(reader, "GrossSales", Double.MinValue)
   _discount = DataHelper.TryGetValueFromReader(reader, "Discount", Double.MinValue)
   _netSales = DataHelper.TryGetValueFromReader(reader, "NetSales", Double.MinValue)
   _showNetSales = DataHelper.TryGetValueFromReader(reader, "ShowNetSales", Int32.MinValue)
   _showGrossSales = DataHelper.TryGetValueFromReader(reader, "ShowGrossSales", Int32.MinValue)
   _showQuantity = DataHelper.TryGetValueFromReader(reader, "ShowQuantity", Int32.MinValue)
   _showDiscount = DataHelper.TryGetValueFromReader(reader, "ShowDiscount", Int32.MinValue)
   _totalSales = DataHelper.TryGetValueFromReader(reader, "TotalSales", CType(0, Double))
   ' Closing the reader ends the whole result set, not just this record, so no remaining rows can
   ' be read from it.
   If closeAfterRead = True Then
    reader.Close()
   End If
  End Sub

  ''' <summary>
  ''' Uses the same fallbacks as the other loaders, except that the four string fields fall back to
  ''' String.Empty, which matches Empty.
  ''' </summary>
  Public Sub New(ByVal dictionary As IDictionary)
   _sortOrder = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "SortOrder", Int32.MinValue)
   _reportType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportType", String.Empty)
   _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
   _salesItemDept = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDept", String.Empty)
   _salesItemReportDept = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemReportDept", String.Empty)
   _quantity = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Quantity", Double.MinValue)
   _grossSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "GrossSales", Double.MinValue)
   _discount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Discount", Double.MinValue)
   _netSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "NetSales", Double.MinValue)
   _showNetSales = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ShowNetSales", Int32.MinValue)
   _showGrossSales = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ShowGrossSales", Int32.MinValue)
   _showQuantity = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ShowQuantity", Int32.MinValue)
   _showDiscount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ShowDiscount", Int32.MinValue)
   _totalSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalSales", CType(0, Double))
  End Sub

#End Region

#Region " Public Properties "

  Public Overridable Property SortOrder() As Int32
   Get
    Return _sortOrder
   End Get
   Set(ByVal value As Int32)
    ' CObj boxes the Int32 field, and a boxed value is never Nothing, so the null branches cannot
    ' hold and the test reduces to Not _sortOrder.Equals(value). Setting 5 when the field holds 5
    ' does nothing; setting 6 stores it, clears the cache and raises the event.
    If CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_sortOrder.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
     _sortOrder = value
     ' _items is cleared before the event is raised, so a handler that reads Items during the
     ' event sees the new value.
     _items = Nothing
     Me.OnPropertyChanged("SortOrder")
    End If
   End Set
  End Property

  Public Overridable Property ReportType() As String
   Get
    Return _reportType
   End Get
   Set(ByVal value As String)
    ' Three cases count as a change: Nothing to a string, a string to a different one, or a string
    ' to Nothing. Equals is ordinal and case-sensitive, so "North" to "north" raises the event,
    ' and so does Nothing to "". The first test rules out Nothing before Equals is ever called on
    ' _reportType.
    If _reportType Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_reportType.Equals(value))) OrElse (value Is Nothing AndAlso _reportType IsNot Nothing) Then
     _reportType = value
     _items = Nothing
     Me.OnPropertyChanged("ReportType")
    End If
   End Set
  End Property

  Public Overridable Property Entity() As String
   Get
    Return _entity
   End Get
   Set(ByVal value As String)
    If _entity Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_entity.Equals(value))) OrElse (value Is Nothing AndAlso _entity IsNot Nothing) Then
     _entity = value
     _items = Nothing
     Me.OnPropertyChanged("Entity")
    End If
   End Set
  End Property

  Public Overridable Property SalesItemDept() As String
   Get
    Return _salesItemDept
   End Get
   Set(ByVal value As String)
    If _salesItemDept Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_salesItemDept.Equals(value))) OrElse (value Is Nothing AndAlso _salesItemDept IsNot Nothing) Then
     _salesItemDept = value
     _items = Nothing
     Me.OnPropertyChanged("SalesItemDept")
    End If
   End Set
  End Property

  Public Overridable Property SalesItemReportDept() As String
   Get
    Return _salesItemReportDept
   End Get
   Set(ByVal value As String)
    If _salesItemReportDept Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not (_salesItemReportDept.Equals(value))) OrElse (value Is Nothing AndAlso _salesItemReportDept IsNot Nothing) Then
     _salesItemReportDept = value
     _items = Nothing
     Me.OnPropertyChanged("SalesItemReportDept")
    End If
   End Set
  End Property

  Public Overridable Property Quantity() As Double
   Get
    Return _quantity
   End Get
   Set(ByVal value As Double)
    ' As in the integer setters, the boxed-null checks never hold. Double.Equals treats NaN as
    ' equal to NaN, so assigning Double.NaN twice raises the event only the first time. It also
    ' treats 0.0 and -0.0 as equal, so switching between them is ignored.
    If CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_quantity.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_quantity) IsNot Nothing) Then
     _quantity = value
     _items = Nothing
     Me.OnPropertyChanged("Quantity")
    End If
   End Set
  End Property

  Public Overridable Property GrossSales() As Double
   Get
    Return _grossSales
   End Get
   Set(ByVal value As Double)
    If CObj(_grossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_grossSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_grossSales) IsNot Nothing) Then
     _grossSales = value
     _items = Nothing
     Me.OnPropertyChanged("GrossSales")
    End If
   End Set
  End Property

  Public Overridable Property Discount() As Double
   Get
    Return _discount
   End Get
   Set(ByVal value As Double)
    If CObj(_discount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_discount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_discount) IsNot Nothing) Then
     _discount = value
     _items = Nothing
     Me.OnPropertyChanged("Discount")
    End If
   End Set
  End Property

  Public Overridable Property NetSales() As Double
   Get
    Return _netSales
   End Get
   Set(ByVal value As Double)
    If CObj(_netSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_netSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_netSales) IsNot Nothing) Then
     _netSales = value
     _items = Nothing
     Me.OnPropertyChanged("NetSales")
    End If
   End Set
  End Property

  Public Overridable Property ShowNetSales() As Int32
   Get
    Return _showNetSales
   End Get
   Set(ByVal value As Int32)
    ' Uses the same change test as SortOrder, and any Int32 value is accepted.
    If CObj(_showNetSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_showNetSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_showNetSales) IsNot Nothing) Then
     _showNetSales = value
     _items = Nothing
     Me.OnPropertyChanged("ShowNetSales")
    End If
   End Set
  End Property

  Public Overridable Property ShowGrossSales() As Int32
   Get
    Return _showGrossSales
   End Get
   Set(ByVal value As Int32)
    If CObj(_showGrossSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_showGrossSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_showGrossSales) IsNot Nothing) Then
     _showGrossSales = value
     _items = Nothing
     Me.OnPropertyChanged("ShowGrossSales")
    End If
   End Set
  End Property

  Public Overridable Property ShowQuantity() As Int32
   Get
    Return _showQuantity
   End Get
   Set(ByVal value As Int32)
    If CObj(_showQuantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_showQuantity.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_showQuantity) IsNot Nothing) Then
     _showQuantity = value
     _items = Nothing
     Me.OnPropertyChanged("ShowQuantity")
    End If
   End Set
  End Property

  Public Overridable Property ShowDiscount() As Int32
   Get
    Return _showDiscount
   End Get
   Set(ByVal value As Int32)
    If CObj(_showDiscount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_showDiscount.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_showDiscount) IsNot Nothing) Then
     _showDiscount = value
     _items = Nothing
     Me.OnPropertyChanged("ShowDiscount")
    End If
   End Set
  End Property

  Public Overridable Property TotalSales() As Double
   Get
    Return _totalSales
   End Get
   Set(ByVal value As Double)
    ' Empty assigns 0 here, which equals the field's starting value, so on the new instance this
    ' one assignment raises no event.
    If CObj(_totalSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not (_totalSales.Equals(value))) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalSales) IsNot Nothing) Then
     _totalSales = value
     _items = Nothing
     Me.OnPropertyChanged("TotalSales")
    End If
   End Set
  End Property

#End Region

#Region " Empty Instance "
  ''' <summary>
  ''' On first access, builds the shared instance through the setters, so every property except
  ''' TotalSales changes from its default and passes through OnPropertyChanged once. Later calls
  ''' return that same object, so a change made through it is seen by every caller of Empty.
  ''' </summary>
  Public Shared ReadOnly Property Empty() As SalesItemTransactions
   Get
    If _empty Is Nothing Then
     Dim emptyInstance As New SalesItemTransactions()
     With emptyInstance
      .SortOrder = Int32.MinValue
      .ReportType = String.Empty
      .Entity = String.Empty
      .SalesItemDept = String.Empty
      .SalesItemReportDept = String.Empty
      .Quantity = Double.MinValue
      .GrossSales = Double.MinValue
      .Discount = Double.MinValue
      .NetSales = Double.MinValue
      .ShowNetSales = Int32.MinValue
      .ShowGrossSales = Int32.MinValue
      .ShowQuantity = Int32.MinValue
      .ShowDiscount = Int32.MinValue
      .TotalSales = 0
     End With
     _empty = emptyInstance
    End If
    Return _empty
   End Get
  End Property
#End Region


#Region " Property Info "

  ''' <summary>
  ''' Shadows hides the base member of the same name, so which one runs depends on the type named in
  ''' the call. GetProperty returns Nothing for a name that matches no public property, so a renamed
  ''' property needs its string updated here.
  ''' </summary>
  Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
   Dim info As New PropertyInfoCollection()
   Dim theType As Type = GetType(SalesItemTransactions)
   info.Add(theType.GetProperty("SortOrder"))
   info.Add(theType.GetProperty("ReportType"))
   info.Add(theType.GetProperty("Entity"))
   info.Add(theType.GetProperty("SalesItemDept"))
   info.Add(theType.GetProperty("SalesItemReportDept"))
   info.Add(theType.GetProperty("Quantity"))
   info.Add(theType.GetProperty("GrossSales"))
   info.Add(theType.GetProperty("Discount"))
   info.Add(theType.GetProperty("NetSales"))
   info.Add(theType.GetProperty("ShowNetSales"))
   info.Add(theType.GetProperty("ShowGrossSales"))
   info.Add(theType.GetProperty("ShowQuantity"))
   info.Add(theType.GetProperty("ShowDiscount"))
   info.Add(theType.GetProperty("TotalSales"))
   Return info
  End Function

  ''' <summary>
  ''' Returns the same fourteen properties, in the same order as Items;
  ''' SalesItemTransactionsList.CreateReader passes this result to its reader.
  ''' </summary>
  Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
   Return PropertyInformation()
  End Function

#End Region

 End Class

End Namespace
