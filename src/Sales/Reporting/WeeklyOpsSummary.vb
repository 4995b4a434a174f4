' Holds one trading day's sales, labour and cash figures as a serializable entity, and provides
' two containers for many of them. The entity's fields are filled either by the full-argument
' constructor or by column name from a DataRow, IDataReader or IDictionary, with each missing
' value falling back to a per-field default. Any property setter that sees a real change clears
' the cached name/value dictionary that Items rebuilds on demand, then calls OnPropertyChanged.
' WeeklyOpsSummaryList keeps summaries in read order, while WeeklyOpsSummaryCollection indexes
' them by TradingDay and so holds at most one summary per date. Both containers can expose
' themselves as a data reader through the shared property list.
#Region " Option Statements "

Option Strict On
Option Explicit On 
Option Infer Off

#End Region

#Region " Imports "

Imports System.Collections.ObjectModel
Imports Brinofen.Common.Data

Imports System.Messaging
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Exceptions
Imports Brinofen.Common.Domain


#End Region 'Imports

Namespace Sales.Reporting

#Region " WeeklyOpsSummary Class "

    ''' <summary>
    ''' Items, Empty, PropertyInformation and every constructor each list the same thirteen fields,
    ''' so adding or renaming a field means updating all of those places together.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyOpsSummary
        Inherits EntityBase


#Region " Private Fields "

        ''Holds a collection of property name and value pairs.
        Private _items As Dictionary(Of String, Object)

#End Region 'Private Fields

#Region " Public Properties "

        Private _entityID As Int64 = 0
        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                ' Only a real change clears the Items cache and notifies listeners, so assigning
                ' the current value again leaves the cached dictionary and any listeners
                ' untouched. Every setter below follows this pattern.
                If _entityID <> value Then
                    _entityID = value
                    ' Dropping _items makes the next Items read rebuild the dictionary with the
                    ' new value; without this, Items would keep returning the old EntityID.
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Private _tradingDay As Date
        Public Overridable Property TradingDay() As Date
            Get
                Return _tradingDay
            End Get
            Set(ByVal value As Date)
                If _tradingDay <> value Then
                    _tradingDay = value
                    _items = Nothing
                    OnPropertyChanged("TradingDay")
                End If
            End Set
        End Property

        Private _budget As Decimal = Decimal.Zero
        Public Overridable Property Budget() As Decimal
            Get
                Return _budget
            End Get
            Set(ByVal value As Decimal)
                If _budget <> value Then
                    _budget = value
                    _items = Nothing
                    OnPropertyChanged("Budget")
                End If
            End Set
        End Property

        Private _netSales As Decimal = Decimal.Zero
        Public Overridable Property NetSales() As Decimal
            Get
                Return _netSales
            End Get
            Set(ByVal value As Decimal)
                If _netSales <> value Then
                    _netSales = value
                    _items = Nothing
                    OnPropertyChanged("NetSales")
                End If
            End Set
        End Property

        Private _staffMeals As Decimal = Decimal.Zero
        Public Overridable Property StaffMeals() As Decimal
            Get
                Return _staffMeals
            End Get
            Set(ByVal value As Decimal)
                If _staffMeals <> value Then
                    _staffMeals = value
                    _items = Nothing
                    OnPropertyChanged("StaffMeals")
                End If
            End Set
        End Property

        Private _promoMeals As Decimal = Decimal.Zero
        Public Overridable Property PromoMeals() As Decimal
            Get
                Return _promoMeals
            End Get
            Set(ByVal value As Decimal)
                If _promoMeals <> value Then
                    _promoMeals = value
                    _items = Nothing
                    OnPropertyChanged("PromoMeals")
                End If
            End Set
        End Property

        Private _customerCount As Int32 = 0
        Public Overridable Property CustomerCount() As Int32
            Get
                Return _customerCount
            End Get
            Set(ByVal value As Int32)
                If _customerCount <> value Then
                    _customerCount = value
                    _items = Nothing
                    OnPropertyChanged("CustomerCount")
                End If
            End Set
        End Property

        Private _waste As Decimal = Decimal.Zero
        Public Overridable Property Waste() As Decimal
            Get
                Return _waste
            End Get
            Set(ByVal value As Decimal)
                If _waste <> value Then
                    _waste = value
                    _items = Nothing
                    OnPropertyChanged("Waste")
                End If
            End Set
        End Property

        Private _rosteredHours As Double = 0
        Public Overridable Property RosteredHours() As Double
            Get
                Return _rosteredHours
            End Get
            Set(ByVal value As Double)
                ' Double.Equals is used instead of <> because it treats NaN as equal to NaN.
                ' Setting NaN twice therefore fires once, whereas NaN <> NaN is True and would
                ' clear the cache and notify on every assignment.
                If Not _rosteredHours.Equals(value) Then
                    _rosteredHours = value
                    _items = Nothing
                    OnPropertyChanged("RosteredHours")
                End If
            End Set
        End Property

        Private _actualHours As Double = 0
        Public Overridable Property ActualHours() As Double
            Get
                Return _actualHours
            End Get
            Set(ByVal value As Double)
                If Not _actualHours.Equals(value) Then
                    _actualHours = value
                    _items = Nothing
                    OnPropertyChanged("ActualHours")
                End If
            End Set
        End Property

        Private _directLabour As Double = 0
        Public Overridable Property DirectLabour() As Double
            Get
                Return _directLabour
            End Get
            Set(ByVal value As Double)
                If Not _directLabour.Equals(value) Then
                    _directLabour = value
                    _items = Nothing
                    OnPropertyChanged("DirectLabour")
                End If
            End Set
        End Property

        Private _registerType As String
        Public Overridable Property RegisterType() As String
            Get
                Return _registerType
            End Get
            Set(ByVal value As String)
                ' A change is one of three cases: Nothing to a string, one string to a different
                ' one, or a string to Nothing. Equals is reached only when the first test fails
                ' and value is not Nothing, so _registerType cannot be Nothing there. For example,
                ' Nothing to "A" passes the first test, "A" to "B" the second, "A" to Nothing the
                ' third, and Nothing to Nothing none. The comparison is case-sensitive, so "a" to
                ' "A" counts as a change.
                If (_registerType Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _registerType.Equals(value)) OrElse (value Is Nothing AndAlso _registerType IsNot Nothing) Then
                    _registerType = value
                    _items = Nothing
                    OnPropertyChanged("RegisterType")
                End If
            End Set
        End Property

        Private _cashOverShort As Double = 0
        Public Overridable Property CashOverShort() As Double
            Get
                Return _cashOverShort
            End Get
            Set(ByVal value As Double)
                If Not _cashOverShort.Equals(value) Then
                    _cashOverShort = value
                    _items = Nothing
                    OnPropertyChanged("CashOverShort")
                End If
            End Set
        End Property

#End Region 'Public Properties

#Region " Constructors "

        ''' <summary>
        ''' Leaves every field at its declared default: zeros, Nothing for RegisterType, and the
        ''' default Date for TradingDay rather than MxConstants.DATETIME_NULL as Empty uses.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New( _
              ByVal entityID As Int64, _
              ByVal tradingDay As Date, _
              ByVal budget As Decimal, _
              ByVal netSales As Decimal, _
              ByVal staffMeals As Decimal, _
              ByVal promoMeals As Decimal, _
              ByVal customerCount As Int32, _
              ByVal waste As Decimal, _
              ByVal rosteredHours As Double, _
              ByVal actualHours As Double, _
              ByVal directLabour As Double, _
              ByVal registerType As String, _
              ByVal cashOverShort As Double)

            ' Writes the backing fields directly, so no change notice is raised, and the Items
            ' cache, still Nothing, is built on its first read.
            Me._entityID = entityID
            Me._tradingDay = tradingDay
            Me._budget = budget
            Me._netSales = netSales
            Me._staffMeals = staffMeals
            Me._promoMeals = promoMeals
            Me._customerCount = customerCount
            Me._waste = waste
            Me._rosteredHours = rosteredHours
            Me._actualHours = actualHours
            Me._directLabour = directLabour
            Me._registerType = registerType
            Me._cashOverShort = cashOverShort

        End Sub
        Public Sub New(ByVal row As DataRow)
            ' Each column is read by name through DataHelper, with the last argument as the
            ' fallback value; TradingDay falls back to MxConstants.DATETIME_NULL and RegisterType
            ' to Nothing.
            Me._entityID = DataHelper.TryGetValueFromRow(Of Int64)(row, "EntityID", 0)
            Me._tradingDay = DataHelper.TryGetValueFromRow(Of Date)(row, "TradingDay", MxConstants.DATETIME_NULL)
            Me._budget = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Budget", Decimal.Zero)
            Me._netSales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "NetSales", Decimal.Zero)
            Me._staffMeals = DataHelper.TryGetValueFromRow(Of Decimal)(row, "StaffMeals", Decimal.Zero)
            Me._promoMeals = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PromoMeals", Decimal.Zero)
            Me._customerCount = DataHelper.TryGetValueFromRow(Of Int32)(row, "CustomerCount", 0)
            Me._waste = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Waste", Decimal.Zero)
            Me._rosteredHours = DataHelper.TryGetValueFromRow(Of Double)(row, "RosteredHours", 0)
            Me._actualHours = DataHelper.TryGetValueFromRow(Of Double)(row, "ActualHours", 0)
            Me._directLabour = DataHelper.TryGetValueFromRow(Of Double)(row, "DirectLabour", 0)
            Me._registerType = DataHelper.TryGetValueFromRow(Of String)(row, "RegisterType", Nothing)
            Me._cashOverShort = DataHelper.TryGetValueFromRow(Of Double)(row, "CashOverShort", 0)

        End Sub
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader once this row's values are taken; the containers pass False
            ' instead because they go on to read further rows.
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads only the reader's current row, so Read must already have returned True; with
        ''' closeAfterRead False the reader stays open for the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", 0)
            Me._tradingDay = DataHelper.TryGetValueFromReader(Of Date)(reader, "TradingDay", MxConstants.DATETIME_NULL)
            Me._budget = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Budget", Decimal.Zero)
            Me._netSales = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "NetSales", Decimal.Zero)
            Me._staffMeals = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "StaffMeals", Decimal.Zero)
            Me._promoMeals = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "PromoMeals", Decimal.Zero)
            Me._customerCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "CustomerCount", 0)
            Me._waste = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "Waste", Decimal.Zero)
            Me._rosteredHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "RosteredHours", 0)
            Me._actualHours = DataHelper.TryGetValueFromReader(Of Double)(reader, "ActualHours", 0)
            Me._directLabour = DataHelper.TryGetValueFromReader(Of Double)(reader, "DirectLabour", 0)
            Me._registerType = DataHelper.TryGetValueFromReader(Of String)(reader, "RegisterType", Nothing)
            Me._cashOverShort = DataHelper.TryGetValueFromReader(Of Double)(reader, "CashOverShort", 0)
            If closeAfterRead Then reader.Close()
        End Sub
        Public Sub New(ByVal dictionary As IDictionary)
            Me._entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", 0)
            Me._tradingDay = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "TradingDay", MxConstants.DATETIME_NULL)
            Me._budget = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Budget", Decimal.Zero)
            Me._netSales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "NetSales", Decimal.Zero)
            Me._staffMeals = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "StaffMeals", Decimal.Zero)
            Me._promoMeals = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PromoMeals", Decimal.Zero)
            Me._customerCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "CustomerCount", 0)
            Me._waste = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Waste", Decimal.Zero)
            Me._rosteredHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "RosteredHours", 0)
            Me._actualHours = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "ActualHours", 0)
            Me._directLabour = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "DirectLabour", 0)
            ' Unlike the row and reader constructors, a missing RegisterType here becomes
            ' String.Empty rather than Nothing, matching Empty, so code that tests RegisterType
            ' for Nothing sees the two paths differently.
            Me._registerType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RegisterType", String.Empty)
            Me._cashOverShort = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CashOverShort", 0)

        End Sub

#End Region 'Constructors

#Region " Public Methods "
        ''' <summary>
        ''' Returns a dictionary holding each property name with its current value.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The dictionary is built once and then reused until a setter clears it. If Budget
                ' changes from 10 to 12, the setter sets _items to Nothing, so this read rebuilds
                ' it and shows 12. The same dictionary object goes to every caller, so edits made
                ' to it are seen by later reads until the next real property change.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", Me._entityID)
                    _items.Add("TradingDay", Me._tradingDay)
                    _items.Add("Budget", Me._budget)
                    _items.Add("NetSales", Me._netSales)
                    _items.Add("StaffMeals", Me._staffMeals)
                    _items.Add("PromoMeals", Me._promoMeals)
                    _items.Add("CustomerCount", Me._customerCount)
                    _items.Add("Waste", Me._waste)
                    _items.Add("RosteredHours", Me._rosteredHours)
                    _items.Add("ActualHours", Me._actualHours)
                    _items.Add("DirectLabour", Me._directLabour)
                    _items.Add("RegisterType", Me._registerType)
                    _items.Add("CashOverShort", Me._cashOverShort)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Holds the shared Empty instance, created on first use.
        ''' </summary>
        Private Shared _empty As WeeklyOpsSummary
        ''' <summary>
        ''' Returns an empty WeeklyOpsSummary object with 
        ''' all properties set to their Null value.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As WeeklyOpsSummary
            Get
                ' The instance is built once and then returned to every caller, so all callers
                ' share one object and a change made through one reference is seen by the others.
                ' It is filled through the setters rather than the fields, so RegisterType moving
                ' from Nothing to String.Empty raises a notice on this new object.
                If _empty Is Nothing Then
                    Dim emptyInstance As New WeeklyOpsSummary()
                    With emptyInstance
                        .EntityID = 0
                        .TradingDay = MxConstants.DATETIME_NULL
                        .Budget = Decimal.Zero
                        .NetSales = Decimal.Zero
                        .StaffMeals = Decimal.Zero
                        .PromoMeals = Decimal.Zero
                        .CustomerCount = 0
                        .Waste = Decimal.Zero
                        .RosteredHours = 0
                        .ActualHours = 0
                        .DirectLabour = 0
                        .RegisterType = String.Empty
                        .CashOverShort = 0
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region 'Public Methods

#Region "Shared Methods "

        ''' <summary>
        ''' Builds a new collection on each call, naming the properties in the same order as Items.
        ''' GetProperty returns Nothing for a name that matches no public property, so each string
        ''' here must match a property name exactly.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            Dim targetType As Type = GetType(WeeklyOpsSummary)

            pic.Add(targetType.GetProperty("EntityID"))
            pic.Add(targetType.GetProperty("TradingDay"))
            pic.Add(targetType.GetProperty("Budget"))
            pic.Add(targetType.GetProperty("NetSales"))
            pic.Add(targetType.GetProperty("StaffMeals"))
            pic.Add(targetType.GetProperty("PromoMeals"))
            pic.Add(targetType.GetProperty("CustomerCount"))
            pic.Add(targetType.GetProperty("Waste"))
            pic.Add(targetType.GetProperty("RosteredHours"))
            pic.Add(targetType.GetProperty("ActualHours"))
            pic.Add(targetType.GetProperty("DirectLabour"))
            pic.Add(targetType.GetProperty("RegisterType"))
            pic.Add(targetType.GetProperty("CashOverShort"))

            Return pic
        End Function

        ''' <summary>
        ''' Both containers' CreateReader use this; it returns the same list as PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region 'Shared Methods

        ''' <summary>
        ''' Serves as the key for WeeklyOpsSummaryCollection. Because it is TradingDay, two
        ''' summaries for the same date share a key even when their EntityID values differ.
        ''' </summary>
        Public ReadOnly Property Key() As Date
            Get
                Return TradingDay
            End Get
        End Property

    End Class
#End Region 'WeeklyOpsSummary Class

#Region " WeeklyOpsSummaryList Class "

    ''' <summary>
    ''' A plain list in insertion order; unlike the keyed collection, it accepts any number of
    ''' summaries for the same date.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyOpsSummaryList
        Inherits List(Of WeeklyOpsSummary)


