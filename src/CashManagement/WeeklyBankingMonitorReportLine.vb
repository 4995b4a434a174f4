' Holds one line of a weekly banking monitor report: five text columns that place the line
' (country, state, area, entity, report level) and nineteen Decimal amounts covering tender types,
' sales, tendered totals and variances. A line can be built from positional arguments, from a
' DataRow, or from a dictionary that uses the same column names, and each of these writes the
' private fields directly. Items exposes the values as a name-to-value dictionary that is built on
' first read, and every setter discards it after a real change so the next read rebuilds it.
' Setters call OnPropertyChanged only when the new value differs. Empty returns one shared blank
' line, and PropertyInformation lists the 24 properties through reflection in column order.
Imports System.Collections.Generic

Imports RENVATEC.Utilities

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace CashManagement
	''' <summary>
	''' Serializable marks the class for .NET runtime serialization of its instance fields, and that
	''' includes the cached _items dictionary alongside the column values.
	''' </summary>
	<Serializable()> _
	Public Class WeeklyBankingMonitorReportLine
     Inherits EntityBase

#Region "Class Members"

		''' <summary>
		''' DebuggerBrowsable Never hides the field from the debugger's variable windows, so a
		''' maintainer inspecting a line sees only the public properties. Every backing field below
		''' carries the same attribute.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _country As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _state As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _area As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _entity As String
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _reportLevel As String

		''' <summary>
		''' Amount fields start at zero. An instance built with the parameterless constructor
		''' therefore reports 0 for every amount until a setter or another constructor assigns a
		''' value.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _cash As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _eFTPOS As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _amex As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _diners As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _pettyCash As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _cheque As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _vouchers As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _creditCatering As Decimal = 0.0

		''' <summary>
		''' Sales and the two tendered totals are stored as given. No code in this class derives
		''' them from the tender amounts above.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _sales As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _tenderedTotal As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _tenderedStore As Decimal = 0.0

		''' <summary>
		''' These are the eight variance figures: overall final and initial, five numbered periods
		''' and month-to-date. They are handled in this same order by the constructors, Items and
		''' PropertyInformation.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVariance As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _initialVariance As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVariancePeriod1 As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVariancePeriod2 As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVariancePeriod3 As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVariancePeriod4 As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVariancePeriod5 As Decimal = 0.0
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _finalVarianceMonthToDate As Decimal = 0.0

		''' <summary>
		''' Shared backing for Empty. It is created on the first read of Empty and is then reused by
		''' every caller for the life of the application domain.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As WeeklyBankingMonitorReportLine

#End Region

