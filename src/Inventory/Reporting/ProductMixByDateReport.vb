' Holds one row of a product mix report: an entity and item with its department and category, unit
' counts and sales amounts for each weekday, and a separate week figure for each. A row comes from
' explicit values, from the current row of an IDataReader, or from an IDictionary keyed by the
' same column names. Each property setter stores only a changed value, clears the cached Items map
' and raises a change notification, so the next Items read rebuilds the map from the fields. Empty
' supplies one shared blank row. PropertyInformation names the properties in a fixed order, and
' the list class uses that order to expose its rows through a data reader.
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Utility = RENVATEC.Utilities
Imports System.Collections
Imports System.Collections.Generic
Imports System.Linq
Imports System.Xml

#Region "Change Log"
' ===============================================================================
'
' Change Log:
'
' Date: 08/02/2022    Version: ProductMix By Date Report Revision
' MX-946 : Golf: Create Item Mix by Date Report
' ===============================================================================
#End Region

Namespace Inventory.Reporting

    ''' <summary>
    ''' One report row per instance; the property names double as the column and dictionary keys
    ''' read by the constructors and written by Items, so a rename has to change all of these
    ''' strings together.
    ''' </summary>
    <Serializable()> _
    Public Class ProductMixByDateReport : Inherits EntityBase

#Region " Member Variables "


        ''' <summary>
        ''' DebuggerBrowsable Never hides this backing field from debugger displays, leaving only
        ''' the public property visible; the same attribute is used on every field. Int64.MinValue
        ''' is the EntityId that Empty and both reading constructors fall back to.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityId As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entity As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemDept As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemSalesCategory As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mon_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tue_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _wed_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _thu_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fri_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sat_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sun_Units As Decimal
        ''' <summary>
        ''' Week_Units is held as its own value; nothing in this class adds up the daily unit fields
        ''' into it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _week_Units As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _mon_Sales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _tue_Sales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _wed_Sales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _thu_Sales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _fri_Sales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sat_Sales As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sun_Sales As Decimal
        ''' <summary>
        ''' As with Week_Units, Week_Sales is stored as given and is not computed from the daily
        ''' sales fields here.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _week_Sales As Decimal


#End Region

#Region " GETs/SETs "


    Public Overridable Property EntityId() As Int64
        Get
            Return _entityId
        End Get
        Set(ByVal value As Int64)
            ' Assigns only when the value differs, so setting the current value again raises no
            ' notification and keeps the cached Items map.
            If _entityId <> value OrElse (Not _entityId.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_entityId.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _entityId = value
                ' Items holds the values as they were when it was built, so clearing the cache
                ' here forces the next Items read to pick up the new value; every setter does
                ' this.
                _items = Nothing
                OnPropertyChanged("EntityId")
            End If
        End Set
    End Property

    Public Overridable Property Entity() As String
        Get
            Return _entity
        End Get
        Set(ByVal value As String)
            ' VB's string <> treats Nothing and "" as equal, so the two extra clauses catch a
            ' switch between Nothing and a string. For example, with _entity Nothing and value "",
            ' the first test is False and the third is True, so "" is stored and the change is
            ' raised.
            If _entity <> value OrElse (Not _entity Is Nothing AndAlso value Is Nothing) OrElse (_entity Is Nothing AndAlso Not value Is Nothing) Then
                _entity = value
                _items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property

    Public Overridable Property ItemDescription() As String
        Get
            Return _itemDescription
        End Get
        Set(ByVal value As String)
            If _itemDescription <> value OrElse (Not _itemDescription Is Nothing AndAlso value Is Nothing) OrElse (_itemDescription Is Nothing AndAlso Not value Is Nothing) Then
                _itemDescription = value
                _items = Nothing
                OnPropertyChanged("ItemDescription")
            End If
        End Set
    End Property

    Public Overridable Property SalesItemDept() As String
        Get
            Return _salesItemDept
        End Get
        Set(ByVal value As String)
            If _salesItemDept <> value OrElse (Not _salesItemDept Is Nothing AndAlso value Is Nothing) OrElse (_salesItemDept Is Nothing AndAlso Not value Is Nothing) Then
                _salesItemDept = value
                _items = Nothing
                OnPropertyChanged("SalesItemDept")
            End If
        End Set
    End Property

    Public Overridable Property ItemSalesCategory() As String
        Get
            Return _itemSalesCategory
        End Get
        Set(ByVal value As String)
            If _itemSalesCategory <> value OrElse (Not _itemSalesCategory Is Nothing AndAlso value Is Nothing) OrElse (_itemSalesCategory Is Nothing AndAlso Not value Is Nothing) Then
                _itemSalesCategory = value
                _items = Nothing
                OnPropertyChanged("ItemSalesCategory")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The unit and sales properties all follow the EntityId pattern: compare, store, clear the
    ''' Items cache, then notify with the property's own name.
    ''' </summary>
    Public Overridable Property Mon_Units() As Decimal
        Get
            Return _mon_Units
        End Get
        Set(ByVal value As Decimal)
            If _mon_Units <> value OrElse (Not _mon_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_mon_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _mon_Units = value
                _items = Nothing
                OnPropertyChanged("Mon_Units")
            End If
        End Set
    End Property

    Public Overridable Property Tue_Units() As Decimal
        Get
            Return _tue_Units
        End Get
        Set(ByVal value As Decimal)
            If _tue_Units <> value OrElse (Not _tue_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_tue_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _tue_Units = value
                _items = Nothing
                OnPropertyChanged("Tue_Units")
            End If
        End Set
    End Property

    Public Overridable Property Wed_Units() As Decimal
        Get
            Return _wed_Units
        End Get
        Set(ByVal value As Decimal)
            If _wed_Units <> value OrElse (Not _wed_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_wed_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _wed_Units = value
                _items = Nothing
                OnPropertyChanged("Wed_Units")
            End If
        End Set
    End Property

    Public Overridable Property Thu_Units() As Decimal
        Get
            Return _thu_Units
        End Get
        Set(ByVal value As Decimal)
            If _thu_Units <> value OrElse (Not _thu_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_thu_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _thu_Units = value
                _items = Nothing
                OnPropertyChanged("Thu_Units")
            End If
        End Set
    End Property

    Public Overridable Property Fri_Units() As Decimal
        Get
            Return _fri_Units
        End Get
        Set(ByVal value As Decimal)
            If _fri_Units <> value OrElse (Not _fri_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_fri_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _fri_Units = value
                _items = Nothing
                OnPropertyChanged("Fri_Units")
            End If
        End Set
    End Property

    Public Overridable Property Sat_Units() As Decimal
        Get
            Return _sat_Units
        End Get
        Set(ByVal value As Decimal)
            If _sat_Units <> value OrElse (Not _sat_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_sat_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _sat_Units = value
                _items = Nothing
                OnPropertyChanged("Sat_Units")
            End If
        End Set
    End Property

    Public Overridable Property Sun_Units() As Decimal
        Get
            Return _sun_Units
        End Get
        Set(ByVal value As Decimal)
            If _sun_Units <> value OrElse (Not _sun_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_sun_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _sun_Units = value
                _items = Nothing
                OnPropertyChanged("Sun_Units")
            End If
        End Set
    End Property

    Public Overridable Property Week_Units() As Decimal
        Get
            Return _week_Units
        End Get
        Set(ByVal value As Decimal)
            If _week_Units <> value OrElse (Not _week_Units.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_week_Units.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _week_Units = value
                _items = Nothing
                OnPropertyChanged("Week_Units")
            End If
        End Set
    End Property

    Public Overridable Property Mon_Sales() As Decimal
        Get
            Return _mon_Sales
        End Get
        Set(ByVal value As Decimal)
            If _mon_Sales <> value OrElse (Not _mon_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_mon_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _mon_Sales = value
                _items = Nothing
                OnPropertyChanged("Mon_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Tue_Sales() As Decimal
        Get
            Return _tue_Sales
        End Get
        Set(ByVal value As Decimal)
            If _tue_Sales <> value OrElse (Not _tue_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_tue_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _tue_Sales = value
                _items = Nothing
                OnPropertyChanged("Tue_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Wed_Sales() As Decimal
        Get
            Return _wed_Sales
        End Get
        Set(ByVal value As Decimal)
            If _wed_Sales <> value OrElse (Not _wed_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_wed_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _wed_Sales = value
                _items = Nothing
                OnPropertyChanged("Wed_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Thu_Sales() As Decimal
        Get
            Return _thu_Sales
        End Get
        Set(ByVal value As Decimal)
            If _thu_Sales <> value OrElse (Not _thu_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_thu_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _thu_Sales = value
                _items = Nothing
                OnPropertyChanged("Thu_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Fri_Sales() As Decimal
        Get
            Return _fri_Sales
        End Get
        Set(ByVal value As Decimal)
            If _fri_Sales <> value OrElse (Not _fri_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_fri_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _fri_Sales = value
                _items = Nothing
                OnPropertyChanged("Fri_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Sat_Sales() As Decimal
        Get
            Return _sat_Sales
        End Get
        Set(ByVal value As Decimal)
            If _sat_Sales <> value OrElse (Not _sat_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_sat_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _sat_Sales = value
                _items = Nothing
                OnPropertyChanged("Sat_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Sun_Sales() As Decimal
        Get
            Return _sun_Sales
        End Get
        Set(ByVal value As Decimal)
            If _sun_Sales <> value OrElse (Not _sun_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_sun_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _sun_Sales = value
                _items = Nothing
                OnPropertyChanged("Sun_Sales")
            End If
        End Set
    End Property

    Public Overridable Property Week_Sales() As Decimal
        Get
            Return _week_Sales
        End Get
        Set(ByVal value As Decimal)
            If _week_Sales <> value OrElse (Not _week_Sales.Equals(Nothing) AndAlso value.Equals(Nothing)) OrElse (_week_Sales.Equals(Nothing) AndAlso Not value.Equals(Nothing)) Then
                _week_Sales = value
                _items = Nothing
                OnPropertyChanged("Week_Sales")
            End If
        End Set
    End Property


#End Region

#Region " Constructor(s) "

    ''' <summary>
    ''' Leaves every field at its type default: 0 for numbers and Nothing for strings. EntityId is
    ''' therefore 0 here rather than the Int64.MinValue used by Empty.
    ''' </summary>
    Public Sub New()
    End Sub


    ''' <summary>
    ''' Assigns the fields directly instead of going through the setters, so no change notifications
    ''' are raised while the row is built.
    ''' </summary>
    Public Sub New(ByVal entityId As Int64, ByVal entity As String, ByVal itemDescription As String, ByVal salesItemDept As String, ByVal itemSalesCategory As String, ByVal mon_Units As Decimal, ByVal tue_Units As Decimal, ByVal wed_Units As Decimal, ByVal thu_Units As Decimal, ByVal fri_Units As Decimal, ByVal sat_Units As Decimal, ByVal sun_Units As Decimal, ByVal week_Units As Decimal, ByVal mon_Sales As Decimal, ByVal tue_Sales As Decimal, ByVal wed_Sales As Decimal, ByVal thu_Sales As Decimal, ByVal fri_Sales As Decimal, ByVal sat_Sales As Decimal, ByVal sun_Sales As Decimal, ByVal week_Sales As Decimal)

        _entityId = entityId

        _entity = entity

        _itemDescription = itemDescription

        _salesItemDept = salesItemDept

        _itemSalesCategory = itemSalesCategory

        _mon_Units = mon_Units

        _tue_Units = tue_Units

        _wed_Units = wed_Units

        _thu_Units = thu_Units

        _fri_Units = fri_Units

        _sat_Units = sat_Units

        _sun_Units = sun_Units

        _week_Units = week_Units

        _mon_Sales = mon_Sales

        _tue_Sales = tue_Sales

        _wed_Sales = wed_Sales

        _thu_Sales = thu_Sales

        _fri_Sales = fri_Sales

        _sat_Sales = sat_Sales

        _sun_Sales = sun_Sales

        _week_Sales = week_Sales

    End Sub

    ''' <summary>
    ''' Reading one row through this overload closes the reader afterwards, so it suits a single-row
    ''' result. For many rows, the list passes False instead.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Does not call reader.Read; the caller must already have the reader on the row to copy.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)


        ' The third argument is the fallback handed to DataHelper for the EntityId column.
        _entityId = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityId", Int64.MinValue)


        ' Strings from a reader fall back to Nothing, while the dictionary constructor falls back
        ' to String.Empty for Entity and ItemDescription. The two sources can therefore yield
        ' different blanks for the same missing column.
        _entity = DataHelper.TryGetValueFromReader(Of String)(reader, "Entity", Nothing)


        _itemDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemDescription", Nothing)


        _salesItemDept = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesItemDept", Nothing)


        _itemSalesCategory = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemSalesCategory", Nothing)


        ' Numeric columns fall back to 0, so a missing day and a day with no units look the same
        ' in the row.
        _mon_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Mon_Units", 0)


        _tue_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Tue_Units", 0)


        _wed_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Wed_Units", 0)


        _thu_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Thu_Units", 0)


        _fri_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Fri_Units", 0)


        _sat_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sat_Units", 0)


        _sun_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sun_Units", 0)


        _week_Units = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Week_Units", 0)


        _mon_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Mon_Sales", 0)


        _tue_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Tue_Sales", 0)


        _wed_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Wed_Sales", 0)


        _thu_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Thu_Sales", 0)


        _fri_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Fri_Sales", 0)


        _sat_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sat_Sales", 0)


        _sun_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Sun_Sales", 0)


        _week_Sales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Week_Sales", 0)


        ' Closes only after every column has been copied, because the row's values are no longer
        ' readable once the reader is closed.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Uses the same key names and numeric fallbacks as the reader constructor. Entity and
    ''' ItemDescription fall back to String.Empty, while SalesItemDept and ItemSalesCategory fall
    ''' back to Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        _entityId = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityId", Int64.MinValue)


        _entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)


        _itemDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemDescription", String.Empty)


        _salesItemDept = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesItemDept", Nothing)


        _itemSalesCategory = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemSalesCategory", Nothing)


        _mon_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Mon_Units", 0)


        _tue_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tue_Units", 0)


        _wed_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Wed_Units", 0)


        _thu_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Thu_Units", 0)


        _fri_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Fri_Units", 0)


        _sat_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sat_Units", 0)


        _sun_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sun_Units", 0)


        _week_Units = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Week_Units", 0)


        _mon_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Mon_Sales", 0)


        _tue_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Tue_Sales", 0)


        _wed_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Wed_Sales", 0)


        _thu_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Thu_Sales", 0)


        _fri_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Fri_Sales", 0)


        _sat_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sat_Sales", 0)


        _sun_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sun_Sales", 0)


        _week_Sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Week_Sales", 0)


    End Sub

