' Holds one record of per-entity, per-period sales quantities and food, combo and drink totals,
' filled from explicit values, a DataRow, an IDataReader, an IDictionary or another instance.
' Constructors write the backing fields directly, while later changes go through the setters,
' which assign only on a real change, drop the cached Items dictionary and call OnPropertyChanged
' with the property name. Items lazily rebuilds a name-to-value dictionary from the fields, and
' PropertyInformation lists the same eleven properties in the same order for the
' MxBusinessObjectDataReader that DrinksIncidenceList.CreateReader builds. Empty lazily provides
' one shared instance filled with MinValue and String.Empty sentinels.
Imports RENVATEC.Utilities
<Serializable()> _
Public Class DrinksIncidence
    Inherits Global.Brinofen.Common.Domain.EntityBase

#Region " Private Fields "
    ''' <summary>
    ''' Within this class the backing fields are written only by the constructors and the setters;
    ''' constructor writes raise no change notification.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _financialYear As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _periodNum As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _pOSName As String
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemQuantity As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _appliedQuantity As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalFoods As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalCombos As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _totalDrinks As Double
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _drinksOnOwn As Double
#End Region

#Region " Public Properties "
    Public Overridable Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal Value As Long)
            ' CObj boxes the Long, so every Is Nothing test here is false and the condition
            ' reduces to Not _entityID.Equals(Value): setting 42 over 42 does nothing, while
            ' setting 43 over 42 assigns, clears the cache and notifies.
            If CObj(_entityID) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _entityID.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing Then
                _entityID = Value
                ' Clearing _items forces the next read of Items to rebuild from the fields;
                ' without this, Items would keep returning the old EntityID.
                _items = Nothing
                ' Called after the assignment, so a handler that reads EntityID already sees the
                ' new value.
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    Public Overridable Property FinancialYear() As String
        Get
            Return _financialYear
        End Get
        Set(ByVal Value As String)
            ' Three cases count as a change: Nothing to text, text to different text, and text to
            ' Nothing; Nothing to Nothing does nothing. The first clause catches a Nothing old
            ' value before the second calls Equals on it, and String.Equals is ordinal and
            ' case-sensitive, so "abc" to "ABC" notifies.
            If _financialYear Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _financialYear.Equals(Value) OrElse Value Is Nothing AndAlso Not _financialYear Is Nothing Then
                _financialYear = Value
                _items = Nothing
                OnPropertyChanged("FinancialYear")
            End If
        End Set
    End Property

    Public Overridable Property PeriodNum() As String
        Get
            Return _periodNum
        End Get
        Set(ByVal Value As String)
            If _periodNum Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _periodNum.Equals(Value) OrElse Value Is Nothing AndAlso Not _periodNum Is Nothing Then
                _periodNum = Value
                _items = Nothing
                OnPropertyChanged("PeriodNum")
            End If
        End Set
    End Property

    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal Value As String)
            If _entityName Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _entityName.Equals(Value) OrElse Value Is Nothing AndAlso Not _entityName Is Nothing Then
                _entityName = Value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property

    Public Overridable Property POSName() As String
        Get
            Return _pOSName
        End Get
        Set(ByVal Value As String)
            If _pOSName Is Nothing AndAlso Not Value Is Nothing OrElse Not Value Is Nothing AndAlso Not _pOSName.Equals(Value) OrElse Value Is Nothing AndAlso Not _pOSName Is Nothing Then
                _pOSName = Value
                _items = Nothing
                OnPropertyChanged("POSName")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemQuantity() As Double
        Get
            Return _salesItemQuantity
        End Get
        Set(ByVal Value As Double)
            ' As with EntityID, the boxed Double is never Nothing, so Double.Equals alone decides;
            ' it treats NaN as equal to NaN and 0.0 as equal to -0.0, so writing either of those
            ' pairs over the other raises no notification.
            If CObj(_salesItemQuantity) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _salesItemQuantity.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_salesItemQuantity) Is Nothing Then
                _salesItemQuantity = Value
                _items = Nothing
                OnPropertyChanged("SalesItemQuantity")
            End If
        End Set
    End Property

    Public Overridable Property AppliedQuantity() As Double
        Get
            Return _appliedQuantity
        End Get
        Set(ByVal Value As Double)
            If CObj(_appliedQuantity) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _appliedQuantity.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_appliedQuantity) Is Nothing Then
                _appliedQuantity = Value
                _items = Nothing
                OnPropertyChanged("AppliedQuantity")
            End If
        End Set
    End Property

    Public Overridable Property TotalFoods() As Double
        Get
            Return _totalFoods
        End Get
        Set(ByVal Value As Double)
            If CObj(_totalFoods) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _totalFoods.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_totalFoods) Is Nothing Then
                _totalFoods = Value
                _items = Nothing
                OnPropertyChanged("TotalFoods")
            End If
        End Set
    End Property

    Public Overridable Property TotalCombos() As Double
        Get
            Return _totalCombos
        End Get
        Set(ByVal Value As Double)
            If CObj(_totalCombos) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _totalCombos.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_totalCombos) Is Nothing Then
                _totalCombos = Value
                _items = Nothing
                OnPropertyChanged("TotalCombos")
            End If
        End Set
    End Property

    Public Overridable Property TotalDrinks() As Double
        Get
            Return _totalDrinks
        End Get
        Set(ByVal Value As Double)
            If CObj(_totalDrinks) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _totalDrinks.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_totalDrinks) Is Nothing Then
                _totalDrinks = Value
                _items = Nothing
                OnPropertyChanged("TotalDrinks")
            End If
        End Set
    End Property

    Public Overridable Property DrinksOnOwn() As Double
        Get
            Return _drinksOnOwn
        End Get
        Set(ByVal Value As Double)
            If CObj(_drinksOnOwn) Is Nothing AndAlso Not CObj(Value) Is Nothing OrElse Not CObj(Value) Is Nothing AndAlso Not _drinksOnOwn.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso Not CObj(_drinksOnOwn) Is Nothing Then
                _drinksOnOwn = Value
                _items = Nothing
                OnPropertyChanged("DrinksOnOwn")
            End If
        End Set
    End Property
#End Region

#Region " Constructors "
    ''' <summary>
    ''' Leaves every field at its type default, 0 for numbers and Nothing for text, not at the
    ''' MinValue sentinels used by Empty and the loading constructors.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Stores each argument as given straight into its field, bypassing the setters, so no
    ''' OnPropertyChanged call happens and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal financialYear As String, ByVal periodNum As String, ByVal entityName As String, ByVal pOSName As String, ByVal salesItemQuantity As Double, ByVal appliedQuantity As Double, ByVal totalFoods As Double, ByVal totalCombos As Double, ByVal totalDrinks As Double, ByVal drinksOnOwn As Double)
        MyBase.New()
        _entityID = entityID
        _financialYear = financialYear
        _periodNum = periodNum
        _entityName = entityName
        _pOSName = pOSName
        _salesItemQuantity = salesItemQuantity
        _appliedQuantity = appliedQuantity
        _totalFoods = totalFoods
        _totalCombos = totalCombos
        _totalDrinks = totalDrinks
        _drinksOnOwn = drinksOnOwn
    End Sub

	  ''' <summary>
	  ''' Looks up each column by name; the third argument of every call is the default handed to
	  ''' MxDataUtility: Long.MinValue or Double.MinValue for numbers and Nothing for text, the same
	  ''' defaults the reader constructor passes.
	  ''' </summary>
	  Public Sub New(ByVal row As System.Data.DataRow)
		  MyBase.New()
		  _entityID = MxDataUtility.TryGetValueFromRow(row, "EntityID", Long.MinValue)
		  _financialYear = MxDataUtility.TryGetValueFromRow(row, "FinancialYear", CType(Nothing, String))
		  _periodNum = MxDataUtility.TryGetValueFromRow(row, "PeriodNum", CType(Nothing, String))
		  _entityName = MxDataUtility.TryGetValueFromRow(row, "EntityName", CType(Nothing, String))
		  _pOSName = MxDataUtility.TryGetValueFromRow(row, "POSName", CType(Nothing, String))
		  _salesItemQuantity = MxDataUtility.TryGetValueFromRow(row, "SalesItemQuantity", Double.MinValue)
		  _appliedQuantity = MxDataUtility.TryGetValueFromRow(row, "AppliedQuantity", Double.MinValue)
		  _totalFoods = MxDataUtility.TryGetValueFromRow(row, "TotalFoods", Double.MinValue)
		  _totalCombos = MxDataUtility.TryGetValueFromRow(row, "TotalCombos", Double.MinValue)
		  _totalDrinks = MxDataUtility.TryGetValueFromRow(row, "TotalDrinks", Double.MinValue)
		  _drinksOnOwn = MxDataUtility.TryGetValueFromRow(row, "DrinksOnOwn", Double.MinValue)
	  End Sub


    ''' <summary>
    ''' Closes the reader after taking its current record; DrinksIncidenceList calls the
    ''' two-argument form with False instead, so it can keep reading.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Takes values from the reader's current record only and never calls Read, so the caller must
    ''' already have advanced the reader onto a row.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Long.MinValue)
        _financialYear = MxDataUtility.TryGetValueFromReader(reader, "FinancialYear", CType(Nothing, String))
        _periodNum = MxDataUtility.TryGetValueFromReader(reader, "PeriodNum", CType(Nothing, String))
        _entityName = MxDataUtility.TryGetValueFromReader(reader, "EntityName", CType(Nothing, String))
        _pOSName = MxDataUtility.TryGetValueFromReader(reader, "POSName", CType(Nothing, String))
        _salesItemQuantity = MxDataUtility.TryGetValueFromReader(reader, "SalesItemQuantity", Double.MinValue)
        _appliedQuantity = MxDataUtility.TryGetValueFromReader(reader, "AppliedQuantity", Double.MinValue)
        _totalFoods = MxDataUtility.TryGetValueFromReader(reader, "TotalFoods", Double.MinValue)
        _totalCombos = MxDataUtility.TryGetValueFromReader(reader, "TotalCombos", Double.MinValue)
        _totalDrinks = MxDataUtility.TryGetValueFromReader(reader, "TotalDrinks", Double.MinValue)
        _drinksOnOwn = MxDataUtility.TryGetValueFromReader(reader, "DrinksOnOwn", Double.MinValue)
        ' With False the reader stays open and positioned, which a caller looping over many rows
        ' needs.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The text defaults passed here are String.Empty rather than Nothing as in the row and reader
    ''' constructors, matching Empty's text fields; the numeric defaults are the same MinValue
    ''' sentinels.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Long.MinValue)
        _financialYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FinancialYear", String.Empty)
        _periodNum = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNum", String.Empty)
        _entityName = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityName", String.Empty)
        _pOSName = MxDataUtility.TryGetValueFromDictionary(dictionary, "POSName", String.Empty)
        _salesItemQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "SalesItemQuantity", Double.MinValue)
        _appliedQuantity = MxDataUtility.TryGetValueFromDictionary(dictionary, "AppliedQuantity", Double.MinValue)
        _totalFoods = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalFoods", Double.MinValue)
        _totalCombos = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalCombos", Double.MinValue)
        _totalDrinks = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalDrinks", Double.MinValue)
        _drinksOnOwn = MxDataUtility.TryGetValueFromDictionary(dictionary, "DrinksOnOwn", Double.MinValue)
    End Sub
	  ' Copy Constructor
	  Public Sub New (ByVal source As DrinksIncidence)
		  ' Copies through the setters rather than the fields: each value that differs from the
		  ' new instance's default (0 or Nothing) is assigned and raises OnPropertyChanged, while
		  ' an equal one, such as a TotalFoods of 0, is skipped and leaves the same value anyway.
		  ' A Nothing source throws NullReferenceException on this first read.
		  ' DrinksIncidenceList.Copy relies on this constructor.
		  Me.EntityID = source.EntityID
		  Me.FinancialYear = source.FinancialYear
		  Me.PeriodNum = source.PeriodNum
		  Me.EntityName = source.EntityName
		  Me.POSName = source.POSName
		  Me.SalesItemQuantity = source.SalesItemQuantity
		  Me.AppliedQuantity = source.AppliedQuantity
		  Me.TotalFoods = source.TotalFoods
		  Me.TotalCombos = source.TotalCombos
		  Me.TotalDrinks = source.TotalDrinks
		  Me.DrinksOnOwn = source.DrinksOnOwn
	  End Sub
