' A costing row identified by fiscal period, store and account, with an optional amount plus sort,
' month and inventory values. It can be filled from positional arguments, a DataRow or an
' IDictionary. Each property setter raises OnPropertyChanged only when the new value differs from
' the stored one, and also discards the cached Items dictionary, so the next read of Items is
' rebuilt from the current fields. PropertyInformation fixes the property order that
' CostingExportList.CreateReader hands to its reader.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Data

Namespace Welmera

''' <summary>
''' Serializable covers every field, including the _Items cache. Adding a property means adding a
''' field, a setter that clears _Items, and entries in each constructor, in Items and in
''' PropertyInformation.
''' </summary>
<Serializable()> _
Public Class CostingExport
    Inherits EntityBase

#Region "Properties"

    ''' <summary>
    ''' Backing fields are hidden from debugger variable windows, so only the properties show there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _FiscalPeriod As String
    Public Overridable Property FiscalPeriod() As String
        Get
            Return _FiscalPeriod
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so a change is one of three cases: old is Nothing
            ' and new is not, both are set and unequal, or new is Nothing and old is not. The
            ' first case short-circuits before Equals is called on a null field. String.Equals is
            ' ordinal and case-sensitive, so "q1" replacing "Q1" counts as a change.
            If _FiscalPeriod Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _FiscalPeriod.Equals(Value) OrElse Value Is Nothing AndAlso _FiscalPeriod IsNot Nothing) Then
                _FiscalPeriod = Value
                ' Dropping the cache keeps Items in step with the fields; without this, Items
                ' would keep returning values captured before the change.
                _Items = Nothing
                ' Raised after the field and the cache are updated, so a handler that reads the
                ' property or Items sees the new value.
                OnPropertyChanged("FiscalPeriod")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _RevenueCentre As String
    Public Overridable Property RevenueCentre() As String
        Get
            Return _RevenueCentre
        End Get
        Set(ByVal Value As String)
            ' Same null-aware comparison as FiscalPeriod; assigning Nothing to a field that is
            ' already Nothing does nothing.
            If _RevenueCentre Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _RevenueCentre.Equals(Value) OrElse Value Is Nothing AndAlso _RevenueCentre IsNot Nothing) Then
                _RevenueCentre = Value
                _Items = Nothing
                OnPropertyChanged("RevenueCentre")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _StoreNumber As String
    Public Overridable Property StoreNumber() As String
        Get
            Return _StoreNumber
        End Get
        Set(ByVal Value As String)
            If _StoreNumber Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _StoreNumber.Equals(Value) OrElse Value Is Nothing AndAlso _StoreNumber IsNot Nothing) Then
                _StoreNumber = Value
                _Items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _GlobalStoreNumber As String = String.Empty
    Public Overridable Property GlobalStoreNumber() As String
        Get
            Return _GlobalStoreNumber
        End Get
        Set(ByVal value As String)
            ' Because the field starts as String.Empty, assigning "" to a new instance raises no
            ' event, while assigning Nothing does.
            If _GlobalStoreNumber Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _GlobalStoreNumber.Equals(value) OrElse value Is Nothing AndAlso _GlobalStoreNumber IsNot Nothing) Then
                _GlobalStoreNumber = value
                _Items = Nothing
                OnPropertyChanged("GlobalStoreNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _City As String
    Public Overridable Property City() As String
        Get
            Return _City
        End Get
        Set(ByVal Value As String)
            If _City Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _City.Equals(Value) OrElse Value Is Nothing AndAlso _City IsNot Nothing) Then
                _City = Value
                _Items = Nothing
                OnPropertyChanged("City")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Ownership As String
    Public Overridable Property Ownership() As String
        Get
            Return _Ownership
        End Get
        Set(ByVal Value As String)
            If _Ownership Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _Ownership.Equals(Value) OrElse Value Is Nothing AndAlso _Ownership IsNot Nothing) Then
                _Ownership = Value
                _Items = Nothing
                OnPropertyChanged("Ownership")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _SubGroup As String
    Public Overridable Property SubGroup() As String
        Get
            Return _SubGroup
        End Get
        Set(ByVal Value As String)
            If _SubGroup Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _SubGroup.Equals(Value) OrElse Value Is Nothing AndAlso _SubGroup IsNot Nothing) Then
                _SubGroup = Value
                _Items = Nothing
                OnPropertyChanged("SubGroup")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Department As String
    Public Overridable Property Department() As String
        Get
            Return _Department
        End Get
        Set(ByVal Value As String)
            If _Department Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _Department.Equals(Value) OrElse Value Is Nothing AndAlso _Department IsNot Nothing) Then
                _Department = Value
                _Items = Nothing
                OnPropertyChanged("Department")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _AccountCode As String
    Public Overridable Property AccountCode() As String
        Get
            Return _AccountCode
        End Get
        Set(ByVal Value As String)
            If _AccountCode Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _AccountCode.Equals(Value) OrElse Value Is Nothing AndAlso _AccountCode IsNot Nothing) Then
                _AccountCode = Value
                _Items = Nothing
                OnPropertyChanged("AccountCode")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _AccountName As String
    Public Overridable Property AccountName() As String
        Get
            Return _AccountName
        End Get
        Set(ByVal Value As String)
            If _AccountName Is Nothing AndAlso Value IsNot Nothing OrElse (Value IsNot Nothing AndAlso Not _AccountName.Equals(Value) OrElse Value Is Nothing AndAlso _AccountName IsNot Nothing) Then
                _AccountName = Value
                _Items = Nothing
                OnPropertyChanged("AccountName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Amount As Nullable(Of Decimal)
    Public Overridable Property Amount() As Nullable(Of Decimal)
        Get
            Return _Amount
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            ' Boxing an empty Nullable yields Nothing, so clearing a set amount makes
            ' Decimal.Equals return False and counts as a change. Two empty values fail both
            ' branches. Decimal equality ignores scale, so replacing 1.0 with 1.00 raises no event
            ' and keeps the stored 1.0.
            If Not _Amount.HasValue AndAlso Value.HasValue OrElse _Amount.HasValue AndAlso Not _Amount.Value.Equals(CObj(Value)) Then
                _Amount = Value
                _Items = Nothing
                OnPropertyChanged("Amount")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _SortOrder As Integer
    Public Overridable Property SortOrder() As Integer
        Get
            Return _SortOrder
        End Get
        Set(ByVal Value As Integer)
            ' A boxed Integer is never Nothing, so only _SortOrder.Equals(Value) decides here:
            ' setting 3 over 3 is ignored, while 3 to 4 raises the event.
            If CObj(_SortOrder) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not _SortOrder.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_SortOrder) IsNot Nothing) Then
                _SortOrder = Value
                _Items = Nothing
                OnPropertyChanged("SortOrder")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _MonthNo As Integer
    Public Overridable Property MonthNo() As Integer
        Get
            Return _MonthNo
        End Get
        Set(ByVal Value As Integer)
            ' As with SortOrder, only Equals has effect. No range check is applied, so any Integer
            ' is stored as given.
            If CObj(_MonthNo) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not _MonthNo.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_MonthNo) IsNot Nothing) Then
                _MonthNo = Value
                _Items = Nothing
                OnPropertyChanged("MonthNo")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _IsInventory As Boolean
    Public Overridable Property IsInventory() As Boolean
        Get
            Return _IsInventory
        End Get
        Set(ByVal Value As Boolean)
            ' Only a real True/False flip passes this test, for the same boxing reason as
            ' SortOrder.
            If CObj(_IsInventory) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse (CObj(Value) IsNot Nothing AndAlso Not _IsInventory.Equals(Value) OrElse CObj(Value) Is Nothing AndAlso CObj(_IsInventory) IsNot Nothing) Then
                _IsInventory = Value
                _Items = Nothing
                OnPropertyChanged("IsInventory")
            End If
        End Set
    End Property

#End Region

    ' default constructor
    Public Sub New()
    End Sub

    ' initializing constructor
    Public Sub New(ByVal fiscalPeriod As String, ByVal revenueCentre As String, ByVal storeNumber As String, ByVal globalStoreNumber As String, ByVal city As String, ByVal ownership As String, ByVal subGroup As String, ByVal department As String, ByVal accountCode As String, ByVal accountName As String, ByVal amount As Nullable(Of Decimal), ByVal sortOrder As Integer, ByVal monthNo As Integer, ByVal isInventory As Boolean)
        ' Assigns fields directly rather than through the setters, so construction raises no
        ' OnPropertyChanged and leaves _Items as Nothing until its first read.
        _FiscalPeriod = fiscalPeriod
        _RevenueCentre = revenueCentre
        _StoreNumber = storeNumber
        _GlobalStoreNumber = globalStoreNumber
        _City = city
        _Ownership = ownership
        _SubGroup = subGroup
        _Department = department
        _AccountCode = accountCode
        _AccountName = accountName
        _Amount = amount
        _SortOrder = sortOrder
        _MonthNo = monthNo
        _IsInventory = isInventory
    End Sub

    ' DataRow constructor
    Public Sub New(ByVal row As DataRow)
        ' The third argument is the fallback handed to DataHelper for the column. Strings fall
        ' back to Nothing, except GlobalStoreNumber, which matches its String.Empty initializer.
        _FiscalPeriod = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalPeriod", Nothing)
        _RevenueCentre = DataHelper.TryGetValueFromRow(Of String)(row, "RevenueCentre", Nothing)
        _StoreNumber = DataHelper.TryGetValueFromRow(Of String)(row, "StoreNumber", Nothing)
        _GlobalStoreNumber = DataHelper.TryGetValueFromRow(Of String)(row, "GlobalStoreNumber", String.Empty)
        _City = DataHelper.TryGetValueFromRow(Of String)(row, "City", Nothing)
        _Ownership = DataHelper.TryGetValueFromRow(Of String)(row, "Ownership", Nothing)
        _SubGroup = DataHelper.TryGetValueFromRow(Of String)(row, "SubGroup", Nothing)
        _Department = DataHelper.TryGetValueFromRow(Of String)(row, "Department", Nothing)
        _AccountCode = DataHelper.TryGetValueFromRow(Of String)(row, "AccountCode", Nothing)
        _AccountName = DataHelper.TryGetValueFromRow(Of String)(row, "AccountName", Nothing)
        _Amount = DataHelper.TryGetValueFromRow(Of Nullable(Of Decimal))(row, "Amount", Nothing)
        ' Integer.MinValue is the fallback for both integer columns, the same value Empty assigns.
        _SortOrder = DataHelper.TryGetValueFromRow(Of Integer)(row, "SortOrder", Integer.MinValue)
        _MonthNo = DataHelper.TryGetValueFromRow(Of Integer)(row, "MonthNo", Integer.MinValue)
        _IsInventory = DataHelper.TryGetValueFromRow(Of Boolean)(row, "IsInventory", False)
    End Sub

    ' IDictionary constructor
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Here every string falls back to String.Empty rather than Nothing. The same missing name
        ' therefore yields "" from a dictionary but Nothing from a DataRow.
        _FiscalPeriod = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalPeriod", String.Empty)
        _RevenueCentre = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RevenueCentre", String.Empty)
        _StoreNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _GlobalStoreNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "GlobalStoreNumber", String.Empty)
        _City = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "City", String.Empty)
        _Ownership = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Ownership", String.Empty)
        _SubGroup = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SubGroup", String.Empty)
        _Department = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Department", String.Empty)
        _AccountCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountCode", String.Empty)
        _AccountName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AccountName", String.Empty)
        _Amount = DataHelper.TryGetValueFromDictionary(Of Nullable(Of Decimal))(dictionary, "Amount", Nothing)
        _SortOrder = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "SortOrder", Integer.MinValue)
        _MonthNo = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "MonthNo", Integer.MinValue)
        _IsInventory = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsInventory", False)
    End Sub


    ''' <summary>
    ''' A lazily built snapshot of the fields; every setter resets it to Nothing.
    ''' </summary>
    Private _Items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XML serialization, where it would duplicate
    ''' the properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once per change, so repeated reads between setter calls return the same
            ' dictionary object. Keys equal the property names, and a missing Amount appears as
            ' Nothing. Writing into the returned dictionary does not update the fields, and the
            ' next setter call discards those writes.
            If _Items Is Nothing Then
                _Items = New Dictionary(Of String, Object)
                _Items.Add("FiscalPeriod", _FiscalPeriod)
                _Items.Add("RevenueCentre", _RevenueCentre)
                _Items.Add("StoreNumber", _StoreNumber)
                _Items.Add("GlobalStoreNumber", _GlobalStoreNumber)
                _Items.Add("City", _City)
                _Items.Add("Ownership", _Ownership)
                _Items.Add("SubGroup", _SubGroup)
                _Items.Add("Department", _Department)
                _Items.Add("AccountCode", _AccountCode)
                _Items.Add("AccountName", _AccountName)
                _Items.Add("Amount", _Amount)
                _Items.Add("SortOrder", _SortOrder)
                _Items.Add("MonthNo", _MonthNo)
                _Items.Add("IsInventory", _IsInventory)
            End If
            Return _Items
        End Get
    End Property

    ''' <summary>
    ''' One instance for the whole type, created on the first read of Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _Empty As CostingExport
    Public Shared ReadOnly Property [Empty]() As CostingExport
        Get
            If _Empty Is Nothing Then
                ' Goes through the setters, so every value that differs from the field defaults
                ' raises OnPropertyChanged on this new instance. Amount and IsInventory already
                ' hold their targets and raise nothing.
                Dim emptyInstance As New CostingExport()
                With emptyInstance
                    .FiscalPeriod = String.Empty
                    .RevenueCentre = String.Empty
                    .StoreNumber = String.Empty
                    .GlobalStoreNumber = String.Empty
                    .City = String.Empty
                    .Ownership = String.Empty
                    .SubGroup = String.Empty
                    .Department = String.Empty
                    .AccountCode = String.Empty
                    .AccountName = String.Empty
                    .Amount = Nothing
                    .SortOrder = Integer.MinValue
                    .MonthNo = Integer.MinValue
                    .IsInventory = False
                End With
                ' Stored only after every property is set, so the shared field never holds a
                ' half-filled instance. Every later call returns this same object, so changing a
                ' property through it changes it for all callers.
                _Empty = emptyInstance
            End If
            Return _Empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name through reflection, in the fixed order that
    ''' CostingExportList.CreateReader passes on. Type.GetProperty returns Nothing for a name with
    ''' no matching public property, so these strings must be renamed along with the properties.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim piCol As New PropertyInfoCollection
        Dim t As Type = GetType(CostingExport)
        piCol.Add(t.GetProperty("FiscalPeriod"))
        piCol.Add(t.GetProperty("RevenueCentre"))
        piCol.Add(t.GetProperty("StoreNumber"))
        piCol.Add(t.GetProperty("GlobalStoreNumber"))
        piCol.Add(t.GetProperty("City"))
        piCol.Add(t.GetProperty("Ownership"))
        piCol.Add(t.GetProperty("SubGroup"))
        piCol.Add(t.GetProperty("Department"))
        piCol.Add(t.GetProperty("AccountCode"))
        piCol.Add(t.GetProperty("AccountName"))
        piCol.Add(t.GetProperty("Amount"))
        piCol.Add(t.GetProperty("SortOrder"))
        piCol.Add(t.GetProperty("MonthNo"))
        piCol.Add(t.GetProperty("IsInventory"))
        Return piCol
    End Function

    ''' <summary>
    ''' Builds a fresh collection on each call by delegating to PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

End Namespace
