' Defines two report row entities with the same shape: a text key (a destination type in
' PeriodSummaryReport_3a, a day of the week in PeriodSummaryReport_3c), an integer store count and
' eight Double measures. An instance gets its values in one of three ways: from constructor
' arguments, from the row an IDataReader is positioned on, or from an IDictionary keyed by
' property name. After that, the private fields change only through property setters, which raise
' OnPropertyChanged when a value really changes. Every setter also clears the cached Items
' dictionary, and Items rebuilds it from the fields on the next read. PropertyInformation lists
' the same properties in the same order as Items.
Imports System
Imports System.Xml.Serialization
Imports System.Data
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace ClientSpecific.ZallaNor.Reporting
'''<summary>
''' PeriodSummaryReport_3a Business Object.  Inherits from EntityBase
'''</summary>
	<Serializable()> _
	Public Class PeriodSummaryReport_3a
		Inherits EntityBase

#Region "Internal Variables"

        ''' <summary>
        ''' Every backing field is hidden from the debugger's variable view, so inspecting an
        ''' instance shows the public properties rather than a second copy of each value as a field.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _destinationType As String
        ''' <summary>
        ''' Initialising with Nothing gives an Int32 its default of 0, and each Double below starts
        ''' at 0.0 the same way, so a fresh instance reports zeros rather than missing values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeCount As Int32 = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _averageScore As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _recommended As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _c As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _h As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _a As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _m As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _p As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _s As Double = Nothing
        ''' <summary>
        ''' Backs the Empty property. One instance is created on the first request and then returned
        ''' to every caller, because the field is Shared.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As PeriodSummaryReport_3a

#End Region

#Region "Public Properties (Getters/Setters)"

		''' <summary>
        ''' DestinationType Property
        ''' </summary>
        Public Overridable Property DestinationType() As String
			Get
 		        Return _destinationType
            End Get
            Set(ByVal value As String)
		        ' A change is detected in three cases: null to a value, a value to a different
		        ' value, and a value back to null. The first clause is tested before the second,
		        ' so Equals is never called on a null field. Assigning the same text twice does
		        ' nothing on the second call. A change only in letter case counts as different,
		        ' because String.Equals compares ordinally.
		        If (_destinationType Is Nothing And value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _destinationType.Equals(value)) OrElse (value Is Nothing AndAlso _destinationType IsNot Nothing) Then
                    _destinationType = value
					' The field is set before the event, so handlers that read the property see
					' the new value.
                    ' Drops the cached Items dictionary so the next read rebuilds it from the
                    ' current fields. A setter that did not clear it would leave Items showing old
                    ' values.
					_items = Nothing
                    OnPropertyChanged("DestinationType")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' StoreCount Property
        ''' </summary>
        Public Overridable Property StoreCount() As Int32
			Get
 		        Return _storeCount
            End Get
            Set(ByVal value As Int32)
		        ' A boxed value type is never Nothing, so only the middle clause can decide here,
		        ' and the setter acts exactly when Int32.Equals reports a different number. With
		        ' StoreCount at 5, assigning 5 leaves Items cached and raises nothing. Assigning 6
		        ' stores the new value, clears Items and raises the event.
		        If (CObj(_storeCount) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _storeCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_storeCount) IsNot Nothing) Then
                    _storeCount = value
					_items = Nothing
                    OnPropertyChanged("StoreCount")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' AverageScore Property
        ''' </summary>
        Public Overridable Property AverageScore() As Double
			Get
 		        Return _averageScore
            End Get
            Set(ByVal value As Double)
		        ' Double.Equals decides the change here. It treats NaN as equal to NaN and 0.0 as
		        ' equal to -0.0, so assigning NaN a second time, or -0.0 over 0.0, is ignored and
		        ' the field keeps its old value.
		        If (CObj(_averageScore) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _averageScore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageScore) IsNot Nothing) Then
                    _averageScore = value
					_items = Nothing
                    OnPropertyChanged("AverageScore")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' Recommended Property
        ''' </summary>
        Public Overridable Property Recommended() As Double
			Get
 		        Return _recommended
            End Get
            Set(ByVal value As Double)
		        ' The change test is the same as in AverageScore. The Items reset sits inside the
		        ' If, so an assignment that changes nothing keeps the cached dictionary.
		        If (CObj(_recommended) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _recommended.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_recommended) IsNot Nothing) Then
                    _recommended = value
					_items = Nothing
                    OnPropertyChanged("Recommended")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' C Property
        ''' </summary>
        Public Overridable Property C() As Double
			Get
 		        Return _c
            End Get
            Set(ByVal value As Double)
		        ' The text passed to OnPropertyChanged is the property's own name. Renaming a
		        ' property therefore means updating this literal, the Items key and the
		        ' PropertyInformation entry together.
		        If (CObj(_c) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _c.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_c) IsNot Nothing) Then
                    _c = value
					_items = Nothing
                    OnPropertyChanged("C")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' H Property
        ''' </summary>
        Public Overridable Property H() As Double
			Get
 		        Return _h
            End Get
            Set(ByVal value As Double)
		        ' Comparing with Equals rather than = is what lets NaN count as unchanged when it
		        ' is assigned over NaN, since NaN = NaN is False.
		        If (CObj(_h) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _h.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_h) IsNot Nothing) Then
                    _h = value
					_items = Nothing
                    OnPropertyChanged("H")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' A Property
        ''' </summary>
        Public Overridable Property A() As Double
			Get
 		        Return _a
            End Get
            Set(ByVal value As Double)
		        If (CObj(_a) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _a.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_a) IsNot Nothing) Then
                    _a = value
					_items = Nothing
                    OnPropertyChanged("A")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' M Property
        ''' </summary>
        Public Overridable Property M() As Double
			Get
 		        Return _m
            End Get
            Set(ByVal value As Double)
		        If (CObj(_m) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _m.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_m) IsNot Nothing) Then
                    _m = value
					_items = Nothing
                    OnPropertyChanged("M")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' P Property
        ''' </summary>
        Public Overridable Property P() As Double
			Get
 		        Return _p
            End Get
            Set(ByVal value As Double)
		        If (CObj(_p) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _p.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_p) IsNot Nothing) Then
                    _p = value
					_items = Nothing
                    OnPropertyChanged("P")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' S Property
        ''' </summary>
        Public Overridable Property S() As Double
			Get
 		        Return _s
            End Get
            Set(ByVal value As Double)
		        If (CObj(_s) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _s.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_s) IsNot Nothing) Then
                    _s = value
					_items = Nothing
                    OnPropertyChanged("S")
   		        End If
            End Set
        End Property


