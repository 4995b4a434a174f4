Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Welmera

''' <summary>
''' Flat record of one area's weekly, month-to-date and quarter-to-date figures. Each setter raises
''' a notification only when the value really changes, after dropping the cached Items dictionary.
''' The constructors fill fields directly without either step.
''' </summary>
<Serializable()> _
Public Class WeeklyDashboardDMReportData
    Inherits EntityBase

#Region " Private Data "

    ''' <summary>
    ''' Hidden from debugger windows, so each value appears once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityName As String 
    ''' <summary>
    ''' Filled from its own column or key by the loading constructors. No check ties it to
    ''' _entityName, so the two may be equal, different or both empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ownerEntityName As String 
    ''' <summary>
    ''' Stored with whatever spacing and case the source supplies. The setter compares ordinally, so
    ''' "North" and "north" are distinct values and switching between them raises a change.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _areaName As String 
    ''' <summary>
    ''' Kept as text, so its setter compares characters, not week numbers. Changing "7" to "07"
    ''' counts as a change, and no range of weeks is enforced anywhere in this class.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalWeek As String 
    ''' <summary>
    ''' A value type, so it can never be Nothing. An absent date can only be shown by a marker
    ''' value, and which marker appears depends on whether the parameterless constructor, a loading
    ''' constructor or Empty built the object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _fiscalWeekEndDate As DateTime 
    ''' <summary>
    ''' Transaction counts are Long. Money and quantity figures are Double, so sums carry binary
    ''' floating-point rounding: 0.1 + 0.2 gives 0.30000000000000004, not 0.3.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekTrxCount As Long  = 0
    ''' <summary>
    ''' Double fields hold 0.0 until a constructor or setter writes them. A negative value is
    ''' accepted, since nothing in this class checks sign or range.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekSales As Double  = 0
    ''' <summary>
    ''' Independent of _weekSales. Nothing here computes one from the other or keeps the gross
    ''' figure at or above the net one.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekSalesGross As Double  = 0
    ''' <summary>
    ''' Held as its own field, not derived. If a caller computes it as sales over count, 500.0 / 0
    ''' gives Double Infinity and 0.0 / 0 gives NaN, and the setter stores either like any other
    ''' value.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionAvg As Double  = 0
    ''' <summary>
    ''' A budget figure with no link in code to _weekSales. Any variance against actual sales is
    ''' left to consumers of this object.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekBudget As Double  = 0
    ''' <summary>
    ''' Day and week counts are Short as well, with the same 32767 limit.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _daysInWeek As Short  = 0
    ''' <summary>
    ''' Like _daysInWeek, a Short with no range check, so 0 and negative values can be stored
    ''' through the setter or a constructor.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weeksSoFar As Short  = 0
    ''' <summary>
    ''' Nothing relates it to _daysInWeek or _weeksSoFar. Each is filled from its own column, so
    ''' they can disagree if the source does.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDDayCount As Short  = 0
    ''' <summary>
    ''' The MTD figures are stored beside the week figures but never summed from them. Changing
    ''' WeekSales leaves MTDSales untouched.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDSales As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDSalesGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDBudget As Double  = 0
    ''' <summary>
    ''' Stored separately from _mTDBudget. Neither is derived from the other, and no rule here keeps
    ''' one at or below the other.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _monthBudget As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qTDSales As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qTDSalesGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qTDBudget As Double  = 0
    ''' <summary>
    ''' Like _monthBudget, a full-period budget held next to its to-date counterpart with no
    ''' arithmetic between them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qtrBudget As Double  = 0
    ''' <summary>
    ''' The LY fields mirror the current-period fields by name. The code stores each one
    ''' independently and never pairs them.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekSalesLY As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekSalesLYGross As Double  = 0
    ''' <summary>
    ''' Long like _weekTrxCount, so both counts share the same range and compare without conversion.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _weekTrxCountLY As Long  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDSalesLY As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDSalesLYGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _mTDTrxCountLY As Long  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qTDSalesLY As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _qTDSalesLYGross As Double  = 0
    ''' <summary>
    ''' The Food fields mirror the totals by name. No code here checks that a food figure stays
    ''' within its matching total.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWeekSales As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWeekSalesGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWeekSalesQty As Double  = 0
    ''' <summary>
    ''' Stored, not computed from _foodWeekSalesQty or any transaction count, so it only changes
    ''' when it is assigned directly.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodWeekUPT As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMTDSales As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMTDSalesGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMTDSalesQty As Double  = 0
    ''' <summary>
    ''' A quantity held as Double, so a fractional value such as 2.5 is kept as supplied rather than
    ''' rounded to a whole unit.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMarkoutQty As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMarkoutAndSampleCOGS As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMTDMarkoutQty As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _foodMTDMarkoutAndSampleCOGS As Double  = 0
    ''' <summary>
    ''' Store counts are Short, which caps them at 32767. The constructors read them as Short, so no
    ''' larger value can be held.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWeekStore As Short  = 0
    ''' <summary>
    ''' The Comp group repeats week, MTD and QTD blocks with a Short store count and Double sales.
    ''' The week and MTD blocks also carry a Long transaction count; the QTD block holds only store
    ''' count, sales and gross.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWeekSales As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWeekSalesGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compWeekTrxCount As Long  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compMTDStore As Short  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compMTDSales As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compMTDSalesGross As Double  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compMTDTrxCount As Long  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compQTDStore As Short  = 0
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compQTDSales As Double  = 0
    ''' <summary>
    ''' Last of the 51 fields. Items, the full constructor, the three loading constructors, Empty
    ''' and PropertyInformation each list all 51 by hand, so adding a field means editing every one
    ''' of those lists.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _compQTDSalesGross As Double  = 0

#End Region

