' Defines a recipe-usage row entity and a list of such rows. An ItemRecipeUsage is filled from a
' data reader row, a dictionary, explicit values or another instance. Each property setter stores
' only a changed value, drops the cached Items dictionary and raises a change notification. Items
' rebuilds that name-to-value dictionary on demand, and PropertyInformation lists the same nine
' properties for reflection. ItemRecipeUsageList reads every remaining row of a reader into new
' entities, copies itself item by item, and can expose its contents again as a data reader.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

''' <summary>
''' Nine fields mirror nine column names, and those names appear as literals in the reader,
''' dictionary, Items and PropertyInformation members, so a renamed or added column must be changed
''' in all of them.
''' </summary>
<Serializable()> Public Class ItemRecipeUsage
    Inherits EntityBase

    Sub New()

    End Sub
    ''' <summary>
    ''' Assigns the fields directly rather than through the properties, so no change notification is
    ''' raised and the Items cache, still Nothing on a new instance, is built on first access.
    ''' </summary>
    Sub New(itemCode As String, description As String, salesItemId As Long, qtySold As Decimal, portion As Decimal, totalUsage As Decimal, inventoryUnit As String, reportedInUsage As Decimal, reportingUomName As String)
        _itemCode = itemCode
        _description = description
        _salesItemId = salesItemId
        _qtySold = qtySold
        _portion = portion
        _totalUsage = totalUsage
        _inventoryUnit = inventoryUnit
        _reportedInUsage = reportedInUsage
        _reportingUomName = reportingUomName
    End Sub
    ''' <summary>
    ''' Closes the reader after one row is copied, which suits a single-row query; use the
    ''' two-argument form when more rows follow.
    ''' </summary>
    Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Reads the current row only, so the caller must already have called Read. Missing string
    ''' columns fall back to Nothing here, whereas the dictionary constructor falls back to
    ''' String.Empty, so the two paths can give different values for the same absent field.
    ''' SalesItemId falls back to Long.MinValue, the value Empty also uses.
    ''' </summary>
    Sub New(reader As IDataReader, closeAfterRead As Boolean)
        _itemCode = DataHelper.TryGetValueFromReader(reader, "ItemCode", CType(Nothing, String))
        _description = DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
        _salesItemId = DataHelper.TryGetValueFromReader(reader, "SalesItemId", Long.MinValue)
        _qtySold = DataHelper.TryGetValueFromReader(reader, "QtySold", Decimal.Zero)
        _portion = DataHelper.TryGetValueFromReader(reader, "Portion", Decimal.Zero)
        _totalUsage = DataHelper.TryGetValueFromReader(reader, "TotalUsage", Decimal.Zero)
        _inventoryUnit = DataHelper.TryGetValueFromReader(reader, "InventoryUnit", CType(Nothing, String))
        _reportedInUsage = DataHelper.TryGetValueFromReader(reader, "ReportedInUsage", Decimal.Zero)
        _reportingUomName = DataHelper.TryGetValueFromReader(reader, "ReportingUomName", CType(Nothing, String))

        ' ItemRecipeUsageList passes False here because it keeps reading further rows from the
        ' same reader.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub
    ''' <summary>
    ''' Each key is the property name; Of Long and Of Decimal fix the requested type for the numeric
    ''' fields, while the string fields take theirs from the String.Empty defaults.
    ''' </summary>
    Sub New(dictionary As IDictionary)
        _itemCode = DataHelper.TryGetValueFromDictionary(dictionary, "ItemCode", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _salesItemId = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemId", Long.MinValue)
        _qtySold = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "QtySold", Decimal.Zero)
        _portion = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Portion", Decimal.Zero)
        _totalUsage = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TotalUsage", Decimal.Zero)
        _inventoryUnit = DataHelper.TryGetValueFromDictionary(dictionary, "InventoryUnit", String.Empty)
        _reportedInUsage = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "ReportedInUsage", Decimal.Zero)
        _reportingUomName = DataHelper.TryGetValueFromDictionary(dictionary, "ReportingUomName", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the property setters, so each value that differs from a fresh instance raises
    ''' OnPropertyChanged: a source QtySold of 0 matches the initial zero and raises nothing, while
    ''' a non-empty ItemCode does.
    ''' </summary>
    Sub New(source As ItemRecipeUsage)
        ItemCode = source.ItemCode
        Description = source.Description
        SalesItemId = source.SalesItemId
        QtySold = source.QtySold
        Portion = source.Portion
        TotalUsage = source.TotalUsage
        InventoryUnit = source.InventoryUnit
        ReportedInUsage = source.ReportedInUsage
        ReportingUomName = source.ReportingUomName
    End Sub

    Private _itemCode As String
    Public Overridable Property ItemCode As String
        Get
            Return _itemCode
        End Get
        Set(value As String)
            ' The three clauses cover Nothing to a value, a value to a different value, and a
            ' value to Nothing; the middle clause is only reached with _itemCode set, so Equals
            ' never runs on Nothing. String.Equals is ordinal and case-sensitive, so a change of
            ' case counts as a change.
            If _itemCode Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                _itemCode = value
                ' Clearing the cache before the notification means handlers that read Items get a
                ' dictionary rebuilt from the new value.
                _items = Nothing
                OnPropertyChanged("ItemCode")
            End If
        End Set
    End Property
    Private _description As String
    Public Overridable Property Description As String
        Get
            Return _description
        End Get
        Set(value As String)
            If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property
    Private _salesItemId As Long
    Public Overridable Property SalesItemId As Long
        Get
            Return _salesItemId
        End Get
        Set(value As Long)
            ' A boxed Long is never Nothing, so only the Equals clause decides: setting 5 over 5
            ' does nothing, while setting 6 stores it, clears Items and notifies.
            If CObj(_salesItemId) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemId) IsNot Nothing) Then
                _salesItemId = value
                _items = Nothing
                OnPropertyChanged("SalesItemId")
            End If
        End Set
    End Property
    Private _qtySold As Decimal = Decimal.Zero
    Public Overridable Property QtySold As Decimal
        Get
            Return _qtySold
        End Get
        Set(value As Decimal)
            ' Decimal.Equals compares numeric value, so 1.0 and 1.00 count as equal; assigning one
            ' over the other raises nothing and keeps the old scale.
            If CObj(_qtySold) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _qtySold.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_qtySold) IsNot Nothing) Then
                _qtySold = value
                _items = Nothing
                OnPropertyChanged("QtySold")
            End If
        End Set
    End Property
    Private _portion As Decimal = Decimal.Zero
    Public Overridable Property Portion As Decimal
        Get
            Return _portion
        End Get
        Set(value As Decimal)
            If CObj(_portion) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _portion.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_portion) IsNot Nothing) Then
                _portion = value
                _items = Nothing
                OnPropertyChanged("Portion")
            End If
        End Set
    End Property
    Private _totalUsage As Decimal = Decimal.Zero
    Public Overridable Property TotalUsage As Decimal
        Get
            Return _totalUsage
        End Get
        Set(value As Decimal)
            If CObj(_totalUsage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _totalUsage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalUsage) IsNot Nothing) Then
                _totalUsage = value
                _items = Nothing
                OnPropertyChanged("TotalUsage")
            End If
        End Set
    End Property
    Private _inventoryUnit As String
    Public Overridable Property InventoryUnit As String
        Get
            Return _inventoryUnit
        End Get
        Set(value As String)
            If _inventoryUnit Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _inventoryUnit.Equals(value)) OrElse (value Is Nothing AndAlso _inventoryUnit IsNot Nothing) Then
                _inventoryUnit = value
                _items = Nothing
                OnPropertyChanged("InventoryUnit")
            End If
        End Set
    End Property
    Private _reportedInUsage As Decimal = Decimal.Zero
    Public Overridable Property ReportedInUsage As Decimal
        Get
            Return _reportedInUsage
        End Get
        Set(value As Decimal)
            If CObj(_reportedInUsage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _reportedInUsage.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_reportedInUsage) IsNot Nothing) Then
                _reportedInUsage = value
                _items = Nothing
                OnPropertyChanged("ReportedInUsage")
            End If
        End Set
    End Property
    Private _reportingUomName As String
    Public Overridable Property ReportingUomName As String
        Get
            Return _reportingUomName
        End Get
        Set(value As String)
            If _reportingUomName Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _reportingUomName.Equals(value)) OrElse (value Is Nothing AndAlso _reportingUomName IsNot Nothing) Then
                _reportingUomName = value
                _items = Nothing
                OnPropertyChanged("ReportingUomName")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Lazily built snapshot of the nine field values keyed by property name; Nothing means not
    ''' built yet or invalidated by a setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it, so repeated reads return the same
            ' dictionary instance holding values boxed at build time.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemCode", _itemCode)
                _items.Add("Description", _description)
                _items.Add("SalesItemId", _salesItemId)
                _items.Add("QtySold", _qtySold)
                _items.Add("Portion", _portion)
                _items.Add("TotalUsage", _totalUsage)
                _items.Add("InventoryUnit", _inventoryUnit)
                _items.Add("ReportedInUsage", _reportedInUsage)
                _items.Add("ReportingUomName", _reportingUomName)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' One shared instance per application domain, created on first use.
    ''' </summary>
    Private Shared _empty As ItemRecipeUsage
    Public Shared ReadOnly Property Empty As ItemRecipeUsage
        Get
            ' The instance is returned by reference, so changing a property on it changes what
            ' every later caller of Empty sees.
            If _empty Is Nothing Then
                Dim emptyInstance As New ItemRecipeUsage()
                With emptyInstance
                    .ItemCode = String.Empty
                    .Description = String.Empty
                    ' A fresh instance starts at 0, so this assignment is a real change and raises
                    ' a notification; the Decimal.Zero assignments below match the initial values
                    ' and raise none.
                    .SalesItemId = Long.MinValue
                    .QtySold = Decimal.Zero
                    .Portion = Decimal.Zero
                    .TotalUsage = Decimal.Zero
                    .InventoryUnit = String.Empty
                    .ReportedInUsage = Decimal.Zero
                    .ReportingUomName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Order matches the Items dictionary. GetProperty returns Nothing for a name with no public
    ''' property, so a misspelled name would pass Nothing to Add.
    ''' </summary>
    Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim collection As New PropertyInfoCollection()
        With GetType(ItemRecipeUsage)
            collection.Add(.GetProperty("ItemCode"))
            collection.Add(.GetProperty("Description"))
            collection.Add(.GetProperty("SalesItemId"))
            collection.Add(.GetProperty("QtySold"))
            collection.Add(.GetProperty("Portion"))
            collection.Add(.GetProperty("TotalUsage"))
            collection.Add(.GetProperty("InventoryUnit"))
            collection.Add(.GetProperty("ReportedInUsage"))
            collection.Add(.GetProperty("ReportingUomName"))
        End With
        Return collection
    End Function
    ''' <summary>
    ''' Builds a fresh collection on every call; CreateReader on the list uses this set.
    ''' </summary>
    Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
End Class

''' <summary>
''' Holds entities read in sequence and gives them back as a base-typed list, a data reader or an
''' item-by-item copy.
''' </summary>
<Serializable()> Public Class ItemRecipeUsageList
    Inherits List(Of ItemRecipeUsage)

    Sub New()

    End Sub
    Sub New(reader As IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Creates one entity per row until Read returns False, so a reader with no rows yields an
    ''' empty list.
    ''' </summary>
    Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Try
            While reader.Read()
                ' False keeps each entity constructor from closing the reader before the next row.
                Add(New ItemRecipeUsage(reader, False))
            End While
        Finally
            ' The Finally block runs even if an entity constructor throws, so the reader is still
            ' closed when closeAfterRead is set; the IsClosed test skips a reader already closed.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' ToArray copies references, so the base list holds the same entity objects as this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function
    ''' <summary>
    ''' Exposes this list as a data reader over the properties returned by
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of ItemRecipeUsage)
        Return New MxBusinessObjectDataReader(Of ItemRecipeUsage)(Me, ItemRecipeUsage.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Each element is rebuilt through the copy constructor, so editing an item in the copy leaves
    ''' the items of this list unchanged.
    ''' </summary>
    Public Function Copy() As ItemRecipeUsageList
        Dim newList As New ItemRecipeUsageList()
        For Each b As ItemRecipeUsage In Me
            newList.Add(New ItemRecipeUsage(b))
        Next
        Return newList
    End Function
End Class