#Region "Constructors"

		''' <summary>
		''' Leaves the five text fields as Nothing and every amount at zero. Empty starts from this
		''' constructor and then assigns values through the setters.
		''' </summary>
		Public Sub New()
			MyBase.New()
		End Sub

		''' <summary>
		''' Takes all 24 values in field order. Every parameter after the five strings is a Decimal,
		''' so passing two amounts in swapped positions still compiles and stores them in the wrong
		''' columns.
		''' </summary>
		Public Sub New(ByVal country As String, _
							ByVal state As String, _
							ByVal area As String, _
							ByVal entity As String, _
							ByVal reportLevel As String, _
							ByVal cash As Decimal, _
							ByVal eFTPOS As Decimal, _
							ByVal amex As Decimal, _
							ByVal diners As Decimal, _
							ByVal pettyCash As Decimal, _
							ByVal cheque As Decimal, _
							ByVal vouchers As Decimal, _
							ByVal creditCatering As Decimal, _
							ByVal sales As Decimal, _
							ByVal tenderedTotal As Decimal, _
							ByVal tenderedStore As Decimal, _
							ByVal finalVariance As Decimal, _
							ByVal initialVariance As Decimal, _
							ByVal finalVariancePeriod1 As Decimal, _
							ByVal finalVariancePeriod2 As Decimal, _
							ByVal finalVariancePeriod3 As Decimal, _
							ByVal finalVariancePeriod4 As Decimal, _
							ByVal finalVariancePeriod5 As Decimal, _
							ByVal finalVarianceMonthToDate As Decimal)
			' Fields are written directly rather than through the setters, so construction raises
			' no PropertyChanged notification and _items stays unbuilt until Items is first read.
			MyBase.New()
			_country = country
			_state = state
			_area = area
			_entity = entity
			_reportLevel = reportLevel
			' Amounts keep the Decimal scale they were passed with. For example, 5 and 5.00 remain
			' distinct when formatted even though the setters treat them as equal.
			_cash = cash
			_eFTPOS = eFTPOS
			_amex = amex
			_diners = diners
			_pettyCash = pettyCash
			_cheque = cheque
			_vouchers = vouchers
			_creditCatering = creditCatering
			_sales = sales
			_tenderedTotal = tenderedTotal
			_tenderedStore = tenderedStore
			_finalVariance = finalVariance
			_initialVariance = initialVariance
			_finalVariancePeriod1 = finalVariancePeriod1
			_finalVariancePeriod2 = finalVariancePeriod2
			_finalVariancePeriod3 = finalVariancePeriod3
			_finalVariancePeriod4 = finalVariancePeriod4
			_finalVariancePeriod5 = finalVariancePeriod5
			_finalVarianceMonthToDate = finalVarianceMonthToDate
		End Sub

		''' <summary>
		''' Reads each column by name through DataHelper.TryGetValueFromRow. It passes Nothing as
		''' the third argument for text columns and Decimal.Zero for amounts. The dictionary
		''' constructor below passes String.Empty instead, so wherever the helper returns its third
		''' argument, text is Nothing on this path but "" on that one.
		''' </summary>
		Public Sub New(ByVal row As DataRow)
			' These column names must match the keys that Items writes and that the dictionary
			' constructor reads. Renaming one in only one place breaks moving a line through Items
			' and back.
			_country = DataHelper.TryGetValueFromRow(Of String)(row, "Country", Nothing)
			_state = DataHelper.TryGetValueFromRow(Of String)(row, "State", Nothing)
			_area = DataHelper.TryGetValueFromRow(Of String)(row, "Area", Nothing)
			_entity = DataHelper.TryGetValueFromRow(Of String)(row, "Entity", Nothing)
			_reportLevel = DataHelper.TryGetValueFromRow(Of String)(row, "ReportLevel", Nothing)
			_cash = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Cash", Decimal.Zero)
			_eFTPOS = DataHelper.TryGetValueFromRow(Of Decimal)(row, "EFTPOS", Decimal.Zero)
			_amex = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Amex", Decimal.Zero)
			_diners = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Diners", Decimal.Zero)
			_pettyCash = DataHelper.TryGetValueFromRow(Of Decimal)(row, "PettyCash", Decimal.Zero)
			_cheque = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Cheque", Decimal.Zero)
			_vouchers = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Vouchers", Decimal.Zero)
			_creditCatering = DataHelper.TryGetValueFromRow(Of Decimal)(row, "CreditCatering", Decimal.Zero)
			_sales = DataHelper.TryGetValueFromRow(Of Decimal)(row, "Sales", Decimal.Zero)
			_tenderedTotal = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TenderedTotal", Decimal.Zero)
			_tenderedStore = DataHelper.TryGetValueFromRow(Of Decimal)(row, "TenderedStore", Decimal.Zero)
			_finalVariance = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVariance", Decimal.Zero)
			_initialVariance = DataHelper.TryGetValueFromRow(Of Decimal)(row, "InitialVariance", Decimal.Zero)
      ' The period columns are read one by one by literal name, so a source with a sixth period
      ' has nowhere to put it in this class.
      _finalVariancePeriod1 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVariancePeriod1", Decimal.Zero)
      _finalVariancePeriod2 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVariancePeriod2", Decimal.Zero)
			_finalVariancePeriod3 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVariancePeriod3", Decimal.Zero)
			_finalVariancePeriod4 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVariancePeriod4", Decimal.Zero)
			_finalVariancePeriod5 = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVariancePeriod5", Decimal.Zero)
			_finalVarianceMonthToDate = DataHelper.TryGetValueFromRow(Of Decimal)(row, "FinalVarianceMonthToDate", Decimal.Zero)
		End Sub

		''' <summary>
		''' Uses the same 24 keys that Items writes, so a dictionary obtained from Items supplies an
		''' entry for every field read here.
		''' </summary>
		Public Sub New(ByVal dictionary As IDictionary)
			_country = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Country", String.Empty)
			_state = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "State", String.Empty)
			_area = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Area", String.Empty)
			_entity = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Entity", String.Empty)
			_reportLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ReportLevel", String.Empty)
			' The literal 0 is an Integer widened to Decimal for the Of Decimal argument. It gives
			' the same zero that the DataRow constructor passes as Decimal.Zero.
			_cash = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Cash",0)
			_eFTPOS = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "EFTPOS",0)
			_amex = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Amex",0)
			_diners = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Diners",0)
			_pettyCash = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "PettyCash",0)
			_cheque = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Cheque",0)
			_vouchers = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Vouchers",0)
      _creditCatering = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "CreditCatering", 0)
      _sales = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "Sales", 0)
      _tenderedTotal = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TenderedTotal", 0)
      _tenderedStore = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "TenderedStore", 0)
      _finalVariance = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVariance", 0)
      _initialVariance = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "InitialVariance", 0)
			_finalVariancePeriod1 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVariancePeriod1", 0)
			_finalVariancePeriod2 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVariancePeriod2", 0)
      _finalVariancePeriod3 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVariancePeriod3", 0)
      _finalVariancePeriod4 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVariancePeriod4", 0)
      _finalVariancePeriod5 = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVariancePeriod5", 0)
      _finalVarianceMonthToDate = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "FinalVarianceMonthToDate", 0)
		End Sub

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' XmlIgnore keeps this computed dictionary out of XmlSerializer output. XML therefore carries
    ''' only the individual properties, and the cache is never written or restored that way.
    ''' </summary>
    <Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' Built on first read and then cached. Each setter sets _items to Nothing after a real
        ' change, so the next read rebuilds it from the current fields. Between changes, repeated
        ' reads return the same Dictionary instance.
        If (_items Is Nothing) Then
          _items = New System.Collections.Generic.Dictionary(Of String, Object)
          ' Dictionary.Add throws on a duplicate key, so each name may appear only once in this
          ' list. Amounts are boxed into Object as they are added, which makes the dictionary a
          ' snapshot that later setter calls do not alter.
          _items.Add("Country", _country)
          _items.Add("State", _state)
          _items.Add("Area", _area)
          _items.Add("Entity", _entity)
          _items.Add("ReportLevel", _reportLevel)
		  _items.Add("Cash", _cash)
		  _items.Add("EFTPOS", _eFTPOS)
		  _items.Add("Amex", _amex)
		  _items.Add("Diners", _diners)
		  _items.Add("PettyCash", _pettyCash)
		  _items.Add("Cheque", _cheque)
		  _items.Add("Vouchers", _vouchers)
		  _items.Add("CreditCatering", _creditCatering)
		  _items.Add("Sales", _sales)
		  _items.Add("TenderedTotal", _tenderedTotal)
		  _items.Add("TenderedStore", _tenderedStore)
		  _items.Add("FinalVariance", _finalVariance)
		  _items.Add("InitialVariance", _initialVariance)
		  _items.Add("FinalVariancePeriod1", _finalVariancePeriod1)
		  _items.Add("FinalVariancePeriod2", _finalVariancePeriod2)
		  _items.Add("FinalVariancePeriod3", _finalVariancePeriod3)
		  _items.Add("FinalVariancePeriod4", _finalVariancePeriod4)
		  _items.Add("FinalVariancePeriod5", _finalVariancePeriod5)
		  _items.Add("FinalVarianceMonthToDate", _finalVarianceMonthToDate)
		 End If
		  ' Returns the cached instance itself. A caller that adds or removes entries changes what
		  ' later readers of Items see, until a setter discards the dictionary.
		  Return _items
      End Get
    End Property

    ''' <summary>
    ''' Nothing here means the dictionary must be rebuilt. It starts as Nothing and returns to
    ''' Nothing whenever a setter stores a different value.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

    ''' <summary>
    ''' Gets the empty Weekly Banking Monitor Report Line.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As WeeklyBankingMonitorReportLine
      Get
        ' The first read creates and fills the instance, and later reads return that same object.
        ' Every caller therefore shares one mutable line, and a setter called on it changes it for
        ' all of them.
        If (_empty Is Nothing) Then
          Dim emptyInstance As New WeeklyBankingMonitorReportLine()
          With emptyInstance
            ' The text fields start as Nothing, so assigning String.Empty passes the first null
            ' test in each string setter, stores "" and raises PropertyChanged. This is why
            ' Empty's text properties read "" while a parameterless instance reads Nothing.
            .Country = String.Empty
            .State = String.Empty
            .Area = String.Empty
            .Entity = String.Empty
            .ReportLevel = String.Empty
			' Amount fields are already zero from their initializers. In each amount setter
			' Decimal.Zero equals the stored zero, so these assignments change nothing and raise
			' no event.
			.Cash = Decimal.Zero
			.EFTPOS = Decimal.Zero
			.Amex = Decimal.Zero
			.Diners = Decimal.Zero
			.PettyCash = Decimal.Zero
			.Cheque = Decimal.Zero
			.Vouchers = Decimal.Zero
			.CreditCatering = Decimal.Zero
			.Sales = Decimal.Zero
			.TenderedTotal = Decimal.Zero
			.TenderedStore = Decimal.Zero
			.FinalVariance = Decimal.Zero
			.InitialVariance = Decimal.Zero
			.FinalVariancePeriod1 = Decimal.Zero
			.FinalVariancePeriod2 = Decimal.Zero
			.FinalVariancePeriod3 = Decimal.Zero
			.FinalVariancePeriod4 = Decimal.Zero
			.FinalVariancePeriod5 = Decimal.Zero
			.FinalVarianceMonthToDate = Decimal.Zero
          End With
          ' Stored only after every property has been set, so _empty never refers to a partly
          ' filled instance.
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property

		Public Overridable Property Country() As String
			Get
				Return _country
			End Get
			Set(ByVal value As String)
        ' The three alternatives cover Nothing to text, text to different text, and text to
        ' Nothing. Because of OrElse and AndAlso short-circuiting, _country.Equals runs only when
        ' value is not Nothing and the first test has failed, which means _country is not Nothing
        ' either. String.Equals is case-sensitive, so "nsw" to "NSW" counts as a change.
        If ((_country Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _country.Equals(value)) OrElse (value Is Nothing AndAlso _country IsNot Nothing)) Then
          _country = value
          ' The event is raised before _items is cleared. A handler that reads Items during the
          ' notification gets the dictionary built from the old values, and it keeps that
          ' dictionary after this setter discards it.
          ' Cause re-generation of items.
          _items = Nothing
          ' Items was set to Nothing on the line above. A handler that reads Items during this
          ' notification therefore gets a dictionary rebuilt from the new value.
          OnPropertyChanged("Country")
        End If
			End Set
		End Property

		Public Overridable Property State() As String
			Get
				Return _state
			End Get
			Set(ByVal value As String)
        ' Uses the same null-aware test as Country. Assigning "" to a line whose State is Nothing
        ' counts as a change and raises the event, because the first alternative sees Nothing
        ' becoming a non-null value.
        If ((_state Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _state.Equals(value)) OrElse (value Is Nothing AndAlso _state IsNot Nothing)) Then
          _state = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("State")
        End If
			End Set
		End Property


		Public Overridable Property Area() As String
			Get
				Return _area
			End Get
			Set(ByVal value As String)
        ' When the value is unchanged, the field, Items and listeners are all left alone, so
        ' assigning the current value again does nothing.
        If ((_area Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _area.Equals(value)) OrElse (value Is Nothing AndAlso _area IsNot Nothing)) Then
          _area = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Area")
        End If
			End Set
		End Property

		Public Overridable Property Entity() As String
			Get
				Return _entity
			End Get
			Set(ByVal value As String)
        ' The order is: store the field, discard Items, then notify. Handlers therefore see the
        ' new Entity both through the property and through a rebuilt Items.
        If ((_entity Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _entity.Equals(value)) OrElse (value Is Nothing AndAlso _entity IsNot Nothing)) Then
          _entity = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Entity")
        End If
			End Set
		End Property


		Public Overridable Property ReportLevel() As String
			Get
				Return _reportLevel
			End Get
			Set(ByVal value As String)
        ' Any character difference counts, including case and trailing spaces. For example, "Store
        ' " to "Store" raises ReportLevel.
        If ((_reportLevel Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _reportLevel.Equals(value)) OrElse (value Is Nothing AndAlso _reportLevel IsNot Nothing)) Then
          _reportLevel = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("ReportLevel")
        End If
			End Set
		End Property

		Public Overridable Property Cash() As Decimal
			Get
				Return _cash
			End Get
			Set(ByVal value As Decimal)
        ' CObj boxes the Decimal into a non-null object, so the Is Nothing and IsNot Nothing tests
        ' never decide the result, and the condition reduces to Not _cash.Equals(value).
        ' Decimal.Equals compares numeric value, not scale. Changing 10.5 to 10.50 raises nothing
        ' and keeps the old scale, while 10.5 to 10.51 raises Cash.
        If ((CObj(_cash) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cash.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cash) IsNot Nothing)) Then
          _cash = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Cash")
        End If
			End Set
		End Property

		Public Overridable Property EFTPOS() As Decimal
			Get
				Return _eFTPOS
			End Get
			Set(ByVal value As Decimal)
        ' Uses the same boxed comparison as Cash. No range check is applied to any amount, so
        ' negative values are stored and announced like any other.
        If ((CObj(_eFTPOS) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _eFTPOS.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_eFTPOS) IsNot Nothing)) Then
          _eFTPOS = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("EFTPOS")
        End If
			End Set
		End Property

		Public Overridable Property Amex() As Decimal
			Get
				Return _amex
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_amex) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _amex.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_amex) IsNot Nothing)) Then
          _amex = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Amex")
        End If
			End Set
		End Property

		Public Overridable Property Diners() As Decimal
			Get
				Return _diners
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_diners) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _diners.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_diners) IsNot Nothing)) Then
          _diners = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Diners")
        End If
			End Set
		End Property

		Public Overridable Property PettyCash() As Decimal
			Get
				Return _pettyCash
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_pettyCash) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _pettyCash.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_pettyCash) IsNot Nothing)) Then
          _pettyCash = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("PettyCash")
        End If
			End Set
		End Property


		Public Overridable Property Cheque() As Decimal
			Get
				Return _cheque
			End Get
			Set(ByVal value As Decimal)
        ' Cheque follows the pattern of every amount setter: store, discard Items, notify with the
        ' literal property name.
        If ((CObj(_cheque) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _cheque.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_cheque) IsNot Nothing)) Then
          _cheque = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Cheque")
        End If
			End Set
		End Property

		Public Overridable Property Vouchers() As Decimal
			Get
				Return _vouchers
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_vouchers) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vouchers.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vouchers) IsNot Nothing)) Then
          _vouchers = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Vouchers")
        End If
			End Set
		End Property

		Public Overridable Property CreditCatering() As Decimal
			Get
				Return _creditCatering
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_creditCatering) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _creditCatering.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_creditCatering) IsNot Nothing)) Then
          _creditCatering = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("CreditCatering")
        End If
			End Set
		End Property


		Public Overridable Property Sales() As Decimal
			Get
				Return _sales
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_sales) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sales.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_sales) IsNot Nothing)) Then
          _sales = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("Sales")
        End If
			End Set
		End Property

		''' <summary>
		''' No setter recomputes another property. Changing Cash or EFTPOS leaves TenderedTotal,
		''' Sales and the variances exactly as they were stored.
		''' </summary>
		Public Overridable Property TenderedTotal() As Decimal
			Get
				Return _tenderedTotal
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_tenderedTotal) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _tenderedTotal.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tenderedTotal) IsNot Nothing)) Then
          _tenderedTotal = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("TenderedTotal")
        End If
			End Set
		End Property

		Public Overridable Property TenderedStore() As Decimal
			Get
				Return _tenderedStore
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_tenderedStore) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _tenderedStore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_tenderedStore) IsNot Nothing)) Then
          _tenderedStore = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("TenderedStore")
        End If
			End Set
		End Property

		''' <summary>
		''' FinalVariance is kept independently of InitialVariance and the period figures. Nothing
		''' here checks that they agree.
		''' </summary>
		Public Overridable Property FinalVariance() As Decimal
			Get
				Return _finalVariance
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_finalVariance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVariance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVariance) IsNot Nothing)) Then
          _finalVariance = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVariance")
        End If
			End Set
		End Property

		Public Overridable Property InitialVariance() As Decimal
			Get
				Return _initialVariance
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_initialVariance) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _initialVariance.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_initialVariance) IsNot Nothing)) Then
          _initialVariance = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("InitialVariance")
        End If
			End Set
		End Property

		Public Overridable Property FinalVariancePeriod1() As Decimal
			Get
				Return _finalVariancePeriod1
			End Get
			Set(ByVal value As Decimal)
        ' The five period setters and month-to-date pass their own name string to
        ' OnPropertyChanged. Those strings must be kept in step if a property is renamed.
        If ((CObj(_finalVariancePeriod1) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVariancePeriod1.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVariancePeriod1) IsNot Nothing)) Then
          _finalVariancePeriod1 = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVariancePeriod1")
        End If
			End Set
		End Property

		Public Overridable Property FinalVariancePeriod2() As Decimal
			Get
				Return _finalVariancePeriod2
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_finalVariancePeriod2) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVariancePeriod2.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVariancePeriod2) IsNot Nothing)) Then
          _finalVariancePeriod2 = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVariancePeriod2")
        End If
			End Set
		End Property

		Public Overridable Property FinalVariancePeriod3() As Decimal
			Get
				Return _finalVariancePeriod3
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_finalVariancePeriod3) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVariancePeriod3.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVariancePeriod3) IsNot Nothing)) Then
          _finalVariancePeriod3 = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVariancePeriod3")
        End If
			End Set
		End Property

		Public Overridable Property FinalVariancePeriod4() As Decimal
			Get
				Return _finalVariancePeriod4
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_finalVariancePeriod4) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVariancePeriod4.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVariancePeriod4) IsNot Nothing)) Then
          _finalVariancePeriod4 = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVariancePeriod4")
        End If
			End Set
		End Property

		Public Overridable Property FinalVariancePeriod5() As Decimal
			Get
				Return _finalVariancePeriod5
			End Get
			Set(ByVal value As Decimal)
        If ((CObj(_finalVariancePeriod5) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVariancePeriod5.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVariancePeriod5) IsNot Nothing)) Then
          _finalVariancePeriod5 = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVariancePeriod5")
        End If
			End Set
		End Property

		Public Overridable Property FinalVarianceMonthToDate() As Decimal
			Get
				Return _finalVarianceMonthToDate
			End Get
			Set(ByVal value As Decimal)
        ' As with every amount, a real change here discards Items. A dictionary fetched earlier
        ' still shows the old month-to-date figure.
        If ((CObj(_finalVarianceMonthToDate) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _finalVarianceMonthToDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_finalVarianceMonthToDate) IsNot Nothing)) Then
          _finalVarianceMonthToDate = value
          ' Cause re-generation of items.
          _items = Nothing
          OnPropertyChanged("FinalVarianceMonthToDate")
        End If
			End Set
		End Property




