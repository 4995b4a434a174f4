' Holds one record of ten values (nine strings and one Double total) as an MxBusinessObject, and
' exposes them as a name-to-value dictionary through Items. An instance can be built from explicit
' arguments, from the current row of an IDataReader, from an IDictionary keyed by the same names
' Items uses, or by copying another instance. Every setter discards the cached Items dictionary so
' it is rebuilt from the current fields on next read. Empty supplies one shared placeholder
' instance. The list class reads a whole result set row by row, then closes the reader.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities


<Serializable()> _
Public Class AccountExportWeeklyStocktake
    Inherits MxBusinessObject
#Region "Properties"
    ''' <summary>
    ''' Each setter in this region stores the value and sets _items to Nothing, so the next Items
    ''' read rebuilds it; a dictionary obtained before the change keeps the old values.
    ''' </summary>
    Private _eCompanyNumber As String
    Public Property eCompanyNumber() As String
        Get
            Return _eCompanyNumber
        End Get
        Set(ByVal value As String)
            _eCompanyNumber = value
            _items = Nothing
        End Set
    End Property
    Private _eCountryCode As String
    Public Property eCountryCode() As String
        Get
            Return _eCountryCode
        End Get
        Set(ByVal value As String)
            _eCountryCode = value
            _items = Nothing
        End Set
    End Property
    Private _eBrandID As String
    Public Property eBrandID() As String
        Get
            Return _eBrandID
        End Get
        Set(ByVal value As String)
            _eBrandID = value
            _items = Nothing
        End Set
    End Property
    Private _eCostCenter As String
    Public Property eCostCenter() As String
        Get
            Return _eCostCenter
        End Get
        Set(ByVal value As String)
            _eCostCenter = value
            _items = Nothing
        End Set
    End Property
    Private _eStateCode As String
    Public Property eStateCode() As String
        Get
            Return _eStateCode
        End Get
        Set(ByVal value As String)
            _eStateCode = value
            _items = Nothing
        End Set
    End Property
    Private _glStockMovementAccountName As String
    Public Property glStockMovementAccountName() As String
        Get
            Return _glStockMovementAccountName
        End Get
        Set(ByVal value As String)
            _glStockMovementAccountName = value
            _items = Nothing
        End Set
    End Property
    Private _glStockMovementAccountNumber As String
    Public Property glStockMovementAccountNumber() As String
        Get
            Return _glStockMovementAccountNumber
        End Get
        Set(ByVal value As String)
            _glStockMovementAccountNumber = value
            _items = Nothing
        End Set
    End Property
    Private _glInventoryAccountName As String
    Public Property glInventoryAccountName() As String
        Get
            Return _glInventoryAccountName
        End Get
        Set(ByVal value As String)
            _glInventoryAccountName = value
            _items = Nothing
        End Set
    End Property
    Private _glInventoryAccountNumber As String
    Public Property glInventoryAccountNumber() As String
        Get
            Return _glInventoryAccountNumber
        End Get
        Set(ByVal value As String)
            _glInventoryAccountNumber = value
            _items = Nothing
        End Set
    End Property
    ''' <summary>
    ''' Double.MinValue is the default for this total in the reader and dictionary constructors and
    ''' the value Empty holds, so it marks "no total" rather than a real amount.
    ''' </summary>
    Private _totalAdjustedStockValue As Double
    Public Property TotalAdjustedStockValue() As Double
        Get
            Return _totalAdjustedStockValue
        End Get
        Set(ByVal value As Double)
            _totalAdjustedStockValue = value
            _items = Nothing
        End Set
    End Property
