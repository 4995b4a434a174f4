' Holds one row of a four-week sales report: four numbered net-sales figures, last-year and
' month-to-date sales, month-to-date and weekly customer counts with their last-year values, an
' entity name and a country. Instances are filled from a DataRow, a dictionary, another instance
' or explicit values. The row, dictionary and value constructors write fields directly, while the
' copy constructor goes through the setters. Each setter that sees a real change stores the value,
' drops the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt from the
' current fields on its next read. PropertyInformation lists the properties by reflection for the
' list's data reader, and Empty hands out one shared instance with every number at
' Decimal.MinValue.
Imports System.Data
Imports Brinofen.Common.Data.DataHelper
Imports RENVATEC.Utilities
Imports System.Collections.Generic

<Serializable()> Public Class FourWeekSalesReportBase
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Fields "

    ''' <summary>
    ''' The thirteen fields back the thirteen properties one to one. Every setter writes its field
    ''' and clears _items, and the Items getter reads all of them back.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales4 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales3 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales2 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSales1 As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesMonthToDate As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _netSalesMonthToDateLY As Decimal
    ''' <summary>
    ''' Customer counts are held as Decimal like the sales figures, so they take the same
    ''' Decimal.MinValue default in the DataRow and dictionary constructors and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _custCountMonthToDate As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _custCountMonthToDateLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _custCountWeekly As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _custCountWeeklyLY As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _country As String

    ''' <summary>
    ''' Shared by all instances and created lazily by Empty; it stays Nothing until Empty is first
    ''' read.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FourWeekSalesReportBase
    ''' <summary>
    ''' Cache behind Items. Nothing means it has not been built yet or a setter has invalidated it,
    ''' and the next read of Items rebuilds it from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Properties "

    Public Overridable Property NetSales4() As Decimal
        Get
            Return _netSales4
        End Get
        Set(ByVal value As Decimal)
            ' A boxed Decimal is never Nothing, so the Is Nothing clauses are always false and the
            ' test reduces to Not _netSales4.Equals(value). Decimal.Equals compares value and not
            ' scale, so setting 10.50 over 10.5 counts as no change and raises nothing.
            If (CObj(_netSales4) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSales4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSales4) Is Nothing) Then
                _netSales4 = value
                ' Clearing the cache keeps Items in step with the field; without it Items would go
                ' on returning the old value.
                _items = Nothing
                ' Raised only after the field and the cache are updated, so a handler that reads
                ' the property or Items sees the new value.
                OnPropertyChanged("NetSales4")
            End If
        End Set
    End Property

    Public Overridable Property NetSales3() As Decimal
        Get
            Return _netSales3
        End Get
        Set(ByVal value As Decimal)
            ' Same change test as NetSales4: only a Decimal of different value gets through.
            If (CObj(_netSales3) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSales3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSales3) Is Nothing) Then
                _netSales3 = value
                _items = Nothing
                OnPropertyChanged("NetSales3")
            End If
        End Set
    End Property

    Public Overridable Property NetSales2() As Decimal
        Get
            Return _netSales2
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_netSales2) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSales2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSales2) Is Nothing) Then
                _netSales2 = value
                _items = Nothing
                OnPropertyChanged("NetSales2")
            End If
        End Set
    End Property

    Public Overridable Property NetSales1() As Decimal
        Get
            Return _netSales1
        End Get
        Set(ByVal value As Decimal)
            ' As with the other numeric setters, assigning the value already held leaves _items
            ' intact and raises no event.
            If (CObj(_netSales1) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSales1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSales1) Is Nothing) Then
                _netSales1 = value
                _items = Nothing
                OnPropertyChanged("NetSales1")
            End If
        End Set
    End Property

    Public Overridable Property NetSalesLY() As Decimal
        Get
            Return _netSalesLY
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_netSalesLY) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSalesLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSalesLY) Is Nothing) Then
                _netSalesLY = value
                _items = Nothing
                OnPropertyChanged("NetSalesLY")
            End If
        End Set
    End Property

    Public Overridable Property NetSalesMonthToDate() As Decimal
        Get
            Return _netSalesMonthToDate
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_netSalesMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSalesMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSalesMonthToDate) Is Nothing) Then
                _netSalesMonthToDate = value
                _items = Nothing
                OnPropertyChanged("NetSalesMonthToDate")
            End If
        End Set
    End Property

    Public Overridable Property NetSalesMonthToDateLY() As Decimal
        Get
            Return _netSalesMonthToDateLY
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_netSalesMonthToDateLY) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _netSalesMonthToDateLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_netSalesMonthToDateLY) Is Nothing) Then
                _netSalesMonthToDateLY = value
                _items = Nothing
                OnPropertyChanged("NetSalesMonthToDateLY")
            End If
        End Set
    End Property

    Public Overridable Property CustCountMonthToDate() As Decimal
        Get
            Return _custCountMonthToDate
        End Get
        Set(ByVal value As Decimal)
            ' Customer counts use the same Decimal change test as the sales figures, so 12 and
            ' 12.0 are treated as equal.
            If (CObj(_custCountMonthToDate) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _custCountMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_custCountMonthToDate) Is Nothing) Then
                _custCountMonthToDate = value
                _items = Nothing
                OnPropertyChanged("CustCountMonthToDate")
            End If
        End Set
    End Property

    Public Overridable Property CustCountMonthToDateLY() As Decimal
        Get
            Return _custCountMonthToDateLY
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_custCountMonthToDateLY) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _custCountMonthToDateLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_custCountMonthToDateLY) Is Nothing) Then
                _custCountMonthToDateLY = value
                _items = Nothing
                OnPropertyChanged("CustCountMonthToDateLY")
            End If
        End Set
    End Property

    Public Overridable Property CustCountWeekly() As Decimal
        Get
            Return _custCountWeekly
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_custCountWeekly) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _custCountWeekly.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_custCountWeekly) Is Nothing) Then
                _custCountWeekly = value
                _items = Nothing
                OnPropertyChanged("CustCountWeekly")
            End If
        End Set
    End Property

    Public Overridable Property CustCountWeeklyLY() As Decimal
        Get
            Return _custCountWeeklyLY
        End Get
        Set(ByVal value As Decimal)
            If (CObj(_custCountWeeklyLY) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _custCountWeeklyLY.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_custCountWeeklyLY) Is Nothing) Then
                _custCountWeeklyLY = value
                _items = Nothing
                OnPropertyChanged("CustCountWeeklyLY")
            End If
        End Set
    End Property

    Public Overridable Property EntityName() As String
        Get
            Return _entityName
        End Get
        Set(ByVal value As String)
            ' The clauses are ordered so that _entityName.Equals is reached only when both sides
            ' are non-Nothing. Nothing to "A" passes the first clause, "A" to Nothing passes the
            ' third, and Nothing to Nothing passes none. String.Equals is ordinal and
            ' case-sensitive, so "Store" to "store" counts as a change.
            If (_entityName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _entityName.Equals(value)) OrElse (value Is Nothing AndAlso Not _entityName Is Nothing) Then
                _entityName = value
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property

    Public Overridable Property Country() As String
        Get
            Return _country
        End Get
        Set(ByVal value As String)
            ' Same null-aware, case-sensitive test as EntityName.
            If (_country Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso Not _country Is Nothing) Then
                _country = value
                _items = Nothing
                OnPropertyChanged("Country")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