#End Region

#Region " Property Shortcuts "
    ''' <summary>
    ''' Cached snapshot behind Items; each setter sets it to Nothing on a real change so stale
    ''' values are never returned from a fresh read.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read after construction or after any setter change. Keys equal
            ' the property names, and the Long and Double values are boxed copies, so editing the
            ' returned dictionary leaves the fields untouched, and a caller holding an earlier
            ' dictionary does not see later changes.
            If _items Is Nothing Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("FinancialYear", _financialYear)
                _items.Add("PeriodNum", _periodNum)
                _items.Add("EntityName", _entityName)
                _items.Add("POSName", _pOSName)
                _items.Add("SalesItemQuantity", _salesItemQuantity)
                _items.Add("AppliedQuantity", _appliedQuantity)
                _items.Add("TotalFoods", _totalFoods)
                _items.Add("TotalCombos", _totalCombos)
                _items.Add("TotalDrinks", _totalDrinks)
                _items.Add("DrinksOnOwn", _drinksOnOwn)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Empty Instance "
    ''' <summary>
    ''' Shared instance behind Empty, created on its first access and then returned to every caller.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsable(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As DrinksIncidence
    Public Shared ReadOnly Property Empty() As DrinksIncidence
        Get
            If _empty Is Nothing Then
                ' Filled in a local and stored in _empty only after every sentinel is set.
                Dim emptyInstance As New DrinksIncidence()
                With emptyInstance
                    ' These assignments go through the setters: Long.MinValue and Double.MinValue
                    ' differ from the default 0, and String.Empty differs from Nothing, so each
                    ' one takes effect and calls OnPropertyChanged.
                    .EntityID = Long.MinValue
                    .FinancialYear = String.Empty
                    .PeriodNum = String.Empty
                    .EntityName = String.Empty
                    .POSName = String.Empty
                    .SalesItemQuantity = Double.MinValue
                    .AppliedQuantity = Double.MinValue
                    .TotalFoods = Double.MinValue
                    .TotalCombos = Double.MinValue
                    .TotalDrinks = Double.MinValue
                    .DrinksOnOwn = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " Property information "
    ''' <summary>
    ''' Builds a new collection on every call by looking up each property by name through
    ''' reflection, in declaration order; Type.GetProperty returns Nothing for a name that does not
    ''' exist, so renaming a property requires renaming its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim returnValue As New PropertyInfoCollection()
        With GetType(DrinksIncidence)
            returnValue.Add(.GetProperty("EntityID"))
            returnValue.Add(.GetProperty("FinancialYear"))
            returnValue.Add(.GetProperty("PeriodNum"))
            returnValue.Add(.GetProperty("EntityName"))
            returnValue.Add(.GetProperty("POSName"))
            returnValue.Add(.GetProperty("SalesItemQuantity"))
            returnValue.Add(.GetProperty("AppliedQuantity"))
            returnValue.Add(.GetProperty("TotalFoods"))
            returnValue.Add(.GetProperty("TotalCombos"))
            returnValue.Add(.GetProperty("TotalDrinks"))
            returnValue.Add(.GetProperty("DrinksOnOwn"))
        End With
        Return returnValue
    End Function

    ''' <summary>
    ''' The reader's column set is exactly PropertyInformation; DrinksIncidenceList.CreateReader
    ''' passes it to MxBusinessObjectDataReader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return DrinksIncidence.PropertyInformation()
    End Function
#End Region

End Class