#End Region

#Region "Constructors"

		''' <summary>
		''' Basic Constructor
		''' </summary>
        Public Sub New()
            ' Leaves every field at its declared default (null text and zero numbers); Items is
            ' built on its first read.
            MyBase.New()
        End Sub

		''' <summary>
		''' Full Constructor.  Includes all properties of the PeriodSummaryReport_3a class.
		''' </summary>
        Public Sub New(ByVal destinationType As String, ByVal storeCount As Int32, ByVal averageScore As Double, ByVal recommended As Double, ByVal c As Double, ByVal h As Double, ByVal a As Double, ByVal m As Double, ByVal p As Double, ByVal s As Double)
            ' Fields are written directly rather than through the setters, so no PropertyChanged
            ' events fire during construction and there is no Items cache yet to clear.
            MyBase.New()
            _destinationType = destinationType
            _storeCount = storeCount
            _averageScore = averageScore
            _recommended = recommended
            _c = c
            _h = h
            _a = a
            _m = m
            _p = p
            _s = s
        End Sub

		''' <summary>
		''' Reader Constructor.  Sets properties via an IDataReader
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after this single row, which fits a one-row query. Code that loops
            ' over rows must use the two-argument form with False.
            Me.New(reader, True)
        End Sub

		''' <summary>
		''' Reader Constructor with option to not close the reader when finished
		''' </summary>
		Public Sub New(ByVal reader as IDataReader, ByVal closeAfterRead as Boolean)

            ' Reads only the row the reader is currently positioned on and never calls Read, so
            ' the caller must already have advanced the reader to a valid row.
            MyBase.New()

            ' Each column is looked up by the property's name. Nothing is passed as the third
            ' argument, which for the string is a null reference and for the Int32 and Double
            ' columns is 0.
            _destinationType = DataHelper.TryGetValueFromReader(Of String)(reader, "DestinationType", Nothing)
            _storeCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "StoreCount", Nothing)
            _averageScore = DataHelper.TryGetValueFromReader(Of Double)(reader, "AverageScore", Nothing)
            _recommended = DataHelper.TryGetValueFromReader(Of Double)(reader, "Recommended", Nothing)
            _c = DataHelper.TryGetValueFromReader(Of Double)(reader, "C", Nothing)
            _h = DataHelper.TryGetValueFromReader(Of Double)(reader, "H", Nothing)
            _a = DataHelper.TryGetValueFromReader(Of Double)(reader, "A", Nothing)
            _m = DataHelper.TryGetValueFromReader(Of Double)(reader, "M", Nothing)
            _p = DataHelper.TryGetValueFromReader(Of Double)(reader, "P", Nothing)
            _s = DataHelper.TryGetValueFromReader(Of Double)(reader, "S", Nothing)

			' Closing happens only after all ten fields are read. A reader closed here cannot be
			' used to read further rows.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub

		''' <summary>
		''' Dictionary Constructor.  Sets properties via an IDictionary
		''' </summary>
		Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            ' Looks up the same key names that Items produces, one per property.
            MyBase.New()

            ' The third argument for DestinationType is String.Empty here, whereas the reader
            ' constructor passes Nothing for the same column.
            _destinationType = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DestinationType", String.Empty)
            _storeCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "StoreCount", Nothing)
            _averageScore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AverageScore", Nothing)
            _recommended = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Recommended", Nothing)
            _c = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "C", Nothing)
            _h = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "H", Nothing)
            _a = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "A", Nothing)
            _m = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "M", Nothing)
            _p = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "P", Nothing)
            _s = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "S", Nothing)
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Cache behind Items. Any setter that changes a value sets it back to Nothing, and the
        ''' constructors leave it unset.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
		''' Returns a standardized Dictionary of public properties for this class mapped to their current value.
		''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
                ' Built only on the first read after construction or after a change, so repeated
                ' reads return the same dictionary instance.
                If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
   					' Values are captured from the fields at build time, so the numeric entries
   					' hold boxed copies of the numbers as they stood then. The keys follow the
   					' same order as PropertyInformation.
   					_items.Add("DestinationType", _destinationType)
					_items.Add("StoreCount", _storeCount)
					_items.Add("AverageScore", _averageScore)
					_items.Add("Recommended", _recommended)
					_items.Add("C", _c)
					_items.Add("H", _h)
					_items.Add("A", _a)
					_items.Add("M", _m)
					_items.Add("P", _p)
					_items.Add("S", _s)
				End If

				' Entries a caller changes in this dictionary are not written back to the fields,
				' and those changes last only until a setter clears the cache.
				Return _items
			End Get
        End Property

        ''' <summary>
        ''' Returns one shared instance with blank text and zero measures, created on first use.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As PeriodSummaryReport_3a
			Get
				' The instance is shared, so assigning any of its properties changes what every
				' later caller of Empty sees.
				If _empty Is Nothing Then
					Dim emptyInstance As New PeriodSummaryReport_3a()

					With emptyInstance
						' Goes through the setter. Nothing to String.Empty counts as a change, so
						' this raises a DestinationType notification on the new instance and
						' clears its Items cache.
						.DestinationType = String.Empty
						' These numeric assignments equal the declared defaults of 0, so Equals
						' finds no change and the setters do nothing.
						.StoreCount = 0
						.AverageScore = 0.0
						.Recommended = 0.0
						.C = 0.0
						.H = 0.0
						.A = 0.0
						.M = 0.0
						.P = 0.0
						.S = 0.0
					End With
					' The shared field is set only after all values are assigned, and every later
					' call returns it unchanged.
					_empty = emptyInstance
				End If

				Return _empty
			End Get
        End Property