#Region " Blank  "


    ''' <summary>
    ''' Leaves every number at 0 and both strings at Nothing. This differs from Empty, which holds
    ''' Decimal.MinValue and String.Empty.
    ''' </summary>
    Public Sub New()
    End Sub

#End Region

#Region " By Value "

    Public Sub New( _
        ByVal netSales4 As Decimal, _
        ByVal netSales3 As Decimal, _
        ByVal netSales2 As Decimal, _
        ByVal netSales1 As Decimal, _
        ByVal netSalesLY As Decimal, _
        ByVal netSalesMonthToDate As Decimal, _
        ByVal netSalesMonthToDateLY As Decimal, _
        ByVal custCountMonthToDate As Decimal, _
        ByVal custCountMonthToDateLY As Decimal, _
        ByVal custCountWeekly As Decimal, _
        ByVal custCountWeeklyLY As Decimal, _
        ByVal entityName As String, _
        ByVal country As String)

        ' Fields are assigned directly, so no OnPropertyChanged is raised. _items is still
        ' Nothing, so the first read of Items builds it from these values.
        _netSales4 = netSales4
        _netSales3 = netSales3
        _netSales2 = netSales2
        _netSales1 = netSales1
        _netSalesLY = netSalesLY
        _netSalesMonthToDate = netSalesMonthToDate
        _netSalesMonthToDateLY = netSalesMonthToDateLY
        _custCountMonthToDate = custCountMonthToDate
        _custCountMonthToDateLY = custCountMonthToDateLY
        _custCountWeekly = custCountWeekly
        _custCountWeeklyLY = custCountWeeklyLY
        _entityName = entityName
        _country = country
    End Sub