#Region " Public Properties "

    ''' <summary>
    ''' Overridable. An override that does not call this setter leaves the cached Items in place,
    ''' because _items is private and a derived class cannot clear it.
    ''' </summary>
    Public Overridable Property EntityName As String 
        Get
            ' Returns the field as stored, with no substitution. Callers see Nothing or
            ' String.Empty depending on which constructor, setter or shared instance filled the
            ' object.
            Return _entityName
        End Get
        Set(value As String)
            ' AndAlso binds tighter than OrElse, so this reads as three alternatives: Nothing to a
            ' value, a value to a different value, and a value to Nothing. Each clause tests for
            ' Nothing before Equals is called, so neither side being Nothing throws. String.Equals
            ' here is ordinal and case-sensitive, so "North" to "NORTH" counts as a change.
            ' Assigning the same text, or Nothing over Nothing, raises nothing and keeps the
            ' cached Items.
            If _entityName Is Nothing AndAlso value IsNot Nothing OrElse _
             (value IsNot Nothing AndAlso Not _entityName.Equals(value)) OrElse _
             (value Is Nothing AndAlso _entityName IsNot Nothing) Then
                _entityName = value
                ' Raised after the field is assigned, so a handler reading the property gets the
                ' new value.
                ' Clears the cached dictionary so the next read of Items rebuilds it from the
                ' fields. This runs before OnPropertyChanged. A handler that reads Items during the
                ' notification therefore gets the new value.
                _items = Nothing
                OnPropertyChanged("EntityName")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Items and the constructors read and write _ownerEntityName directly. An override of this
    ''' property is therefore bypassed by both.
    ''' </summary>
    Public Overridable Property OwnerEntityName As String 
        Get
            Return _ownerEntityName
        End Get
        Set(value As String)
            ' Same three-part test as EntityName. Example: field "A", value Nothing. Only the
            ' third clause is true, so the field becomes Nothing and a notification is raised.
            If _ownerEntityName Is Nothing AndAlso value IsNot Nothing OrElse _
             (value IsNot Nothing AndAlso Not _ownerEntityName.Equals(value)) OrElse _
             (value Is Nothing AndAlso _ownerEntityName IsNot Nothing) Then
                _ownerEntityName = value
                ' Dropping the whole cache rather than patching one entry keeps Items consistent.
                ' The cost is that the next Items read rebuilds all 51 entries.
                _items = Nothing
                ' The name is a string literal. Renaming the property without changing it sends
                ' listeners the old name, and code matching on the new name never hears of the
                ' change.
                OnPropertyChanged("OwnerEntityName")
            End If
        End Set
    End Property
    
    Public Overridable Property AreaName As String 
        Get
            Return _areaName
        End Get
        Set(value As String)
            ' Example: field "North", value "North " with a trailing space. The second clause sees
            ' unequal strings, so the field changes and AreaName is reported.
            If _areaName Is Nothing AndAlso value IsNot Nothing OrElse _
             (value IsNot Nothing AndAlso Not _areaName.Equals(value)) OrElse _
             (value Is Nothing AndAlso _areaName IsNot Nothing) Then
                _areaName = value
                _items = Nothing
                OnPropertyChanged("AreaName")
            End If
        End Set
    End Property
    
    Public Overridable Property FiscalWeek As String 
        Get
            ' Returns the text as stored. No parsing to a number happens here, so callers that
            ' need a week number must convert it themselves.
            Return _fiscalWeek
        End Get
        Set(value As String)
            ' Setting Nothing over Nothing: the first clause fails on value, the second also fails
            ' on value, and the third fails on the field, so nothing is stored or raised.
            If _fiscalWeek Is Nothing AndAlso value IsNot Nothing OrElse _
             (value IsNot Nothing AndAlso Not _fiscalWeek.Equals(value)) OrElse _
             (value Is Nothing AndAlso _fiscalWeek IsNot Nothing) Then
                _fiscalWeek = value
                _items = Nothing
                OnPropertyChanged("FiscalWeek")
            End If
        End Set
    End Property
    
    Public Overridable Property FiscalWeekEndDate As DateTime 
        Get
            ' Returns the stored DateTime with whatever Kind it was given. The setter does not
            ' compare Kind, so the Kind is not always the one last assigned.
            Return _fiscalWeekEndDate
        End Get
        Set(value As DateTime)
            ' CObj boxes a DateTime into an object that is never Nothing. For this and every other
            ' value-type property, the Is Nothing clauses are always false and only Equals
            ' decides. DateTime.Equals compares ticks and ignores Kind, so a value differing only
            ' in Kind is treated as unchanged and is not stored.
            If CObj(_fiscalWeekEndDate) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _fiscalWeekEndDate.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_fiscalWeekEndDate) IsNot Nothing) Then
                ' Reached only when ticks differ, so the stored Kind is that of the last value
                ' with new ticks. Assigning a Utc value with the same ticks as a stored Local
                ' value leaves Local in place.
                _fiscalWeekEndDate = value
                _items = Nothing
                OnPropertyChanged("FiscalWeekEndDate")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekTrxCount As Long 
        Get
            ' Returns the count as a Long. A caller storing it in an Integer needs an explicit
            ' narrowing conversion.
            Return _weekTrxCount
        End Get
        Set(value As Long)
            ' The value is already 0 on a new object, so assigning 0 raises no notification and
            ' leaves the cache alone.
            If CObj(_weekTrxCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekTrxCount.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekTrxCount) IsNot Nothing) Then
                ' No overflow can occur in this assignment. An Integer argument is widened to Long
                ' at the call site before the setter runs.
                _weekTrxCount = value
                _items = Nothing
                OnPropertyChanged("WeekTrxCount")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekSales As Double 
        Get
            ' Returns the raw Double with no rounding. Formatting to currency precision is left to
            ' the consumer.
            Return _weekSales
        End Get
        Set(value As Double)
            ' Double.Equals treats NaN as equal to NaN, and 0.0 as equal to -0.0. Assigning either
            ' over its twin neither stores the value nor raises a notification, so the field keeps
            ' 0.0 when -0.0 is assigned.
            If CObj(_weekSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekSales) IsNot Nothing) Then
                ' Example: field 0.0, value 12.5. Equals is False, so 12.5 is stored, Items is
                ' dropped and WeekSales is reported.
                _weekSales = value
                _items = Nothing
                OnPropertyChanged("WeekSales")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekSalesGross As Double 
        Get
            Return _weekSalesGross
        End Get
        Set(value As Double)
            ' Equals is exact. Field 100.0 and value 100.00000001 differ, so even a rounding-level
            ' difference clears Items and notifies.
            If CObj(_weekSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekSalesGross) IsNot Nothing) Then
                _weekSalesGross = value
                _items = Nothing
                OnPropertyChanged("WeekSalesGross")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Stored as supplied. Changing WeekSales or WeekTrxCount does not recompute it.
    ''' </summary>
    Public Overridable Property TransactionAvg As Double 
        Get
            Return _transactionAvg
        End Get
        Set(value As Double)
            ' Assigning NaN over 0.0 is a change and is stored. Assigning NaN again afterwards is
            ' not a change, because Double.Equals treats the two NaNs as equal.
            If CObj(_transactionAvg) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _transactionAvg.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_transactionAvg) IsNot Nothing) Then
                _transactionAvg = value
                _items = Nothing
                OnPropertyChanged("TransactionAvg")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekBudget As Double 
        Get
            Return _weekBudget
        End Get
        Set(value As Double)
            ' Setting the budget does not touch WeekSales or any to-date budget. Each budget
            ' property changes only its own field.
            If CObj(_weekBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekBudget.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekBudget) IsNot Nothing) Then
                _weekBudget = value
                _items = Nothing
                OnPropertyChanged("WeekBudget")
            End If
        End Set
    End Property
    
    Public Overridable Property DaysInWeek As Short 
        Get
            Return _daysInWeek
        End Get
        Set(value As Short)
            ' Short.Equals compares exact values: 7 over 7 raises nothing, while 7 over 6 stores
            ' and notifies.
            If CObj(_daysInWeek) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _daysInWeek.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_daysInWeek) IsNot Nothing) Then
                ' The value is already a Short here. Any narrowing from a wider type happened at
                ' the call site, before the setter ran.
                _daysInWeek = value
                _items = Nothing
                OnPropertyChanged("DaysInWeek")
            End If
        End Set
    End Property
    
    Public Overridable Property WeeksSoFar As Short 
        Get
            Return _weeksSoFar
        End Get
        Set(value As Short)
            ' Same exact Short comparison as DaysInWeek. No rule ties this value to the number of
            ' days.
            If CObj(_weeksSoFar) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weeksSoFar.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weeksSoFar) IsNot Nothing) Then
                _weeksSoFar = value
                _items = Nothing
                OnPropertyChanged("WeeksSoFar")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDDayCount As Short 
        Get
            Return _mTDDayCount
        End Get
        Set(value As Short)
            ' Independent of DaysInWeek. Setting 5 here while DaysInWeek holds 7 is accepted as
            ' is.
            If CObj(_mTDDayCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDDayCount.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDDayCount) IsNot Nothing) Then
                _mTDDayCount = value
                _items = Nothing
                OnPropertyChanged("MTDDayCount")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDSales As Double 
        Get
            Return _mTDSales
        End Get
        Set(value As Double)
            ' The MTD setters follow the same pattern and touch only their own field. Changing one
            ' period never updates another.
            If CObj(_mTDSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDSales) IsNot Nothing) Then
                _mTDSales = value
                _items = Nothing
                OnPropertyChanged("MTDSales")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDSalesGross As Double 
        Get
            Return _mTDSalesGross
        End Get
        Set(value As Double)
            If CObj(_mTDSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDSalesGross) IsNot Nothing) Then
                _mTDSalesGross = value
                _items = Nothing
                OnPropertyChanged("MTDSalesGross")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDBudget As Double 
        Get
            Return _mTDBudget
        End Get
        Set(value As Double)
            ' Independent of MonthBudget. Setting one does not clamp or rescale the other.
            If CObj(_mTDBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDBudget.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDBudget) IsNot Nothing) Then
                _mTDBudget = value
                _items = Nothing
                OnPropertyChanged("MTDBudget")
            End If
        End Set
    End Property
    
    Public Overridable Property MonthBudget As Double 
        Get
            Return _monthBudget
        End Get
        Set(value As Double)
            If CObj(_monthBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _monthBudget.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_monthBudget) IsNot Nothing) Then
                ' Stored even when smaller than MTDBudget. No ordering between the two budgets is
                ' kept.
                _monthBudget = value
                _items = Nothing
                OnPropertyChanged("MonthBudget")
            End If
        End Set
    End Property
    
    Public Overridable Property QTDSales As Double 
        Get
            Return _qTDSales
        End Get
        Set(value As Double)
            If CObj(_qTDSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _qTDSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_qTDSales) IsNot Nothing) Then
                ' QTD setters mirror the MTD ones. A QTD value lower than the MTD value is stored
                ' without complaint.
                _qTDSales = value
                _items = Nothing
                OnPropertyChanged("QTDSales")
            End If
        End Set
    End Property
    
    Public Overridable Property QTDSalesGross As Double 
        Get
            Return _qTDSalesGross
        End Get
        Set(value As Double)
            If CObj(_qTDSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _qTDSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_qTDSalesGross) IsNot Nothing) Then
                _qTDSalesGross = value
                _items = Nothing
                OnPropertyChanged("QTDSalesGross")
            End If
        End Set
    End Property
    
    Public Overridable Property QTDBudget As Double 
        Get
            Return _qTDBudget
        End Get
        Set(value As Double)
            If CObj(_qTDBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _qTDBudget.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_qTDBudget) IsNot Nothing) Then
                _qTDBudget = value
                _items = Nothing
                OnPropertyChanged("QTDBudget")
            End If
        End Set
    End Property
    
    Public Overridable Property QtrBudget As Double 
        Get
            Return _qtrBudget
        End Get
        Set(value As Double)
            ' Stored independently of QTDBudget, just as MonthBudget is of MTDBudget.
            If CObj(_qtrBudget) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _qtrBudget.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_qtrBudget) IsNot Nothing) Then
                _qtrBudget = value
                _items = Nothing
                OnPropertyChanged("QtrBudget")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekSalesLY As Double 
        Get
            Return _weekSalesLY
        End Get
        Set(value As Double)
            ' Nothing links the LY setters to the current-period ones. Changing WeekSales leaves
            ' WeekSalesLY, and any growth figure a consumer derives from the pair, to the caller.
            If CObj(_weekSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekSalesLY.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekSalesLY) IsNot Nothing) Then
                _weekSalesLY = value
                _items = Nothing
                OnPropertyChanged("WeekSalesLY")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekSalesLYGross As Double 
        Get
            Return _weekSalesLYGross
        End Get
        Set(value As Double)
            If CObj(_weekSalesLYGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekSalesLYGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekSalesLYGross) IsNot Nothing) Then
                _weekSalesLYGross = value
                _items = Nothing
                OnPropertyChanged("WeekSalesLYGross")
            End If
        End Set
    End Property
    
    Public Overridable Property WeekTrxCountLY As Long 
        Get
            Return _weekTrxCountLY
        End Get
        Set(value As Long)
            ' Long comparison, as in WeekTrxCount. Assigning 0 over 0 raises nothing.
            If CObj(_weekTrxCountLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _weekTrxCountLY.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_weekTrxCountLY) IsNot Nothing) Then
                _weekTrxCountLY = value
                _items = Nothing
                OnPropertyChanged("WeekTrxCountLY")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDSalesLY As Double 
        Get
            Return _mTDSalesLY
        End Get
        Set(value As Double)
            If CObj(_mTDSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDSalesLY.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDSalesLY) IsNot Nothing) Then
                _mTDSalesLY = value
                _items = Nothing
                OnPropertyChanged("MTDSalesLY")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDSalesLYGross As Double 
        Get
            Return _mTDSalesLYGross
        End Get
        Set(value As Double)
            If CObj(_mTDSalesLYGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDSalesLYGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDSalesLYGross) IsNot Nothing) Then
                _mTDSalesLYGross = value
                _items = Nothing
                OnPropertyChanged("MTDSalesLYGross")
            End If
        End Set
    End Property
    
    Public Overridable Property MTDTrxCountLY As Long 
        Get
            Return _mTDTrxCountLY
        End Get
        Set(value As Long)
            ' The MTD LY count has a Long setter like the other counts, while the QTD LY block
            ' holds sales figures only.
            If CObj(_mTDTrxCountLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _mTDTrxCountLY.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_mTDTrxCountLY) IsNot Nothing) Then
                _mTDTrxCountLY = value
                _items = Nothing
                OnPropertyChanged("MTDTrxCountLY")
            End If
        End Set
    End Property
    
    Public Overridable Property QTDSalesLY As Double 
        Get
            Return _qTDSalesLY
        End Get
        Set(value As Double)
            If CObj(_qTDSalesLY) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _qTDSalesLY.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_qTDSalesLY) IsNot Nothing) Then
                _qTDSalesLY = value
                _items = Nothing
                OnPropertyChanged("QTDSalesLY")
            End If
        End Set
    End Property
    
    Public Overridable Property QTDSalesLYGross As Double 
        Get
            Return _qTDSalesLYGross
        End Get
        Set(value As Double)
            If CObj(_qTDSalesLYGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _qTDSalesLYGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_qTDSalesLYGross) IsNot Nothing) Then
                _qTDSalesLYGross = value
                _items = Nothing
                OnPropertyChanged("QTDSalesLYGross")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodWeekSales As Double 
        Get
            Return _foodWeekSales
        End Get
        Set(value As Double)
            ' The Food setters behave like the total setters. Assigning a food figure larger than
            ' WeekSales is accepted.
            If CObj(_foodWeekSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodWeekSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodWeekSales) IsNot Nothing) Then
                _foodWeekSales = value
                _items = Nothing
                OnPropertyChanged("FoodWeekSales")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodWeekSalesGross As Double 
        Get
            Return _foodWeekSalesGross
        End Get
        Set(value As Double)
            If CObj(_foodWeekSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodWeekSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodWeekSalesGross) IsNot Nothing) Then
                _foodWeekSalesGross = value
                _items = Nothing
                OnPropertyChanged("FoodWeekSalesGross")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodWeekSalesQty As Double 
        Get
            Return _foodWeekSalesQty
        End Get
        Set(value As Double)
            If CObj(_foodWeekSalesQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodWeekSalesQty.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodWeekSalesQty) IsNot Nothing) Then
                _foodWeekSalesQty = value
                _items = Nothing
                OnPropertyChanged("FoodWeekSalesQty")
            End If
        End Set
    End Property
    
    ''' <summary>
    ''' Stored as supplied. Changing FoodWeekSalesQty or any sales figure does not recompute it.
    ''' </summary>
    Public Overridable Property FoodWeekUPT As Double 
        Get
            Return _foodWeekUPT
        End Get
        Set(value As Double)
            ' Recomputing this from FoodWeekSalesQty or any count must be done by the caller. This
            ' setter only compares and stores.
            If CObj(_foodWeekUPT) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodWeekUPT.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodWeekUPT) IsNot Nothing) Then
                _foodWeekUPT = value
                _items = Nothing
                OnPropertyChanged("FoodWeekUPT")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMTDSales As Double 
        Get
            Return _foodMTDSales
        End Get
        Set(value As Double)
            If CObj(_foodMTDSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMTDSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMTDSales) IsNot Nothing) Then
                _foodMTDSales = value
                _items = Nothing
                OnPropertyChanged("FoodMTDSales")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMTDSalesGross As Double 
        Get
            Return _foodMTDSalesGross
        End Get
        Set(value As Double)
            If CObj(_foodMTDSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMTDSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMTDSalesGross) IsNot Nothing) Then
                _foodMTDSalesGross = value
                _items = Nothing
                OnPropertyChanged("FoodMTDSalesGross")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMTDSalesQty As Double 
        Get
            Return _foodMTDSalesQty
        End Get
        Set(value As Double)
            If CObj(_foodMTDSalesQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMTDSalesQty.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMTDSalesQty) IsNot Nothing) Then
                _foodMTDSalesQty = value
                _items = Nothing
                OnPropertyChanged("FoodMTDSalesQty")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMarkoutQty As Double 
        Get
            Return _foodMarkoutQty
        End Get
        Set(value As Double)
            If CObj(_foodMarkoutQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMarkoutQty.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMarkoutQty) IsNot Nothing) Then
                ' Markout quantities are Double, so a value like 1.5 is compared exactly against
                ' the stored one, and 1.5 over 1.5 raises nothing.
                _foodMarkoutQty = value
                _items = Nothing
                OnPropertyChanged("FoodMarkoutQty")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMarkoutAndSampleCOGS As Double 
        Get
            Return _foodMarkoutAndSampleCOGS
        End Get
        Set(value As Double)
            If CObj(_foodMarkoutAndSampleCOGS) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMarkoutAndSampleCOGS.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMarkoutAndSampleCOGS) IsNot Nothing) Then
                _foodMarkoutAndSampleCOGS = value
                _items = Nothing
                OnPropertyChanged("FoodMarkoutAndSampleCOGS")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMTDMarkoutQty As Double 
        Get
            Return _foodMTDMarkoutQty
        End Get
        Set(value As Double)
            If CObj(_foodMTDMarkoutQty) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMTDMarkoutQty.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMTDMarkoutQty) IsNot Nothing) Then
                _foodMTDMarkoutQty = value
                _items = Nothing
                OnPropertyChanged("FoodMTDMarkoutQty")
            End If
        End Set
    End Property
    
    Public Overridable Property FoodMTDMarkoutAndSampleCOGS As Double 
        Get
            Return _foodMTDMarkoutAndSampleCOGS
        End Get
        Set(value As Double)
            If CObj(_foodMTDMarkoutAndSampleCOGS) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _foodMTDMarkoutAndSampleCOGS.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_foodMTDMarkoutAndSampleCOGS) IsNot Nothing) Then
                _foodMTDMarkoutAndSampleCOGS = value
                _items = Nothing
                OnPropertyChanged("FoodMTDMarkoutAndSampleCOGS")
            End If
        End Set
    End Property
    
    Public Overridable Property CompWeekStore As Short 
        Get
            Return _compWeekStore
        End Get
        Set(value As Short)
            ' Short comparison. Example: field 12, value 13. The second clause is true, so 13 is
            ' stored, Items is dropped and CompWeekStore is reported.
            If CObj(_compWeekStore) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compWeekStore.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compWeekStore) IsNot Nothing) Then
                _compWeekStore = value
                _items = Nothing
                OnPropertyChanged("CompWeekStore")
            End If
        End Set
    End Property
    
    Public Overridable Property CompWeekSales As Double 
        Get
            Return _compWeekSales
        End Get
        Set(value As Double)
            If CObj(_compWeekSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compWeekSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compWeekSales) IsNot Nothing) Then
                _compWeekSales = value
                _items = Nothing
                OnPropertyChanged("CompWeekSales")
            End If
        End Set
    End Property
    
    Public Overridable Property CompWeekSalesGross As Double 
        Get
            Return _compWeekSalesGross
        End Get
        Set(value As Double)
            If CObj(_compWeekSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compWeekSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compWeekSalesGross) IsNot Nothing) Then
                _compWeekSalesGross = value
                _items = Nothing
                OnPropertyChanged("CompWeekSalesGross")
            End If
        End Set
    End Property
    
    Public Overridable Property CompWeekTrxCount As Long 
        Get
            Return _compWeekTrxCount
        End Get
        Set(value As Long)
            ' Long count for the comp week. Changing CompWeekStore does not adjust this value, nor
            ' the reverse.
            If CObj(_compWeekTrxCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compWeekTrxCount.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compWeekTrxCount) IsNot Nothing) Then
                _compWeekTrxCount = value
                _items = Nothing
                OnPropertyChanged("CompWeekTrxCount")
            End If
        End Set
    End Property
    
    Public Overridable Property CompMTDStore As Short 
        Get
            Return _compMTDStore
        End Get
        Set(value As Short)
            If CObj(_compMTDStore) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compMTDStore.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compMTDStore) IsNot Nothing) Then
                _compMTDStore = value
                _items = Nothing
                OnPropertyChanged("CompMTDStore")
            End If
        End Set
    End Property
    
    Public Overridable Property CompMTDSales As Double 
        Get
            Return _compMTDSales
        End Get
        Set(value As Double)
            If CObj(_compMTDSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compMTDSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compMTDSales) IsNot Nothing) Then
                _compMTDSales = value
                _items = Nothing
                OnPropertyChanged("CompMTDSales")
            End If
        End Set
    End Property
    
    Public Overridable Property CompMTDSalesGross As Double 
        Get
            Return _compMTDSalesGross
        End Get
        Set(value As Double)
            If CObj(_compMTDSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compMTDSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compMTDSalesGross) IsNot Nothing) Then
                _compMTDSalesGross = value
                _items = Nothing
                OnPropertyChanged("CompMTDSalesGross")
            End If
        End Set
    End Property
    
    Public Overridable Property CompMTDTrxCount As Long 
        Get
            Return _compMTDTrxCount
        End Get
        Set(value As Long)
            If CObj(_compMTDTrxCount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compMTDTrxCount.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compMTDTrxCount) IsNot Nothing) Then
                _compMTDTrxCount = value
                _items = Nothing
                OnPropertyChanged("CompMTDTrxCount")
            End If
        End Set
    End Property
    
    Public Overridable Property CompQTDStore As Short 
        Get
            Return _compQTDStore
        End Get
        Set(value As Short)
            ' The QTD store count is compared as Short, like the week and MTD store counts.
            If CObj(_compQTDStore) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compQTDStore.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compQTDStore) IsNot Nothing) Then
                _compQTDStore = value
                _items = Nothing
                OnPropertyChanged("CompQTDStore")
            End If
        End Set
    End Property
    
    Public Overridable Property CompQTDSales As Double 
        Get
            Return _compQTDSales
        End Get
        Set(value As Double)
            If CObj(_compQTDSales) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compQTDSales.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compQTDSales) IsNot Nothing) Then
                _compQTDSales = value
                _items = Nothing
                OnPropertyChanged("CompQTDSales")
            End If
        End Set
    End Property
    
    Public Overridable Property CompQTDSalesGross As Double 
        Get
            Return _compQTDSalesGross
        End Get
        Set(value As Double)
            If CObj(_compQTDSalesGross) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
             (CObj(value) IsNot Nothing AndAlso Not _compQTDSalesGross.Equals(value)) OrElse _
             (CObj(value) Is Nothing AndAlso CObj(_compQTDSalesGross) IsNot Nothing) Then
                ' Last setter. Like all the others, it clears the cache before notifying.
                _compQTDSalesGross = value
                _items = Nothing
                OnPropertyChanged("CompQTDSalesGross")
            End If
        End Set
    End Property
    