#End Region
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub

    ''' <summary>
    ''' Assigns backing fields directly rather than through setters; no Items cache exists yet at
    ''' construction, so there is nothing to clear.
    ''' </summary>
    Public Sub New(ByVal eCompanyNumber As String, ByVal eCountryCode As String, ByVal eBrandID As String, ByVal eCostCenter As String, ByVal eStateCode As String, ByVal glStockMovementAccountName As String, ByVal glStockMovementAccountNumber As String, ByVal glInventoryAccountName As String, ByVal glInventoryAccountNumber As String, ByVal totalAdjustedStockValue As Double)
        _eCompanyNumber = eCompanyNumber
        _eCountryCode = eCountryCode
        _eBrandID = eBrandID
        _eCostCenter = eCostCenter
        _eStateCode = eStateCode
        _glStockMovementAccountName = glStockMovementAccountName
        _glStockMovementAccountNumber = glStockMovementAccountNumber
        _glInventoryAccountName = glInventoryAccountName
        _glInventoryAccountNumber = glInventoryAccountNumber
        _totalAdjustedStockValue = totalAdjustedStockValue
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is currently positioned on, so the caller must already have
    ''' called Read. With closeAfterRead left True the reader is closed after this one row, which is
    ''' why the list class passes False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' No type argument is given, so the helper's type is inferred from the third argument;
        ' CType(Nothing, String) makes it String rather than Object.
        _eCompanyNumber = MxDataUtility.TryGetValueFromReader(reader, "eCompanyNumber", CType(Nothing, String))
        _eCountryCode = MxDataUtility.TryGetValueFromReader(reader, "eCountryCode", CType(Nothing, String))
        _eBrandID = MxDataUtility.TryGetValueFromReader(reader, "eBrandID", CType(Nothing, String))
        _eCostCenter = MxDataUtility.TryGetValueFromReader(reader, "eCostCenter", CType(Nothing, String))
        _eStateCode = MxDataUtility.TryGetValueFromReader(reader, "eStateCode", CType(Nothing, String))
        _glStockMovementAccountName = MxDataUtility.TryGetValueFromReader(reader, "glStockMovementAccountName", CType(Nothing, String))
        _glStockMovementAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "glStockMovementAccountNumber", CType(Nothing, String))
        _glInventoryAccountName = MxDataUtility.TryGetValueFromReader(reader, "glInventoryAccountName", CType(Nothing, String))
        _glInventoryAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "glInventoryAccountNumber", CType(Nothing, String))
        _totalAdjustedStockValue = MxDataUtility.TryGetValueFromReader(reader, "TotalAdjustedStockValue", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Text defaults here are String.Empty, while the reader constructor uses Nothing. The keys
    ''' match those Items produces, so an Items dictionary can be passed back in to rebuild an equal
    ''' object.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _eCompanyNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "eCompanyNumber", String.Empty)
        _eCountryCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "eCountryCode", String.Empty)
        _eBrandID = MxDataUtility.TryGetValueFromDictionary(dictionary, "eBrandID", String.Empty)
        _eCostCenter = MxDataUtility.TryGetValueFromDictionary(dictionary, "eCostCenter", String.Empty)
        _eStateCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "eStateCode", String.Empty)
        _glStockMovementAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "glStockMovementAccountName", String.Empty)
        _glStockMovementAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "glStockMovementAccountNumber", String.Empty)
        _glInventoryAccountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "glInventoryAccountName", String.Empty)
        _glInventoryAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "glInventoryAccountNumber", String.Empty)
        _totalAdjustedStockValue = MxDataUtility.TryGetValueFromDictionary(dictionary, "TotalAdjustedStockValue", Double.MinValue)
    End Sub

    ''' <summary>
    ''' Copies through the public setters, each of which clears _items (already Nothing here). A
    ''' Nothing source raises NullReferenceException on the first property read.
    ''' </summary>
    Public Sub New(ByVal source As AccountExportWeeklyStocktake)
        Me.eCompanyNumber = source.eCompanyNumber
        Me.eCountryCode = source.eCountryCode
        Me.eBrandID = source.eBrandID
        Me.eCostCenter = source.eCostCenter
        Me.eStateCode = source.eStateCode
        Me.glStockMovementAccountName = source.glStockMovementAccountName
        Me.glStockMovementAccountNumber = source.glStockMovementAccountNumber
        Me.glInventoryAccountName = source.glInventoryAccountName
        Me.glInventoryAccountNumber = source.glInventoryAccountNumber
        Me.TotalAdjustedStockValue = source.TotalAdjustedStockValue
    End Sub

#End Region
#Region "Items"
    ''' <summary>
    ''' Lazily built cache behind Items; Nothing means it must be rebuilt.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' This property returns a dictionary of Property Name versus Property Value for the business object.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Callers receive this same instance until a setter clears it, so entries they change
            ' persist in the cache. The values are boxed when the dictionary is built, so editing
            ' the dictionary never alters the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("eCompanyNumber", _eCompanyNumber)
                _items.Add("eCountryCode", _eCountryCode)
                _items.Add("eBrandID", _eBrandID)
                _items.Add("eCostCenter", _eCostCenter)
                _items.Add("eStateCode", _eStateCode)
                _items.Add("glStockMovementAccountName", _glStockMovementAccountName)
                _items.Add("glStockMovementAccountNumber", _glStockMovementAccountNumber)
                _items.Add("glInventoryAccountName", _glInventoryAccountName)
                _items.Add("glInventoryAccountNumber", _glInventoryAccountNumber)
                _items.Add("TotalAdjustedStockValue", _totalAdjustedStockValue)
            End If
            Return _items
        End Get
    End Property
#End Region
#Region "Empty"
    ''' <summary>
    ''' Created on first access and then shared by every caller. It is mutable, so setting a
    ''' property on it changes what all later Empty readers see.
    ''' </summary>
    Private Shared _empty As AccountExportWeeklyStocktake
    Public Shared ReadOnly Property Empty() As AccountExportWeeklyStocktake
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New AccountExportWeeklyStocktake
                With emptyInstance
                    .eCompanyNumber = String.Empty
                    .eCountryCode = String.Empty
                    .eBrandID = String.Empty
                    .eCostCenter = String.Empty
                    .eStateCode = String.Empty
                    .glStockMovementAccountName = String.Empty
                    .glStockMovementAccountNumber = String.Empty
                    .glInventoryAccountName = String.Empty
                    .glInventoryAccountNumber = String.Empty
                    .TotalAdjustedStockValue = Double.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
End Class

<Serializable()> _
Public Class AccountExportWeeklyStocktakeList
    Inherits List(Of AccountExportWeeklyStocktake)
#Region "Constructors"
    Public Sub New()
        ' do nothing
    End Sub
    ''' <summary>
    ''' Passing False keeps the reader open for the next Read; with True, the first row would close
    ''' it. A result with zero rows leaves the list empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While reader.Read
            Me.Add(New AccountExportWeeklyStocktake(reader, False))
        Loop
        ' Closes the reader after the last row unless something already closed it.
        If Not reader.IsClosed Then reader.Close()
    End Sub
#End Region
#Region "ToBusinessObjectList"
    ''' <summary>
    ''' Builds a new list holding the same element references, typed as MxBusinessObject. Adding to
    ''' or removing from the result leaves this list unchanged, but edits to the elements show in
    ''' both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region
End Class