#End Region

		''' <summary>
		''' Builds a new collection on every call, looking each property up by name with
		''' Type.GetProperty in the same order as the constructor parameters and the Items keys.
		''' Type.GetProperty returns Nothing when no public property has that name, so renaming a
		''' property means updating its string here too.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim properties As New PropertyInfoCollection()
			Dim lineType As Type = GetType(WeeklyBankingMonitorReportLine)

			properties.Add(lineType.GetProperty("Country"))
			properties.Add(lineType.GetProperty("State"))
			properties.Add(lineType.GetProperty("Area"))
			properties.Add(lineType.GetProperty("Entity"))
			properties.Add(lineType.GetProperty("ReportLevel"))

			properties.Add(lineType.GetProperty("Cash"))
			properties.Add(lineType.GetProperty("EFTPOS"))
			properties.Add(lineType.GetProperty("Amex"))
			properties.Add(lineType.GetProperty("Diners"))
			properties.Add(lineType.GetProperty("PettyCash"))
			properties.Add(lineType.GetProperty("Cheque"))
			properties.Add(lineType.GetProperty("Vouchers"))
			properties.Add(lineType.GetProperty("CreditCatering"))

			properties.Add(lineType.GetProperty("Sales"))
			properties.Add(lineType.GetProperty("TenderedTotal"))
			properties.Add(lineType.GetProperty("TenderedStore"))

			properties.Add(lineType.GetProperty("FinalVariance"))
			properties.Add(lineType.GetProperty("InitialVariance"))
			properties.Add(lineType.GetProperty("FinalVariancePeriod1"))
			properties.Add(lineType.GetProperty("FinalVariancePeriod2"))
			properties.Add(lineType.GetProperty("FinalVariancePeriod3"))
			properties.Add(lineType.GetProperty("FinalVariancePeriod4"))
			properties.Add(lineType.GetProperty("FinalVariancePeriod5"))
			properties.Add(lineType.GetProperty("FinalVarianceMonthToDate"))


			Return properties
		End Function

		''' <summary>
		''' Returns the result of PropertyInformation, so callers of either method get a fresh
		''' collection with the same 24 entries in the same order.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function


	End Class
End Namespace