#End Region

#Region " Constructor "
    
    ''' <summary>
    ''' Leaves every field at its initializer: strings Nothing, FiscalWeekEndDate at the default
    ''' DateTime, numbers 0. No notifications are raised.
    ''' </summary>
    Sub New()
        
    End Sub
    
    ''' <summary>
    ''' Assigns the fields directly, bypassing the setters, so no notifications are raised and no
    ''' value is compared or checked. Arguments are positional and many share a type, so swapping
    ''' two Double arguments still compiles.
    ''' </summary>
    Sub New( _
        ByVal entityName As String , _
        ByVal ownerEntityName As String , _
        ByVal areaName As String , _
        ByVal fiscalWeek As String , _
        ByVal fiscalWeekEndDate As DateTime , _
        ByVal weekTrxCount As Long , _
        ByVal weekSales As Double , _
        ByVal weekSalesGross As Double , _
        ByVal transactionAvg As Double , _
        ByVal weekBudget As Double , _
        ByVal daysInWeek As Short , _
        ByVal weeksSoFar As Short , _
        ByVal mTDDayCount As Short , _
        ByVal mTDSales As Double , _
        ByVal mTDSalesGross As Double , _
        ByVal mTDBudget As Double , _
        ByVal monthBudget As Double , _
        ByVal qTDSales As Double , _
        ByVal qTDSalesGross As Double , _
        ByVal qTDBudget As Double , _
        ByVal qtrBudget As Double , _
        ByVal weekSalesLY As Double , _
        ByVal weekSalesLYGross As Double , _
        ByVal weekTrxCountLY As Long , _
        ByVal mTDSalesLY As Double , _
        ByVal mTDSalesLYGross As Double , _
        ByVal mTDTrxCountLY As Long , _
        ByVal qTDSalesLY As Double , _
        ByVal qTDSalesLYGross As Double , _
        ByVal foodWeekSales As Double , _
        ByVal foodWeekSalesGross As Double , _
        ByVal foodWeekSalesQty As Double , _
        ByVal foodWeekUPT As Double , _
        ByVal foodMTDSales As Double , _
        ByVal foodMTDSalesGross As Double , _
        ByVal foodMTDSalesQty As Double , _
        ByVal foodMarkoutQty As Double , _
        ByVal foodMarkoutAndSampleCOGS As Double , _
        ByVal foodMTDMarkoutQty As Double , _
        ByVal foodMTDMarkoutAndSampleCOGS As Double , _
        ByVal compWeekStore As Short , _
        ByVal compWeekSales As Double , _
        ByVal compWeekSalesGross As Double , _
        ByVal compWeekTrxCount As Long , _
        ByVal compMTDStore As Short , _
        ByVal compMTDSales As Double , _
        ByVal compMTDSalesGross As Double , _
        ByVal compMTDTrxCount As Long , _
        ByVal compQTDStore As Short , _
        ByVal compQTDSales As Double , _
        ByVal compQTDSalesGross As Double _
    )
        
        ' Order follows the parameter list one for one. Strings are stored as passed, so Nothing
        ' stays Nothing and no trimming or case change occurs.
        _entityName = entityName 
        _ownerEntityName = ownerEntityName 
        _areaName = areaName 
        _fiscalWeek = fiscalWeek 
        ' No marker substitution here. A default DateTime passed in is stored as is, unlike in the
        ' loading constructors.
        _fiscalWeekEndDate = fiscalWeekEndDate 
        ' Taken unchanged. A caller passing an Integer gets it widened to Long at the call.
        _weekTrxCount = weekTrxCount 
        _weekSales = weekSales 
        _weekSalesGross = weekSalesGross 
        _transactionAvg = transactionAvg 
        _weekBudget = weekBudget 
        ' Short parameters mean a caller holding these counts in Integer variables must narrow
        ' them before calling.
        _daysInWeek = daysInWeek 
        _weeksSoFar = weeksSoFar 
        _mTDDayCount = mTDDayCount 
        _mTDSales = mTDSales 
        _mTDSalesGross = mTDSalesGross 
        _mTDBudget = mTDBudget 
        _monthBudget = monthBudget 
        _qTDSales = qTDSales 
        _qTDSalesGross = qTDSalesGross 
        _qTDBudget = qTDBudget 
        _qtrBudget = qtrBudget 
        ' The LY block is positioned after the QTD budgets in both the parameter list and here.
        ' Swapping two adjacent Double arguments still compiles but stores the values in the wrong
        ' fields.
        _weekSalesLY = weekSalesLY 
        _weekSalesLYGross = weekSalesLYGross 
        _weekTrxCountLY = weekTrxCountLY 
        _mTDSalesLY = mTDSalesLY 
        _mTDSalesLYGross = mTDSalesLYGross 
        _mTDTrxCountLY = mTDTrxCountLY 
        _qTDSalesLY = qTDSalesLY 
        _qTDSalesLYGross = qTDSalesLYGross 
        ' The food block takes its values as passed. _foodWeekUPT is not derived from the quantity
        ' and sales parameters beside it.
        _foodWeekSales = foodWeekSales 
        _foodWeekSalesGross = foodWeekSalesGross 
        _foodWeekSalesQty = foodWeekSalesQty 
        _foodWeekUPT = foodWeekUPT 
        _foodMTDSales = foodMTDSales 
        _foodMTDSalesGross = foodMTDSalesGross 
        _foodMTDSalesQty = foodMTDSalesQty 
        _foodMarkoutQty = foodMarkoutQty 
        _foodMarkoutAndSampleCOGS = foodMarkoutAndSampleCOGS 
        _foodMTDMarkoutQty = foodMTDMarkoutQty 
        _foodMTDMarkoutAndSampleCOGS = foodMTDMarkoutAndSampleCOGS 
        ' The comp block mixes Short, Double and Long parameters. A mismatched position between a
        ' Short and a Double argument can still compile through implicit conversion.
        _compWeekStore = compWeekStore 
        _compWeekSales = compWeekSales 
        _compWeekSalesGross = compWeekSalesGross 
        _compWeekTrxCount = compWeekTrxCount 
        _compMTDStore = compMTDStore 
        _compMTDSales = compMTDSales 
        _compMTDSalesGross = compMTDSalesGross 
        _compMTDTrxCount = compMTDTrxCount 
        _compQTDStore = compQTDStore 
        _compQTDSales = compQTDSales 
        ' When this constructor ends, _items is still Nothing. The first Items read therefore
        ' builds its snapshot from exactly these values.
        _compQTDSalesGross = compQTDSalesGross 
    End Sub
    
    ''' <summary>
    ''' Column names must match these strings exactly. The type argument fixes the type each value
    ''' is read as; a column of another type is handled as DataHelper decides.
    ''' </summary>
    Sub New(ByVal row As DataRow)
        
        ' The third argument is the fallback passed to DataHelper. Strings get Nothing here and in
        ' the reader constructor, but String.Empty in the dictionary constructor. Code consuming
        ' these objects has to allow for both, depending on where the object was loaded from.
        _entityName = DataHelper.TryGetValueFromRow(Of String)(row, "EntityName", Nothing) 
        ' Each column is looked up by its name string. These names match the property names used
        ' in Items and PropertyInformation.
        _ownerEntityName = DataHelper.TryGetValueFromRow(Of String)(row, "OwnerEntityName", Nothing) 
        _areaName = DataHelper.TryGetValueFromRow(Of String)(row, "AreaName", Nothing) 
        _fiscalWeek = DataHelper.TryGetValueFromRow(Of String)(row, "FiscalWeek", Nothing) 
        ' Dates get MxConstants.DATETIME_NULL as their fallback, not the default DateTime that the
        ' parameterless constructor leaves.
        _fiscalWeekEndDate = DataHelper.TryGetValueFromRow(Of DateTime)(row, "FiscalWeekEndDate", MxConstants.DATETIME_NULL) 
        ' The fallback 0 is an Integer literal. The Of Long type argument makes it a Long at the
        ' call, and the same happens for the Double and Short reads below.
        _weekTrxCount = DataHelper.TryGetValueFromRow(Of Long)(row, "WeekTrxCount", 0) 
        _weekSales = DataHelper.TryGetValueFromRow(Of Double)(row, "WeekSales", 0) 
        _weekSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "WeekSalesGross", 0) 
        _transactionAvg = DataHelper.TryGetValueFromRow(Of Double)(row, "TransactionAvg", 0) 
        _weekBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "WeekBudget", 0) 
        ' DaysInWeek, WeeksSoFar and MTDDayCount are requested as Short, matching their fields, so
        ' no conversion happens in this class after the call returns.
        _daysInWeek = DataHelper.TryGetValueFromRow(Of Short)(row, "DaysInWeek", 0) 
        _weeksSoFar = DataHelper.TryGetValueFromRow(Of Short)(row, "WeeksSoFar", 0) 
        _mTDDayCount = DataHelper.TryGetValueFromRow(Of Short)(row, "MTDDayCount", 0) 
        _mTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "MTDSales", 0) 
        _mTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "MTDSalesGross", 0) 
        _mTDBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "MTDBudget", 0) 
        _monthBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "MonthBudget", 0) 
        _qTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "QTDSales", 0) 
        _qTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "QTDSalesGross", 0) 
        _qTDBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "QTDBudget", 0) 
        _qtrBudget = DataHelper.TryGetValueFromRow(Of Double)(row, "QtrBudget", 0) 
        ' LY columns are read right after the QTD budgets, in the same order as the fields and the
        ' constructor parameters.
        _weekSalesLY = DataHelper.TryGetValueFromRow(Of Double)(row, "WeekSalesLY", 0) 
        _weekSalesLYGross = DataHelper.TryGetValueFromRow(Of Double)(row, "WeekSalesLYGross", 0) 
        _weekTrxCountLY = DataHelper.TryGetValueFromRow(Of Long)(row, "WeekTrxCountLY", 0) 
        _mTDSalesLY = DataHelper.TryGetValueFromRow(Of Double)(row, "MTDSalesLY", 0) 
        _mTDSalesLYGross = DataHelper.TryGetValueFromRow(Of Double)(row, "MTDSalesLYGross", 0) 
        _mTDTrxCountLY = DataHelper.TryGetValueFromRow(Of Long)(row, "MTDTrxCountLY", 0) 
        _qTDSalesLY = DataHelper.TryGetValueFromRow(Of Double)(row, "QTDSalesLY", 0) 
        _qTDSalesLYGross = DataHelper.TryGetValueFromRow(Of Double)(row, "QTDSalesLYGross", 0) 
        ' Food columns are read with fallback 0 like the totals. A row that has totals but no food
        ' columns leaves whatever DataHelper returns for them.
        _foodWeekSales = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWeekSales", 0) 
        _foodWeekSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWeekSalesGross", 0) 
        _foodWeekSalesQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWeekSalesQty", 0) 
        _foodWeekUPT = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodWeekUPT", 0) 
        _foodMTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMTDSales", 0) 
        _foodMTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMTDSalesGross", 0) 
        _foodMTDSalesQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMTDSalesQty", 0) 
        _foodMarkoutQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMarkoutQty", 0) 
        _foodMarkoutAndSampleCOGS = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMarkoutAndSampleCOGS", 0) 
        _foodMTDMarkoutQty = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMTDMarkoutQty", 0) 
        _foodMTDMarkoutAndSampleCOGS = DataHelper.TryGetValueFromRow(Of Double)(row, "FoodMTDMarkoutAndSampleCOGS", 0) 
        ' Store counts are requested as Short, so whatever the column holds passes through
        ' DataHelper's Short conversion before reaching the field.
        _compWeekStore = DataHelper.TryGetValueFromRow(Of Short)(row, "CompWeekStore", 0) 
        _compWeekSales = DataHelper.TryGetValueFromRow(Of Double)(row, "CompWeekSales", 0) 
        _compWeekSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "CompWeekSalesGross", 0) 
        _compWeekTrxCount = DataHelper.TryGetValueFromRow(Of Long)(row, "CompWeekTrxCount", 0) 
        _compMTDStore = DataHelper.TryGetValueFromRow(Of Short)(row, "CompMTDStore", 0) 
        _compMTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "CompMTDSales", 0) 
        _compMTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "CompMTDSalesGross", 0) 
        _compMTDTrxCount = DataHelper.TryGetValueFromRow(Of Long)(row, "CompMTDTrxCount", 0) 
        _compQTDStore = DataHelper.TryGetValueFromRow(Of Short)(row, "CompQTDStore", 0) 
        _compQTDSales = DataHelper.TryGetValueFromRow(Of Double)(row, "CompQTDSales", 0) 
        ' Nothing is closed after the row read. A DataRow is disconnected and holds no reader or
        ' connection of its own.
        _compQTDSalesGross = DataHelper.TryGetValueFromRow(Of Double)(row, "CompQTDSalesGross", 0) 
    End Sub

    ''' <summary>
    ''' Delegation through Me.New must be the first statement of a VB constructor, so no work can
    ''' come before the field reads.
    ''' </summary>
    Sub New(ByVal reader As IDataReader)
        ' The single-argument form always closes the reader. It suits a reader that yields exactly
        ' one row. Inside a Read loop it closes the reader after the first object.
        Me.New(reader, True)
    End Sub
    
    ''' <summary>
    ''' Reads only the record the reader is already positioned on. It never calls Read, so the
    ''' caller must advance the reader first. When closeAfterRead is True the reader is closed after
    ''' this one record, and any loop over later rows ends. Pass False to build one object per row
    ''' from the same reader, and close it yourself afterwards.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        
        ' Lookups go by column name, not ordinal, so the column order in the result set does not
        ' matter here.
        _entityName = DataHelper.TryGetValueFromReader(Of String)(reader, "EntityName", Nothing) 
        _ownerEntityName = DataHelper.TryGetValueFromReader(Of String)(reader, "OwnerEntityName", Nothing) 
        _areaName = DataHelper.TryGetValueFromReader(Of String)(reader, "AreaName", Nothing) 
        _fiscalWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "FiscalWeek", Nothing) 
        ' The same marker fallback as the row constructor. Objects from a row and from a reader
        ' agree on the date they hold when the column yields the fallback.
        _fiscalWeekEndDate = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "FiscalWeekEndDate", MxConstants.DATETIME_NULL) 
        ' Read as Long. The fallback 0 converts as in the row constructor.
        _weekTrxCount = DataHelper.TryGetValueFromReader(Of Long)(reader, "WeekTrxCount", 0) 
        _weekSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "WeekSales", 0) 
        _weekSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "WeekSalesGross", 0) 
        _transactionAvg = DataHelper.TryGetValueFromReader(Of Double)(reader, "TransactionAvg", 0) 
        _weekBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "WeekBudget", 0) 
        _daysInWeek = DataHelper.TryGetValueFromReader(Of Short)(reader, "DaysInWeek", 0) 
        _weeksSoFar = DataHelper.TryGetValueFromReader(Of Short)(reader, "WeeksSoFar", 0) 
        _mTDDayCount = DataHelper.TryGetValueFromReader(Of Short)(reader, "MTDDayCount", 0) 
        _mTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "MTDSales", 0) 
        _mTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "MTDSalesGross", 0) 
        _mTDBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "MTDBudget", 0) 
        _monthBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "MonthBudget", 0) 
        _qTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "QTDSales", 0) 
        _qTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "QTDSalesGross", 0) 
        _qTDBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "QTDBudget", 0) 
        _qtrBudget = DataHelper.TryGetValueFromReader(Of Double)(reader, "QtrBudget", 0) 
        ' LY reads use the same names as the row constructor. A column renamed in the query must
        ' be renamed in both lists and in Items.
        _weekSalesLY = DataHelper.TryGetValueFromReader(Of Double)(reader, "WeekSalesLY", 0) 
        _weekSalesLYGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "WeekSalesLYGross", 0) 
        _weekTrxCountLY = DataHelper.TryGetValueFromReader(Of Long)(reader, "WeekTrxCountLY", 0) 
        _mTDSalesLY = DataHelper.TryGetValueFromReader(Of Double)(reader, "MTDSalesLY", 0) 
        _mTDSalesLYGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "MTDSalesLYGross", 0) 
        _mTDTrxCountLY = DataHelper.TryGetValueFromReader(Of Long)(reader, "MTDTrxCountLY", 0) 
        _qTDSalesLY = DataHelper.TryGetValueFromReader(Of Double)(reader, "QTDSalesLY", 0) 
        _qTDSalesLYGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "QTDSalesLYGross", 0) 
        _foodWeekSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWeekSales", 0) 
        _foodWeekSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWeekSalesGross", 0) 
        _foodWeekSalesQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWeekSalesQty", 0) 
        _foodWeekUPT = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodWeekUPT", 0) 
        _foodMTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMTDSales", 0) 
        _foodMTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMTDSalesGross", 0) 
        _foodMTDSalesQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMTDSalesQty", 0) 
        _foodMarkoutQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMarkoutQty", 0) 
        _foodMarkoutAndSampleCOGS = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMarkoutAndSampleCOGS", 0) 
        _foodMTDMarkoutQty = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMTDMarkoutQty", 0) 
        _foodMTDMarkoutAndSampleCOGS = DataHelper.TryGetValueFromReader(Of Double)(reader, "FoodMTDMarkoutAndSampleCOGS", 0) 
        ' Store counts read as Short, matching the field type.
        _compWeekStore = DataHelper.TryGetValueFromReader(Of Short)(reader, "CompWeekStore", 0) 
        _compWeekSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompWeekSales", 0) 
        _compWeekSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompWeekSalesGross", 0) 
        _compWeekTrxCount = DataHelper.TryGetValueFromReader(Of Long)(reader, "CompWeekTrxCount", 0) 
        _compMTDStore = DataHelper.TryGetValueFromReader(Of Short)(reader, "CompMTDStore", 0) 
        _compMTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompMTDSales", 0) 
        _compMTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompMTDSalesGross", 0) 
        _compMTDTrxCount = DataHelper.TryGetValueFromReader(Of Long)(reader, "CompMTDTrxCount", 0) 
        _compQTDStore = DataHelper.TryGetValueFromReader(Of Short)(reader, "CompQTDStore", 0) 
        _compQTDSales = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompQTDSales", 0) 
        ' Last field read. The reader is still positioned on the same record here, because no Read
        ' was called.
        _compQTDSalesGross = DataHelper.TryGetValueFromReader(Of Double)(reader, "CompQTDSalesGross", 0) 
        ' Close runs only after every field above has been read. If one of those reads throws,
        ' this line is not reached and the reader stays open, even when closeAfterRead is True.
        If closeAfterRead Then
            ' Calls Close only. The reader object itself is not disposed in this constructor.
            reader.Close()
        End If
    End Sub
    
    ''' <summary>
    ''' Takes the non-generic IDictionary, so keys and values are Object. The Generic.Dictionary
    ''' returned by Items implements IDictionary and uses the very key names looked up below, so one
    ''' object's Items can be passed here.
    ''' </summary>
    Sub New(ByVal dictionary As IDictionary)
        
        ' The fallback for strings here is String.Empty, not Nothing as in the row and reader
        ' constructors.
        _entityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "EntityName", String.Empty) 
        ' String.Empty fallback, as the comment above notes for EntityName. This applies to all
        ' four string fields read from a dictionary.
        _ownerEntityName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OwnerEntityName", String.Empty) 
        _areaName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AreaName", String.Empty) 
        _fiscalWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FiscalWeek", String.Empty) 
        ' Dates use the same marker fallback here as in the row and reader constructors. Only the
        ' string fallbacks differ between the three loading paths.
        _fiscalWeekEndDate = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "FiscalWeekEndDate", MxConstants.DATETIME_NULL) 
        ' Numeric fallbacks stay 0 here, as in the other loading constructors.
        _weekTrxCount = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "WeekTrxCount", 0) 
        _weekSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSales", 0) 
        _weekSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSalesGross", 0) 
        _transactionAvg = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TransactionAvg", 0) 
        _weekBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WeekBudget", 0) 
        _daysInWeek = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "DaysInWeek", 0) 
        _weeksSoFar = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "WeeksSoFar", 0) 
        _mTDDayCount = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "MTDDayCount", 0) 
        _mTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MTDSales", 0) 
        _mTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MTDSalesGross", 0) 
        _mTDBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MTDBudget", 0) 
        _monthBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MonthBudget", 0) 
        _qTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QTDSales", 0) 
        _qTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QTDSalesGross", 0) 
        _qTDBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QTDBudget", 0) 
        _qtrBudget = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QtrBudget", 0) 
        _weekSalesLY = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSalesLY", 0) 
        _weekSalesLYGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WeekSalesLYGross", 0) 
        ' LY count read as Long. A dictionary built by Items stores it boxed as Long, matching the
        ' type requested.
        _weekTrxCountLY = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "WeekTrxCountLY", 0) 
        _mTDSalesLY = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MTDSalesLY", 0) 
        _mTDSalesLYGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "MTDSalesLYGross", 0) 
        _mTDTrxCountLY = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MTDTrxCountLY", 0) 
        _qTDSalesLY = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QTDSalesLY", 0) 
        _qTDSalesLYGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "QTDSalesLYGross", 0) 
        _foodWeekSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWeekSales", 0) 
        _foodWeekSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWeekSalesGross", 0) 
        _foodWeekSalesQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWeekSalesQty", 0) 
        _foodWeekUPT = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodWeekUPT", 0) 
        _foodMTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMTDSales", 0) 
        _foodMTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMTDSalesGross", 0) 
        _foodMTDSalesQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMTDSalesQty", 0) 
        _foodMarkoutQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMarkoutQty", 0) 
        _foodMarkoutAndSampleCOGS = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMarkoutAndSampleCOGS", 0) 
        _foodMTDMarkoutQty = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMTDMarkoutQty", 0) 
        _foodMTDMarkoutAndSampleCOGS = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "FoodMTDMarkoutAndSampleCOGS", 0) 
        ' Requested as Short. Items boxes the store counts as Short too, so a round trip keeps the
        ' type.
        _compWeekStore = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "CompWeekStore", 0) 
        _compWeekSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompWeekSales", 0) 
        _compWeekSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompWeekSalesGross", 0) 
        _compWeekTrxCount = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CompWeekTrxCount", 0) 
        _compMTDStore = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "CompMTDStore", 0) 
        _compMTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompMTDSales", 0) 
        _compMTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompMTDSalesGross", 0) 
        _compMTDTrxCount = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CompMTDTrxCount", 0) 
        _compQTDStore = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "CompQTDStore", 0) 
        _compQTDSales = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompQTDSales", 0) 
        ' No Close or cleanup is needed after this read. The dictionary is read only.
        _compQTDSalesGross = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "CompQTDSalesGross", 0) 
    End Sub

#End Region

#Region " EntityBase overrides "

    ''' <summary>
    ''' Lazily built snapshot of all fields, keyed by property name. Any setter that changes a value
    ''' resets it to Nothing. The constructors write the fields directly, but they run before
    ''' anything can build the cache, so they need no reset.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' Excluded from XML serialization. The _items field has no NonSerialized attribute, so
    ''' serialization under the Serializable attribute carries whatever cache exists at that moment.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Values are boxed copies taken at build time. The same Dictionary instance is
            ' returned until a setter clears it. Entries a caller adds, removes or overwrites
            ' therefore show up in later reads, and are never written back to the properties.
            If _items Is Nothing Then
                ' Created with the default string comparer, so keys are case-sensitive.
                ' Items("entityname") throws KeyNotFoundException because the entry is stored as
                ' "EntityName".
                _items = New Generic.Dictionary(Of String, Object)
                ' Dictionary.Add throws on a repeated key, so each name may appear only once.
                ' These keys, the constructor column names and the PropertyInformation names are
                ' separate string lists kept in step by hand.
                _items.Add("EntityName", _entityName)
                _items.Add("OwnerEntityName", _ownerEntityName)
                _items.Add("AreaName", _areaName)
                _items.Add("FiscalWeek", _fiscalWeek)
                ' Boxed as DateTime, so a consumer gets the stored ticks and Kind back through a
                ' cast.
                _items.Add("FiscalWeekEndDate", _fiscalWeekEndDate)
                ' Boxed as Long (Int64). Reading it back with DirectCast(..., Integer) throws
                ' InvalidCastException, while CLng or CType converts.
                _items.Add("WeekTrxCount", _weekTrxCount)
                ' Boxed as Double. A consumer needs DirectCast(..., Double) or a converting cast,
                ' not a cast to Decimal straight from the box.
                _items.Add("WeekSales", _weekSales)
                _items.Add("WeekSalesGross", _weekSalesGross)
                _items.Add("TransactionAvg", _transactionAvg)
                _items.Add("WeekBudget", _weekBudget)
                ' Boxed as Short (Int16). As with the Long entries, DirectCast to Integer fails
                ' and only a converting cast succeeds.
                _items.Add("DaysInWeek", _daysInWeek)
                _items.Add("WeeksSoFar", _weeksSoFar)
                _items.Add("MTDDayCount", _mTDDayCount)
                _items.Add("MTDSales", _mTDSales)
                _items.Add("MTDSalesGross", _mTDSalesGross)
                _items.Add("MTDBudget", _mTDBudget)
                _items.Add("MonthBudget", _monthBudget)
                _items.Add("QTDSales", _qTDSales)
                _items.Add("QTDSalesGross", _qTDSalesGross)
                _items.Add("QTDBudget", _qTDBudget)
                _items.Add("QtrBudget", _qtrBudget)
                _items.Add("WeekSalesLY", _weekSalesLY)
                _items.Add("WeekSalesLYGross", _weekSalesLYGross)
                _items.Add("WeekTrxCountLY", _weekTrxCountLY)
                _items.Add("MTDSalesLY", _mTDSalesLY)
                _items.Add("MTDSalesLYGross", _mTDSalesLYGross)
                _items.Add("MTDTrxCountLY", _mTDTrxCountLY)
                _items.Add("QTDSalesLY", _qTDSalesLY)
                _items.Add("QTDSalesLYGross", _qTDSalesLYGross)
                _items.Add("FoodWeekSales", _foodWeekSales)
                _items.Add("FoodWeekSalesGross", _foodWeekSalesGross)
                _items.Add("FoodWeekSalesQty", _foodWeekSalesQty)
                _items.Add("FoodWeekUPT", _foodWeekUPT)
                _items.Add("FoodMTDSales", _foodMTDSales)
                _items.Add("FoodMTDSalesGross", _foodMTDSalesGross)
                _items.Add("FoodMTDSalesQty", _foodMTDSalesQty)
                _items.Add("FoodMarkoutQty", _foodMarkoutQty)
                _items.Add("FoodMarkoutAndSampleCOGS", _foodMarkoutAndSampleCOGS)
                _items.Add("FoodMTDMarkoutQty", _foodMTDMarkoutQty)
                _items.Add("FoodMTDMarkoutAndSampleCOGS", _foodMTDMarkoutAndSampleCOGS)
                ' Comp store counts are boxed as Short like the day counts, and the comp
                ' transaction counts as Long.
                _items.Add("CompWeekStore", _compWeekStore)
                _items.Add("CompWeekSales", _compWeekSales)
                _items.Add("CompWeekSalesGross", _compWeekSalesGross)
                _items.Add("CompWeekTrxCount", _compWeekTrxCount)
                _items.Add("CompMTDStore", _compMTDStore)
                _items.Add("CompMTDSales", _compMTDSales)
                _items.Add("CompMTDSalesGross", _compMTDSalesGross)
                _items.Add("CompMTDTrxCount", _compMTDTrxCount)
                _items.Add("CompQTDStore", _compQTDStore)
                _items.Add("CompQTDSales", _compQTDSales)
                ' The build ends with 51 entries, one per property, in the same order as the
                ' fields.
                _items.Add("CompQTDSalesGross", _compQTDSalesGross)
            End If
            ' Returns the cached instance itself, not a copy.
            Return _items
        End Get
    End Property