#End Region

#Region " By Source "

    Public Sub New(ByVal row As DataRow)
        ' Decimal.MinValue is passed as the default argument for each numeric column, the same
        ' value Empty uses for every number.
        _netSales4 = TryGetValueFromRow(row, "NetSales4", Decimal.MinValue)
        _netSales3 = TryGetValueFromRow(row, "NetSales3", Decimal.MinValue)
        _netSales2 = TryGetValueFromRow(row, "NetSales2", Decimal.MinValue)
        _netSales1 = TryGetValueFromRow(row, "NetSales1", Decimal.MinValue)
        _netSalesLY = TryGetValueFromRow(row, "NetSalesLY", Decimal.MinValue)
        _netSalesMonthToDate = TryGetValueFromRow(row, "NetSalesMonthToDate", Decimal.MinValue)
        _netSalesMonthToDateLY = TryGetValueFromRow(row, "NetSalesMonthToDateLY", Decimal.MinValue)
        _custCountMonthToDate = TryGetValueFromRow(row, "CustCountMonthToDate", Decimal.MinValue)
        _custCountMonthToDateLY = TryGetValueFromRow(row, "CustCountMonthToDateLY", Decimal.MinValue)
        _custCountWeekly = TryGetValueFromRow(row, "CustCountWeekly", Decimal.MinValue)
        _custCountWeeklyLY = TryGetValueFromRow(row, "CustCountWeeklyLY", Decimal.MinValue)
        ' Strings get Nothing as the default here, whereas the dictionary constructor passes
        ' String.Empty. A missing EntityName can therefore differ depending on whether the object
        ' was built from a row or from a dictionary.
        _entityName = TryGetValueFromRow(row, "EntityName", CStr(Nothing))
        _country = TryGetValueFromRow(row, "Country", CStr(Nothing))
    End Sub


    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys are the same strings that Items uses, so a dictionary keyed like Items lines up
        ' with every field.
        _netSales4 = TryGetValueFromDictionary(dictionary, "NetSales4", Decimal.MinValue)
        _netSales3 = TryGetValueFromDictionary(dictionary, "NetSales3", Decimal.MinValue)
        _netSales2 = TryGetValueFromDictionary(dictionary, "NetSales2", Decimal.MinValue)
        _netSales1 = TryGetValueFromDictionary(dictionary, "NetSales1", Decimal.MinValue)
        _netSalesLY = TryGetValueFromDictionary(dictionary, "NetSalesLY", Decimal.MinValue)
        _netSalesMonthToDate = TryGetValueFromDictionary(dictionary, "NetSalesMonthToDate", Decimal.MinValue)
        _netSalesMonthToDateLY = TryGetValueFromDictionary(dictionary, "NetSalesMonthToDateLY", Decimal.MinValue)
        _custCountMonthToDate = TryGetValueFromDictionary(dictionary, "CustCountMonthToDate", Decimal.MinValue)
        _custCountMonthToDateLY = TryGetValueFromDictionary(dictionary, "CustCountMonthToDateLY", Decimal.MinValue)
        _custCountWeekly = TryGetValueFromDictionary(dictionary, "CustCountWeekly", Decimal.MinValue)
        _custCountWeeklyLY = TryGetValueFromDictionary(dictionary, "CustCountWeeklyLY", Decimal.MinValue)
        _entityName = TryGetValueFromDictionary(dictionary, "EntityName", String.Empty)
        ' String.Empty is the default for both strings here, matching Empty rather than the
        ' DataRow constructor.
        _country = TryGetValueFromDictionary(dictionary, "Country", String.Empty)
    End Sub

    Public Sub New(ByVal source As BusinessObjects.FourWeekSalesReportBase)

        ' Values are copied through the setters rather than the fields. Each value that differs
        ' from the new instance's starting 0 or Nothing raises OnPropertyChanged; a source
        ' NetSales4 of 0 raises nothing for that property.
        NetSales4 = source.NetSales4
        NetSales3 = source.NetSales3
        NetSales2 = source.NetSales2
        NetSales1 = source.NetSales1
        NetSalesLY = source.NetSalesLY
        NetSalesMonthToDate = source.NetSalesMonthToDate
        NetSalesMonthToDateLY = source.NetSalesMonthToDateLY
        CustCountMonthToDate = source.CustCountMonthToDate
        CustCountMonthToDateLY = source.CustCountMonthToDateLY
        CustCountWeekly = source.CustCountWeekly
        CustCountWeeklyLY = source.CustCountWeeklyLY
        EntityName = source.EntityName
        Country = source.Country

    End Sub