#End Region

#Region " Method(s) "


    ''' <summary>
    ''' Lazy cache for Items; it is Nothing until first read and is reset to Nothing by every
    ''' setter.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' XmlIgnore keeps this derived map out of XML serialization, since every value in it already
    ''' comes from the properties.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Builds the map only on first use after construction or after a setter has cleared
            ' it. Later reads return the same Dictionary instance.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                ' Keys match the property and column names, and each is added once. Dictionary.Add
                ' throws on a repeated key, so a new entry needs a distinct name.
                _items.Add("EntityId", _entityId)

                _items.Add("Entity", _entity)

                _items.Add("ItemDescription", _itemDescription)

                _items.Add("SalesItemDept", _salesItemDept)

                _items.Add("ItemSalesCategory", _itemSalesCategory)

                _items.Add("Mon_Units", _mon_Units)

                _items.Add("Tue_Units", _tue_Units)

                _items.Add("Wed_Units", _wed_Units)

                _items.Add("Thu_Units", _thu_Units)

                _items.Add("Fri_Units", _fri_Units)

                _items.Add("Sat_Units", _sat_Units)

                _items.Add("Sun_Units", _sun_Units)

                _items.Add("Week_Units", _week_Units)

                _items.Add("Mon_Sales", _mon_Sales)

                _items.Add("Tue_Sales", _tue_Sales)

                _items.Add("Wed_Sales", _wed_Sales)

                _items.Add("Thu_Sales", _thu_Sales)

                _items.Add("Fri_Sales", _fri_Sales)

                _items.Add("Sat_Sales", _sat_Sales)

                _items.Add("Sun_Sales", _sun_Sales)

                _items.Add("Week_Sales", _week_Sales)

            End If
            ' The returned dictionary is the cache itself, so an edit made to it by a caller stays
            ' in place until a setter clears the cache.
            Return _items
        End Get
    End Property