#End Region
    
#Region " Public Shared Properties "
    
    ''' <summary>
    ''' Shared, so it is one field for the whole type and is never serialized with an instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As WeeklyDashboardDMReportData
    ''' <summary>
    ''' Built on first access, and every later call returns that same shared instance. Changing a
    ''' property on it changes it for every caller of Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklyDashboardDMReportData
        Get
            ' _empty is Shared, so it stays Nothing only until the first read anywhere in the
            ' application domain. After that, every caller receives the object built below.
            If _empty Is Nothing Then
                ' Built with the parameterless constructor, so every field starts at its
                ' initializer before the With block adjusts the strings and the date.
                Dim emptyInstance As New WeeklyDashboardDMReportData()
                With emptyInstance
                    ' These assignments go through the setters. The numeric properties already
                    ' hold 0, so their setters raise nothing. The strings move from Nothing to
                    ' String.Empty, and each raises a notification on the new instance. Empty
                    ' therefore differs from an object made by the parameterless constructor: it
                    ' holds String.Empty in the strings, and MxConstants.DATETIME_NULL in
                    ' FiscalWeekEndDate in place of the default DateTime.
                    .EntityName  = String.Empty 
                    ' Each string setter also sets _items to Nothing, which it already is. No
                    ' cache is actually dropped while this block runs.
                    .OwnerEntityName  = String.Empty 
                    .AreaName  = String.Empty 
                    .FiscalWeek  = String.Empty 
                    ' Goes through the setter. If the marker has the same ticks as the default
                    ' DateTime, nothing is stored or raised; otherwise the marker is stored and
                    ' FiscalWeekEndDate is reported.
                    .FiscalWeekEndDate  = MxConstants.DATETIME_NULL 
                    ' The Integer literal 0 widens to Long, and Long.Equals against the existing 0
                    ' is True.
                    .WeekTrxCount  = 0 
                    ' The Integer literal 0 converts to Double 0.0, which equals the field's 0.0.
                    .WeekSales  = 0 
                    .WeekSalesGross  = 0 
                    .TransactionAvg  = 0 
                    .WeekBudget  = 0 
                    ' A constant 0 fits in Short, so this narrowing assignment compiles even under
                    ' Option Strict On, because the value is a constant in range.
                    .DaysInWeek  = 0 
                    .WeeksSoFar  = 0 
                    .MTDDayCount  = 0 
                    .MTDSales  = 0 
                    .MTDSalesGross  = 0 
                    .MTDBudget  = 0 
                    .MonthBudget  = 0 
                    .QTDSales  = 0 
                    .QTDSalesGross  = 0 
                    .QTDBudget  = 0 
                    .QtrBudget  = 0 
                    .WeekSalesLY  = 0 
                    .WeekSalesLYGross  = 0 
                    .WeekTrxCountLY  = 0 
                    .MTDSalesLY  = 0 
                    .MTDSalesLYGross  = 0 
                    .MTDTrxCountLY  = 0 
                    .QTDSalesLY  = 0 
                    .QTDSalesLYGross  = 0 
                    .FoodWeekSales  = 0 
                    .FoodWeekSalesGross  = 0 
                    .FoodWeekSalesQty  = 0 
                    .FoodWeekUPT  = 0 
                    .FoodMTDSales  = 0 
                    .FoodMTDSalesGross  = 0 
                    .FoodMTDSalesQty  = 0 
                    .FoodMarkoutQty  = 0 
                    .FoodMarkoutAndSampleCOGS  = 0 
                    .FoodMTDMarkoutQty  = 0 
                    .FoodMTDMarkoutAndSampleCOGS  = 0 
                    ' The comp store counts are assigned the same way as DaysInWeek, through a
                    ' constant narrowed to Short.
                    .CompWeekStore  = 0 
                    .CompWeekSales  = 0 
                    .CompWeekSalesGross  = 0 
                    .CompWeekTrxCount  = 0 
                    .CompMTDStore  = 0 
                    .CompMTDSales  = 0 
                    .CompMTDSalesGross  = 0 
                    .CompMTDTrxCount  = 0 
                    .CompQTDStore  = 0 
                    .CompQTDSales  = 0 
                    .CompQTDSalesGross  = 0 
                End With
                ' Stored only after all 51 assignments have run. Code outside this block therefore
                ' receives the instance with the strings and date already set.
                _empty = emptyInstance
            End If
            ' Returns the shared instance itself. A reference test against Empty is true only for
            ' this object; a separately built object with the same values is a different
            ' reference.
            Return _empty
        End Get
    End Property

#End Region
    
#Region " Public Shared Methods "

    ''' <summary>
    ''' Lists the properties in declaration order, looking each one up by name. Type.GetProperty
    ''' returns Nothing for a name that no longer exists. Renaming a property without updating its
    ''' string here adds a Nothing entry instead of failing at compile time.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' A new collection on each call, so one caller's changes to it do not reach later calls.
        Dim coll As New PropertyInfoCollection
        ' Uses GetType of this class rather than the runtime type, so properties added by a
        ' derived class are not listed.
        Dim type As System.Type = GetType(WeeklyDashboardDMReportData)
        ' GetProperty with a name alone searches public members by exact case. Each name here
        ' matches a Public property above, and the order matches the constructor parameters and
        ' the Items keys.
        coll.Add(type.GetProperty("EntityName"))
        coll.Add(type.GetProperty("OwnerEntityName"))
        coll.Add(type.GetProperty("AreaName"))
        coll.Add(type.GetProperty("FiscalWeek"))
        ' Its PropertyType is DateTime. Across this list, consumers mapping types meet String,
        ' DateTime, Long, Double and Short.
        coll.Add(type.GetProperty("FiscalWeekEndDate"))
        coll.Add(type.GetProperty("WeekTrxCount"))
        coll.Add(type.GetProperty("WeekSales"))
        coll.Add(type.GetProperty("WeekSalesGross"))
        coll.Add(type.GetProperty("TransactionAvg"))
        coll.Add(type.GetProperty("WeekBudget"))
        coll.Add(type.GetProperty("DaysInWeek"))
        coll.Add(type.GetProperty("WeeksSoFar"))
        coll.Add(type.GetProperty("MTDDayCount"))
        coll.Add(type.GetProperty("MTDSales"))
        coll.Add(type.GetProperty("MTDSalesGross"))
        coll.Add(type.GetProperty("MTDBudget"))
        coll.Add(type.GetProperty("MonthBudget"))
        coll.Add(type.GetProperty("QTDSales"))
        coll.Add(type.GetProperty("QTDSalesGross"))
        coll.Add(type.GetProperty("QTDBudget"))
        coll.Add(type.GetProperty("QtrBudget"))
        coll.Add(type.GetProperty("WeekSalesLY"))
        coll.Add(type.GetProperty("WeekSalesLYGross"))
        coll.Add(type.GetProperty("WeekTrxCountLY"))
        coll.Add(type.GetProperty("MTDSalesLY"))
        coll.Add(type.GetProperty("MTDSalesLYGross"))
        coll.Add(type.GetProperty("MTDTrxCountLY"))
        coll.Add(type.GetProperty("QTDSalesLY"))
        coll.Add(type.GetProperty("QTDSalesLYGross"))
        ' The food properties follow the LY ones here, in the same position they hold among the
        ' fields and in Items.
        coll.Add(type.GetProperty("FoodWeekSales"))
        coll.Add(type.GetProperty("FoodWeekSalesGross"))
        coll.Add(type.GetProperty("FoodWeekSalesQty"))
        coll.Add(type.GetProperty("FoodWeekUPT"))
        coll.Add(type.GetProperty("FoodMTDSales"))
        coll.Add(type.GetProperty("FoodMTDSalesGross"))
        coll.Add(type.GetProperty("FoodMTDSalesQty"))
        coll.Add(type.GetProperty("FoodMarkoutQty"))
        coll.Add(type.GetProperty("FoodMarkoutAndSampleCOGS"))
        coll.Add(type.GetProperty("FoodMTDMarkoutQty"))
        coll.Add(type.GetProperty("FoodMTDMarkoutAndSampleCOGS"))
        coll.Add(type.GetProperty("CompWeekStore"))
        coll.Add(type.GetProperty("CompWeekSales"))
        coll.Add(type.GetProperty("CompWeekSalesGross"))
        coll.Add(type.GetProperty("CompWeekTrxCount"))
        coll.Add(type.GetProperty("CompMTDStore"))
        coll.Add(type.GetProperty("CompMTDSales"))
        coll.Add(type.GetProperty("CompMTDSalesGross"))
        coll.Add(type.GetProperty("CompMTDTrxCount"))
        coll.Add(type.GetProperty("CompQTDStore"))
        coll.Add(type.GetProperty("CompQTDSales"))
        ' Last of 51 entries, matching the count of properties and Items keys.
        coll.Add(type.GetProperty("CompQTDSalesGross"))
        Return coll
    End Function

    ''' <summary>
    ''' Delegates to PropertyInformation, so it builds a new collection with the same entries in the
    ''' same order on every call.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Same content as PropertyInformation. The reader constructor reads exactly the column
        ' names listed there, so one list serves both.
        Return PropertyInformation()
    End Function

#End Region

End Class
End Namespace