#End Region

#End Region

#Region " Behavior "

    ''' <summary>
    ''' Excluded from XML serialization; the dictionary is derived from the fields and can be
    ''' rebuilt at any time.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt on the first read and after any setter has cleared the cache. Keys are the
            ' property names, and values are the current fields, with numbers boxed as Decimal.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("NetSales4", _netSales4)
                _items.Add("NetSales3", _netSales3)
                _items.Add("NetSales2", _netSales2)
                _items.Add("NetSales1", _netSales1)
                _items.Add("NetSalesLY", _netSalesLY)
                _items.Add("NetSalesMonthToDate", _netSalesMonthToDate)
                _items.Add("NetSalesMonthToDateLY", _netSalesMonthToDateLY)
                _items.Add("CustCountMonthToDate", _custCountMonthToDate)
                _items.Add("CustCountMonthToDateLY", _custCountMonthToDateLY)
                _items.Add("CustCountWeekly", _custCountWeekly)
                _items.Add("CustCountWeeklyLY", _custCountWeeklyLY)
                _items.Add("EntityName", _entityName)
                _items.Add("Country", _country)
            End If
            ' Callers receive the cached dictionary itself. A later property change replaces it
            ' with a new one and does not update a dictionary already handed out.
            Return _items
        End Get
    End Property

    Public Shared ReadOnly Property Empty() As FourWeekSalesReportBase
        Get
            ' Built once on the first read and then shared, so every caller receives the same
            ' object; setting one of its properties changes it for all of them.
            If _empty Is Nothing Then
                Dim emptyInstance As New FourWeekSalesReportBase
                With emptyInstance
                    ' Assigned through the setters. The new instance starts at 0 and Nothing, so
                    ' each assignment counts as a change and clears its cache.
                    .NetSales4 = Decimal.MinValue
                    .NetSales3 = Decimal.MinValue
                    .NetSales2 = Decimal.MinValue
                    .NetSales1 = Decimal.MinValue
                    .NetSalesLY = Decimal.MinValue
                    .NetSalesMonthToDate = Decimal.MinValue
                    .NetSalesMonthToDateLY = Decimal.MinValue
                    .CustCountMonthToDate = Decimal.MinValue
                    .CustCountMonthToDateLY = Decimal.MinValue
                    .CustCountWeekly = Decimal.MinValue
                    .CustCountWeeklyLY = Decimal.MinValue
                    .EntityName = String.Empty
                    .Country = String.Empty
                End With
                ' Stored only after every property is set, so _empty never refers to a partly
                ' filled instance.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' A new collection is built on each call, so callers may change it without affecting later
        ' calls.
        Dim properties As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(FourWeekSalesReportBase)

        ' GetProperty matches the exact public name and returns Nothing when nothing matches.
        ' Renaming a property without changing its string here would add Nothing to the
        ' collection. The order of these adds is the order of the collection.
        properties.Add(t.GetProperty("NetSales4"))
        properties.Add(t.GetProperty("NetSales3"))
        properties.Add(t.GetProperty("NetSales2"))
        properties.Add(t.GetProperty("NetSales1"))
        properties.Add(t.GetProperty("NetSalesLY"))
        properties.Add(t.GetProperty("NetSalesMonthToDate"))
        properties.Add(t.GetProperty("NetSalesMonthToDateLY"))
        properties.Add(t.GetProperty("CustCountMonthToDate"))
        properties.Add(t.GetProperty("CustCountMonthToDateLY"))
        properties.Add(t.GetProperty("CustCountWeekly"))
        properties.Add(t.GetProperty("CustCountWeeklyLY"))
        properties.Add(t.GetProperty("EntityName"))
        properties.Add(t.GetProperty("Country"))

        Return properties

    End Function

    ''' <summary>
    ''' The list's CreateReader passes this collection to its reader, so the properties listed in
    ''' PropertyInformation are the ones handed to that reader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Return all properties.
        Return PropertyInformation()
    End Function
#End Region

End Class