#Region "Property Information"

		''' <summary>
		''' Retrieves a collection of PropertyInfo objects for all public properties.
		''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
			' A new collection is built on every call, so a caller can modify the result without
			' affecting later calls.
			Dim infos As New PropertyInfoCollection()

			' GetProperty returns Nothing for a name that does not exist. A property renamed
			' without updating these literals would hand Nothing to Add rather than fail at this
			' call.
			Dim reportType As Type = GetType(PeriodSummaryReport_3a)

			' The order here matches the Items keys and the full constructor's parameters.
			infos.Add(reportType.GetProperty("DestinationType"))
			infos.Add(reportType.GetProperty("StoreCount"))
			infos.Add(reportType.GetProperty("AverageScore"))
			infos.Add(reportType.GetProperty("Recommended"))
			infos.Add(reportType.GetProperty("C"))
			infos.Add(reportType.GetProperty("H"))
			infos.Add(reportType.GetProperty("A"))
			infos.Add(reportType.GetProperty("M"))
			infos.Add(reportType.GetProperty("P"))
			infos.Add(reportType.GetProperty("S"))

			Return infos
		End Function

		''' <summary>
		''' Returns the same list as PropertyInformation. The list class passes it when it builds a
		''' data reader over a collection of these rows.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() as PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

#End Region

	End Class



'''<summary>
''' PeriodSummaryReport_3c Business Object.  Inherits from EntityBase
'''</summary>
	<Serializable()> _
	Public Class PeriodSummaryReport_3c
		Inherits EntityBase