#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal collection As IEnumerable(Of WeeklyOpsSummary))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        ''' <summary>
        ''' Reads every remaining row, building each summary with closeAfterRead False so that only
        ''' this loop decides when to close. The Finally block runs even if a row throws, but closes
        ''' the reader only when asked to and only if it is still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                Do While reader.Read
                    Me.Add(New WeeklyOpsSummary(reader, False))
                Loop
            Finally
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Converts each DataRow in table order into a new summary; the table itself is not
        ''' modified.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New WeeklyOpsSummary(row))
            Next
        End Sub

#End Region 'Constructors

#Region " Public Methods "
        
        ''' <summary>
        ''' Copies the items into a new List(Of EntityBase). Adding to or removing from the result
        ''' does not change this list, although both refer to the same summary objects.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Hands this list, together with the property list from ReaderPropertyInformation, to
        ''' MxBusinessObjectDataReader.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyOpsSummary)
            Return New MxBusinessObjectDataReader(Of WeeklyOpsSummary)(Me, WeeklyOpsSummary.ReaderPropertyInformation)
        End Function

#End Region 'Public Methods

    End Class

#End Region 'WeeklyOpsSummaryList Class

#Region " WeeklyOpsSummaryCollection Class "

    ''' <summary>
    ''' Indexed by TradingDay through GetKeyForItem. Add throws ArgumentException for a second
    ''' summary whose date is already present, so the reader and table constructors stop on a
    ''' duplicate date, while AddRange skips such items.
    ''' </summary>
    <Serializable()> _
    Public Class WeeklyOpsSummaryCollection
        Inherits KeyedCollection(Of Date, WeeklyOpsSummary)


#Region " Constructors "
        Public Sub New()
            MyBase.New()
        End Sub


        ''' <summary>
        ''' The key is taken when an item is added or set, so changing TradingDay on an item already
        ''' held does not move it to the new key.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As WeeklyOpsSummary) As Date
            Return item.Key
        End Function

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Same read loop as the list, except that each Add goes through the date key and
            ' throws on a repeated date; the Finally block still closes the reader when asked to.
            Try
                Do While reader.Read
                    Me.Add(New WeeklyOpsSummary(reader, False))
                Loop
            Finally
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub
        ''' <summary>
        ''' Adds one summary per row in table order; a second row with the same TradingDay throws
        ''' from Add.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New WeeklyOpsSummary(row))
            Next
        End Sub
#End Region 'Constructors

#Region " Public Methods "

        ''' <summary>
        ''' Gives the same reader as the list's CreateReader, over the items in their stored order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of WeeklyOpsSummary)
            Return New MxBusinessObjectDataReader(Of WeeklyOpsSummary)(Me, WeeklyOpsSummary.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Skips any item whose date is already held, so the first summary for a date wins, both
        ''' against existing items and within rangeToAdd. Given two items dated the same day, only
        ''' the first is added.
        ''' </summary>
        Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of WeeklyOpsSummary))
            For Each item As WeeklyOpsSummary In rangeToAdd
                If Not Me.Contains(item.Key) Then Me.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Looks up by date without throwing: when the date is absent, value receives defaultValue,
        ''' which is Nothing unless the caller passes one.
        ''' </summary>
        Public Shadows Sub TryGetValue(ByVal key As Date, ByRef value As WeeklyOpsSummary, Optional ByVal defaultValue As WeeklyOpsSummary = Nothing)
            If Me.Contains(key) Then
                value = Me(key)
            Else
                value = defaultValue
            End If
        End Sub

        ''' <summary>
        ''' SetItem replaces the item at that index and re-keys it under the new item's date; it
        ''' throws ArgumentException if that date already belongs to another item.
        ''' </summary>
        Public Sub ChangeItem(ByVal index As Integer, ByVal item As WeeklyOpsSummary)
            Me.SetItem(index, item)
        End Sub

        Public Sub ChangeItem(ByVal item As WeeklyOpsSummary)
            ' Items here is the protected list inherited from Collection(Of T), not a summary's
            ' Items dictionary. IndexOf finds the item by Equals, so the item must already be in
            ' the collection; otherwise the index is -1 and SetItem throws
            ' ArgumentOutOfRangeException.
            Dim index As Integer = Items.IndexOf(item)
            Me.SetItem(index, item)
        End Sub

#End Region 'Public Methods

    End Class

#End Region 'WeeklyOpsSummaryCollection Class

End Namespace