#End Region

#Region " EMPTY "
   

    ''' <summary>
    ''' Backing store for Empty; it is created on first access and then reused.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As ProductMixByDateReport
    ''' <summary>
    ''' Returns the same shared instance on every call, so a change made through its setters is seen
    ''' by every later caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty As ProductMixByDateReport
        Get
            ' Builds the blank row once, through the setters, and caches it.
            If _empty Is Nothing Then
                Dim emptyInstance As New ProductMixByDateReport

                With emptyInstance
                    ' Int64.MinValue is the same EntityId fallback used by the reader and
                    ' dictionary constructors.
                    .EntityId = Int64.MinValue
                    ' The field starts as Nothing, so setting String.Empty passes the setter's
                    ' null-to-string clause, stores "" and raises a notification.
                    .Entity = String.Empty
                    .ItemDescription = String.Empty
                    ' Both category fields are already Nothing, so these assignments change
                    ' nothing and raise no notification. The same holds for the zero assignments
                    ' below, since the Decimal fields already start at 0.
                    .SalesItemDept = Nothing
                    .ItemSalesCategory = Nothing
                    .Mon_Units = 0
                    .Tue_Units = 0
                    .Wed_Units = 0
                    .Thu_Units = 0
                    .Fri_Units = 0
                    .Sat_Units = 0
                    .Sun_Units = 0
                    .Week_Units = 0
                    .Mon_Sales = 0
                    .Tue_Sales = 0
                    .Wed_Sales = 0
                    .Thu_Sales = 0
                    .Fri_Sales = 0
                    .Sat_Sales = 0
                    .Sun_Sales = 0
                    .Week_Sales = 0

                End With
                ' The instance is stored only after it is fully filled, so no reader of _empty
                ' sees a half-built row.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

#Region " Property Info "

    ''' <summary>
    ''' Lists the properties in the order used for report columns. Type.GetProperty returns Nothing
    ''' for a name that matches no public property, so a renamed property leaves a Nothing entry
    ''' here unless this list is updated too.
    ''' </summary>
    Public Shared Function PropertyInformation() As Utility.PropertyInfoCollection
        Dim result As New Utility.PropertyInfoCollection
        Dim type As Type = GetType(ProductMixByDateReport)

        result.Add(type.GetProperty("EntityId"))
        result.Add(type.GetProperty("Entity"))
        result.Add(type.GetProperty("ItemDescription"))
        result.Add(type.GetProperty("SalesItemDept"))
        result.Add(type.GetProperty("ItemSalesCategory"))
        result.Add(type.GetProperty("Mon_Units"))
        result.Add(type.GetProperty("Tue_Units"))
        result.Add(type.GetProperty("Wed_Units"))
        result.Add(type.GetProperty("Thu_Units"))
        result.Add(type.GetProperty("Fri_Units"))
        result.Add(type.GetProperty("Sat_Units"))
        result.Add(type.GetProperty("Sun_Units"))
        result.Add(type.GetProperty("Week_Units"))
        result.Add(type.GetProperty("Mon_Sales"))
        result.Add(type.GetProperty("Tue_Sales"))
        result.Add(type.GetProperty("Wed_Sales"))
        result.Add(type.GetProperty("Thu_Sales"))
        result.Add(type.GetProperty("Fri_Sales"))
        result.Add(type.GetProperty("Sat_Sales"))
        result.Add(type.GetProperty("Sun_Sales"))
        result.Add(type.GetProperty("Week_Sales"))

        ' A new collection is built on every call, so callers may change the result without
        ' affecting one another.
        Return result
    End Function