#Region "Internal Variables"

        ''' <summary>
        ''' Same layout as PeriodSummaryReport_3a, with day-of-the-week text in place of the
        ''' destination type. The two classes share nothing beyond EntityBase, so a change to one
        ''' has to be repeated in the other by hand.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dayOfTheWeek As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _storeCount As Int32 = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _averageScore As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _recommended As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _c As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _h As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _a As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _m As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _p As Double = Nothing
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _s As Double = Nothing
        ''' <summary>
        ''' A separate shared Empty instance for this class, not the same object as
        ''' PeriodSummaryReport_3a.Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As PeriodSummaryReport_3c

#End Region

#Region "Public Properties (Getters/Setters)"

		''' <summary>
        ''' DayOfTheWeek Property
        ''' </summary>
        Public Overridable Property DayOfTheWeek() As String
			Get
 		        Return _dayOfTheWeek
            End Get
            Set(ByVal value As String)
		        ' The first clause guards the Equals call in the second, so a null field is never
		        ' dereferenced. Clearing the text back to Nothing is caught by the third clause.
		        If (_dayOfTheWeek Is Nothing And value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _dayOfTheWeek.Equals(value)) OrElse (value Is Nothing AndAlso _dayOfTheWeek IsNot Nothing) Then
                    _dayOfTheWeek = value
					' The field is set before the event so handlers see the new value.
                    ' Forces Items to be rebuilt on its next read.
					_items = Nothing
                    OnPropertyChanged("DayOfTheWeek")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' StoreCount Property
        ''' </summary>
        Public Overridable Property StoreCount() As Int32
			Get
 		        Return _storeCount
            End Get
            Set(ByVal value As Int32)
		        ' As in the other value-type setters, the boxed comparisons never see Nothing.
		        ' Assigning the current count, for example 12 over 12, raises no event.
		        If (CObj(_storeCount) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _storeCount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_storeCount) IsNot Nothing) Then
                    _storeCount = value
					_items = Nothing
                    OnPropertyChanged("StoreCount")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' AverageScore Property
        ''' </summary>
        Public Overridable Property AverageScore() As Double
			Get
 		        Return _averageScore
            End Get
            Set(ByVal value As Double)
		        ' NaN over NaN and -0.0 over 0.0 count as unchanged here, because Double.Equals
		        ' decides.
		        If (CObj(_averageScore) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _averageScore.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_averageScore) IsNot Nothing) Then
                    _averageScore = value
					_items = Nothing
                    OnPropertyChanged("AverageScore")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' Recommended Property
        ''' </summary>
        Public Overridable Property Recommended() As Double
			Get
 		        Return _recommended
            End Get
            Set(ByVal value As Double)
		        If (CObj(_recommended) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _recommended.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_recommended) IsNot Nothing) Then
                    _recommended = value
					_items = Nothing
                    OnPropertyChanged("Recommended")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' C Property
        ''' </summary>
        Public Overridable Property C() As Double
			Get
 		        Return _c
            End Get
            Set(ByVal value As Double)
		        If (CObj(_c) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _c.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_c) IsNot Nothing) Then
                    _c = value
					_items = Nothing
                    OnPropertyChanged("C")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' H Property
        ''' </summary>
        Public Overridable Property H() As Double
			Get
 		        Return _h
            End Get
            Set(ByVal value As Double)
		        If (CObj(_h) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _h.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_h) IsNot Nothing) Then
                    _h = value
					_items = Nothing
                    OnPropertyChanged("H")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' A Property
        ''' </summary>
        Public Overridable Property A() As Double
			Get
 		        Return _a
            End Get
            Set(ByVal value As Double)
		        If (CObj(_a) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _a.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_a) IsNot Nothing) Then
                    _a = value
					_items = Nothing
                    OnPropertyChanged("A")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' M Property
        ''' </summary>
        Public Overridable Property M() As Double
			Get
 		        Return _m
            End Get
            Set(ByVal value As Double)
		        If (CObj(_m) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _m.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_m) IsNot Nothing) Then
                    _m = value
					_items = Nothing
                    OnPropertyChanged("M")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' P Property
        ''' </summary>
        Public Overridable Property P() As Double
			Get
 		        Return _p
            End Get
            Set(ByVal value As Double)
		        If (CObj(_p) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _p.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_p) IsNot Nothing) Then
                    _p = value
					_items = Nothing
                    OnPropertyChanged("P")
   		        End If
            End Set
        End Property

		''' <summary>
        ''' S Property
        ''' </summary>
        Public Overridable Property S() As Double
			Get
 		        Return _s
            End Get
            Set(ByVal value As Double)
		        If (CObj(_s) Is Nothing And CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _s.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_s) IsNot Nothing) Then
                    _s = value
					_items = Nothing
                    OnPropertyChanged("S")
   		        End If
            End Set
        End Property


#End Region

#Region "Constructors"

		''' <summary>
		''' Basic Constructor
		''' </summary>
        Public Sub New()
            ' Text starts as Nothing and every number as 0.
            MyBase.New()
        End Sub

		''' <summary>
		''' Full Constructor.  Includes all properties of the PeriodSummaryReport_3c class.
		''' </summary>
        Public Sub New(ByVal dayOfTheWeek As String, ByVal storeCount As Int32, ByVal averageScore As Double, ByVal recommended As Double, ByVal c As Double, ByVal h As Double, ByVal a As Double, ByVal m As Double, ByVal p As Double, ByVal s As Double)
            ' The fields are written directly, so no change events fire and no cache reset is
            ' needed before Items has been read.
            MyBase.New()
            _dayOfTheWeek = dayOfTheWeek
            _storeCount = storeCount
            _averageScore = averageScore
            _recommended = recommended
            _c = c
            _h = h
            _a = a
            _m = m
            _p = p
            _s = s
        End Sub

		''' <summary>
		''' Reader Constructor.  Sets properties via an IDataReader
		''' </summary>
		Public Sub New(ByVal reader As IDataReader)
            ' Defaults to closing the reader after this one row.
            Me.New(reader, True)
        End Sub

		''' <summary>
		''' Reader Constructor with option to not close the reader when finished
		''' </summary>
		Public Sub New(ByVal reader as IDataReader, ByVal closeAfterRead as Boolean)

            ' As in the 3a reader constructor, only the current row is read and the reader is not
            ' advanced.
            MyBase.New()

            ' The column names must match these literals, which are the same as the property names
            ' and the Items keys.
            _dayOfTheWeek = DataHelper.TryGetValueFromReader(Of String)(reader, "DayOfTheWeek", Nothing)
            _storeCount = DataHelper.TryGetValueFromReader(Of Int32)(reader, "StoreCount", Nothing)
            _averageScore = DataHelper.TryGetValueFromReader(Of Double)(reader, "AverageScore", Nothing)
            _recommended = DataHelper.TryGetValueFromReader(Of Double)(reader, "Recommended", Nothing)
            _c = DataHelper.TryGetValueFromReader(Of Double)(reader, "C", Nothing)
            _h = DataHelper.TryGetValueFromReader(Of Double)(reader, "H", Nothing)
            _a = DataHelper.TryGetValueFromReader(Of Double)(reader, "A", Nothing)
            _m = DataHelper.TryGetValueFromReader(Of Double)(reader, "M", Nothing)
            _p = DataHelper.TryGetValueFromReader(Of Double)(reader, "P", Nothing)
            _s = DataHelper.TryGetValueFromReader(Of Double)(reader, "S", Nothing)

			' When closeAfterRead is False, the caller keeps ownership of the reader and must
			' close it.
			If closeAfterRead Then
				reader.Close()
			End If
		End Sub

		''' <summary>
		''' Dictionary Constructor.  Sets properties via an IDictionary
		''' </summary>
		Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            MyBase.New()

            ' Unlike PeriodSummaryReport_3a, the text field gets Nothing as the third argument
            ' here, matching this class's reader constructor.
            _dayOfTheWeek = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "DayOfTheWeek", Nothing)
            _storeCount = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "StoreCount", Nothing)
            _averageScore = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "AverageScore", Nothing)
            _recommended = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "Recommended", Nothing)
            _c = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "C", Nothing)
            _h = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "H", Nothing)
            _a = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "A", Nothing)
            _m = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "M", Nothing)
            _p = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "P", Nothing)
            _s = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "S", Nothing)
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Cache behind Items, cleared by every setter that changes a value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
		''' Returns a standardized Dictionary of public properties for this class mapped to their current value.
		''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
                ' Built lazily. An instance from any constructor reaches here with the cache still
                ' empty.
                If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
   					' The keys are the property names in declaration order, the same names the
   					' dictionary constructor looks up.
   					_items.Add("DayOfTheWeek", _dayOfTheWeek)
					_items.Add("StoreCount", _storeCount)
					_items.Add("AverageScore", _averageScore)
					_items.Add("Recommended", _recommended)
					_items.Add("C", _c)
					_items.Add("H", _h)
					_items.Add("A", _a)
					_items.Add("M", _m)
					_items.Add("P", _p)
					_items.Add("S", _s)
				End If

				Return _items
			End Get
        End Property

        ''' <summary>
        ''' Shared blank instance for this class, built on the first request.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As PeriodSummaryReport_3c
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New PeriodSummaryReport_3c()

					With emptyInstance
						' Assigning Nothing over the initial Nothing is no change. Unlike
						' PeriodSummaryReport_3a.Empty, this instance therefore keeps null text
						' and raises no notification.
						.DayOfTheWeek = Nothing
						.StoreCount = 0
						.AverageScore = 0.0
						.Recommended = 0.0
						.C = 0.0
						.H = 0.0
						.A = 0.0
						.M = 0.0
						.P = 0.0
						.S = 0.0
					End With
					' Stored after all assignments and reused by every later call.
					_empty = emptyInstance
				End If

				Return _empty
			End Get
        End Property


#Region "Property Information"

		''' <summary>
		''' Retrieves a collection of PropertyInfo objects for all public properties.
		''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
			' A fresh collection on each call, in the same property order as Items.
			Dim infos As New PropertyInfoCollection()

			Dim reportType As Type = GetType(PeriodSummaryReport_3c)

			infos.Add(reportType.GetProperty("DayOfTheWeek"))
			infos.Add(reportType.GetProperty("StoreCount"))
			infos.Add(reportType.GetProperty("AverageScore"))
			infos.Add(reportType.GetProperty("Recommended"))
			infos.Add(reportType.GetProperty("C"))
			infos.Add(reportType.GetProperty("H"))
			infos.Add(reportType.GetProperty("A"))
			infos.Add(reportType.GetProperty("M"))
			infos.Add(reportType.GetProperty("P"))
			infos.Add(reportType.GetProperty("S"))

			Return infos
		End Function

		''' <summary>
		''' Delegates to PropertyInformation, so the list's data reader gets the same properties in
		''' the same order.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() as PropertyInfoCollection
			Return PropertyInformation()
		End Function

#End Region

#End Region

	End Class



End Namespace