#End Region

#Region " ReaderProperty Info "

    ''' <summary>
    ''' Reader columns are exactly the PropertyInformation set and order; changing that function
    ''' changes what CreateReader exposes.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As Utility.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Ordered collection of report rows, filled from a data reader or from another sequence, and able
''' to expose itself as a data reader.
''' </summary>
<Serializable()> _
Public Class ProductMixByDateReportList : Inherits List(Of ProductMixByDateReport)

#Region " Constructor(s) "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Copies the rows of the sequence into this list; the row objects themselves are shared with
    ''' the source, not duplicated.
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of ProductMixByDateReport))
        MyBase.New(collection)
    End Sub

    ''' <summary>
    ''' Closes the reader once all rows have been read, and also when reading fails partway.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row from the reader's current position until Read returns False; an
    ''' empty result yields an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            While reader.Read()
                ' Passes False so the row constructor leaves the reader open for the next Read
                ' call.
                MyBase.Add(New ProductMixByDateReport(reader, False))
            End While
        Finally
            ' Runs even when a row fails to load. The IsClosed check avoids closing a reader that
            ' is already closed, and closing happens only when closeAfterRead asks for it.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try

    End Sub

#End Region

#Region " Method(s) "


    ''' <summary>
    ''' Returns a new list holding the same row references typed as EntityBase; adding to or
    ''' removing from either list later does not affect the other.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list together with the ReaderPropertyInformation columns in an
    ''' MxBusinessObjectDataReader, so the rows can be passed on as an IDataReader-style source in
    ''' that property order.
    ''' </summary>
    Public Function CreateReader() As Utility.MxBusinessObjectDataReader(Of ProductMixByDateReport)
        Return New Utility.MxBusinessObjectDataReader(Of ProductMixByDateReport)(Me, ProductMixByDateReport.ReaderPropertyInformation)
    End Function

#End Region

End Class

End Namespace
