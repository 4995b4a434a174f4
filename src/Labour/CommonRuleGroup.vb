' Holds a group of six labour rule settings (two integers, an enum, two decimals and a flag), each
' with one default that is repeated in the field initializer, in the reader and dictionary
' fallbacks, and in Empty. A setter changes its field only when the new value differs, then clears
' the cached Items dictionary and raises OnPropertyChanged. Instances are built from arguments, an
' IDataReader row, an IDictionary or another CommonRuleGroup. The default, reader, dictionary and
' copy constructors each finish with a matching NewExtended overload, and of these only the
' dictionary overload does any work.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.Helpers
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour
   <Serializable()> _
   Public Class CommonRuleGroup
      Inherits RuleGroupBase

      ' This object does not require a defult policy

#Region " Extended Methods "

      Private Sub NewExtended(ByVal payRoundingInterval As Integer, ByVal payRoundingLimit As Integer, ByVal tradingDayShiftThreshold As Decimal)

         ' Do nothing

      End Sub


      Public Overrides Sub AddDefaultPolicy()
         ' do nothing
      End Sub

#End Region


#Region " Defaults "


#End Region


#Region " Properties "

      Public Overridable Property PayRoundingInterval() As Integer
         Get
            Return _payRoundingInterval
         End Get
         Set(ByVal value As Integer)
            ' Boxing an Integer, Decimal, Boolean or enum never yields Nothing, so the first and
            ' third clauses are always False and the test reduces to Not
            ' _payRoundingInterval.Equals(value). Setting 15 when the field already holds 15
            ' therefore does nothing: the cache is kept and no change event is raised. The other
            ' setters follow the same pattern.
            If CObj(_payRoundingInterval) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _payRoundingInterval.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_payRoundingInterval) Is Nothing Then

               _payRoundingInterval = value
               ' The cache is cleared before the event is raised, so a handler that reads Items
               ' sees the new value.
               _items = Nothing
               OnPropertyChanged("PayRoundingInterval")

            End If

         End Set
      End Property
      ''' <summary>
      ''' Assigning Nothing to an Integer gives 0, so the interval starts at 0, and so does the
      ''' limit below.
      ''' </summary>
      Private _payRoundingInterval As Integer = Nothing


      Public Overridable Property PayRoundingLimit() As Integer
         Get
            Return _payRoundingLimit
         End Get
         Set(ByVal value As Integer)
            If CObj(_payRoundingLimit) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _payRoundingLimit.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_payRoundingLimit) Is Nothing Then

               _payRoundingLimit = value
               _items = Nothing
               OnPropertyChanged("PayRoundingLimit")

            End If

         End Set
      End Property
      Private _payRoundingLimit As Integer = Nothing


      Public Overridable Property TradingDayLinking() As TradingDayLinkMethod
         Get
            Return _tradingDayLinking
         End Get
         Set(ByVal value As TradingDayLinkMethod)
            If CObj(_tradingDayLinking) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _tradingDayLinking.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_tradingDayLinking) Is Nothing Then

               _tradingDayLinking = value
               _items = Nothing
               OnPropertyChanged("TradingDayLinking")

            End If

         End Set
      End Property
      ''' <summary>
      ''' UseThreshold is also the reader and dictionary fallback and the value Empty assigns, so
      ''' all of these must change together.
      ''' </summary>
      Private _tradingDayLinking As TradingDayLinkMethod = TradingDayLinkMethod.UseThreshold


      Public Overridable Property TradingDayShiftThreshold() As Decimal
         Get
            Return _tradingDayShiftThreshold
         End Get
         Set(ByVal value As Decimal)
            If CObj(_tradingDayShiftThreshold) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _tradingDayShiftThreshold.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_tradingDayShiftThreshold) Is Nothing Then

               _tradingDayShiftThreshold = value
               _items = Nothing
               OnPropertyChanged("TradingDayShiftThreshold")

            End If

         End Set
      End Property
      ''' <summary>
      ''' 67.77 is repeated as the reader and dictionary fallback and in Empty. Keeping these copies
      ''' equal is what makes Empty match a freshly constructed instance.
      ''' </summary>
      Private _tradingDayShiftThreshold As Decimal = 67.77D


      Public Overridable Property MaxLeaveHoursPerDay() As Decimal
         Get
            Return _maxLeaveHoursPerDay
         End Get
         Set(ByVal value As Decimal)
            If CObj(_maxLeaveHoursPerDay) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _maxLeaveHoursPerDay.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_maxLeaveHoursPerDay) Is Nothing Then

               _maxLeaveHoursPerDay = value
               _items = Nothing
               OnPropertyChanged("MaxLeaveHoursPerDay")

            End If

         End Set
      End Property
      ''' <summary>
      ''' The default of 8 is repeated in the same way in both fallbacks and in Empty.
      ''' </summary>
      Private _maxLeaveHoursPerDay As Decimal = 8D

      Public Overridable Property ReportingShowScheduledShiftsInAttendanceReport() As Boolean
         Get
            Return _reportingShowScheduledShiftsInAttendanceReport
         End Get
         Set(ByVal value As Boolean)
            If CObj(_reportingShowScheduledShiftsInAttendanceReport) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _reportingShowScheduledShiftsInAttendanceReport.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_reportingShowScheduledShiftsInAttendanceReport) Is Nothing Then

               _reportingShowScheduledShiftsInAttendanceReport = value
               _items = Nothing
               OnPropertyChanged("ReportingShowScheduledShiftsInAttendanceReport")

            End If

         End Set
      End Property
      Private _reportingShowScheduledShiftsInAttendanceReport As Boolean = False

#End Region


#Region " Constructors "

      ''' <summary>
      ''' Leaves every field at its initializer default. The NewExtended call here is an empty hook.
      ''' </summary>
      Public Sub New()
         MyBase.New()

         NewExtended()

      End Sub


      ''' <summary>
      ''' Writes the fields directly, so no OnPropertyChanged is raised. Unlike the other
      ''' constructors, it calls no NewExtended overload.
      ''' </summary>
      Public Sub New(ByVal payRoundingInterval As Integer, _
                        ByVal payRoundingLimit As Integer, _
                        ByVal tradingDayLinking As TradingDayLinkMethod, _
                        ByVal tradingDayShiftThreshold As Decimal, _
                        ByVal maxLeaveHoursPerDay As Decimal, _
                        ByVal reportingShowScheduledShiftsInAttendanceReport As Boolean)
         MyBase.New()

         _payRoundingInterval = payRoundingInterval
         _payRoundingLimit = payRoundingLimit
         _tradingDayLinking = tradingDayLinking
         _tradingDayShiftThreshold = tradingDayShiftThreshold
         _maxLeaveHoursPerDay = maxLeaveHoursPerDay
         _reportingShowScheduledShiftsInAttendanceReport = reportingShowScheduledShiftsInAttendanceReport

      End Sub


      ''' <summary>
      ''' Passes True, so the reader is closed after this one row is read. Callers reading several
      ''' rows need the two-argument overload with False.
      ''' </summary>
      Public Sub New(ByVal reader As IDataReader)
         Me.New(reader, True)
      End Sub


      Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
         MyBase.New()

         ' Missing columns fall back to the third argument. Nothing for an Integer is 0, which
         ' matches the field initializers.
         _payRoundingInterval = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PayRoundingInterval", Nothing)
         _payRoundingLimit = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "PayRoundingLimit", Nothing)
         _tradingDayLinking = MxDataUtility.TryGetValueFromReader(Of TradingDayLinkMethod)(reader, "TradingDayLinking", TradingDayLinkMethod.UseThreshold)
         _tradingDayShiftThreshold = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TradingDayShiftThreshold", 67.77D)
         _maxLeaveHoursPerDay = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "MaxLeaveHoursPerDay", 8D)
         _reportingShowScheduledShiftsInAttendanceReport = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "ReportingShowScheduledShiftsInAttendanceReport", False)

         NewExtended(reader)

         ' Closing happens after NewExtended, so the reader is still open while that hook runs.
         ' With closeAfterRead set to False, the caller keeps the reader open and must close it.
         If closeAfterRead Then reader.Close()

      End Sub


      Public Sub New(ByVal dictionary As IDictionary)
         MyBase.New()

         ' Uses the same fallbacks as the reader constructor, looked up by the same names used as
         ' the Items keys.
         _payRoundingInterval = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PayRoundingInterval", Nothing)
         _payRoundingLimit = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "PayRoundingLimit", Nothing)
         _tradingDayLinking = MxDataUtility.TryGetValueFromDictionary(Of TradingDayLinkMethod)(dictionary, "TradingDayLinking", TradingDayLinkMethod.UseThreshold)
         _tradingDayShiftThreshold = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TradingDayShiftThreshold", 67.77D)
         _maxLeaveHoursPerDay = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "MaxLeaveHoursPerDay", 8D)
         _reportingShowScheduledShiftsInAttendanceReport = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "ReportingShowScheduledShiftsInAttendanceReport", False)

         ' The inherited InitFromDictionary receives the same dictionary and runs only after the
         ' six fields above have been assigned.
         NewExtended(dictionary)

      End Sub


      ''' <summary>
      ''' Copies through the setters, so each value that differs from the new instance's default
      ''' clears Items and raises OnPropertyChanged. For example, a source with PayRoundingInterval
      ''' 15 and TradingDayShiftThreshold 67.77 raises an event for the interval (0 to 15) but none
      ''' for the threshold, which already equals the default. A Nothing source fails on the first
      ''' property read.
      ''' </summary>
      Public Sub New(ByVal source As CommonRuleGroup)
         MyBase.New()

         PayRoundingInterval = source.PayRoundingInterval
         PayRoundingLimit = source.PayRoundingLimit
         TradingDayLinking = source.TradingDayLinking
         TradingDayShiftThreshold = source.TradingDayShiftThreshold
         MaxLeaveHoursPerDay = source.MaxLeaveHoursPerDay
         ReportingShowScheduledShiftsInAttendanceReport = source.ReportingShowScheduledShiftsInAttendanceReport

         NewExtended(source)

      End Sub

#End Region


#Region " Extended Constructors "

      Private Sub NewExtended()

         ' Do nothing

      End Sub


      Private Sub NewExtended(ByVal reader As IDataReader)

         ' Do nothing

      End Sub


      ''' <summary>
      ''' This is the only extension hook with a body.
      ''' </summary>
      Private Sub NewExtended(ByVal dictionary As IDictionary)
         InitFromDictionary(dictionary)

      End Sub


      Private Sub NewExtended(ByVal source As CommonRuleGroup)

         ' Do nothing

      End Sub

#End Region


#Region " Items "

      <XmlIgnore()> _
      Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
         Get
            ' Built on first read from the current fields and reused until a setter clears it. The
            ' constructors write fields directly and leave _items as Nothing, so the first read
            ' reflects the values they set.
            If _items Is Nothing Then
               _items = New Dictionary(Of String, Object)
               _items.Add("PayRoundingInterval", _payRoundingInterval)
               _items.Add("PayRoundingLimit", _payRoundingLimit)
               _items.Add("TradingDayLinking", _tradingDayLinking)
               _items.Add("TradingDayShiftThreshold", _tradingDayShiftThreshold)
               _items.Add("MaxLeaveHoursPerDay", _maxLeaveHoursPerDay)
               _items.Add("ReportingShowScheduledShiftsInAttendanceReport", _reportingShowScheduledShiftsInAttendanceReport)
            End If

            Return _items

         End Get

      End Property
      Private _items As Dictionary(Of String, Object)

#End Region


#Region " Empty "

      Public Shared ReadOnly Property Empty() As CommonRuleGroup
         Get
            ' Created once and then shared, so changes made through it are seen by every later
            ' caller. Each assignment below equals the freshly constructed default, so the guarded
            ' setters change nothing and raise no events, and Empty has the same values as New
            ' CommonRuleGroup().
            If _empty Is Nothing Then
               Dim emptyInstance As New CommonRuleGroup
               With emptyInstance
                  .PayRoundingInterval = Nothing
                  .PayRoundingLimit = Nothing
                  .TradingDayLinking = TradingDayLinkMethod.UseThreshold
                  .TradingDayShiftThreshold = 67.77D
                  .MaxLeaveHoursPerDay = 8D
                  .ReportingShowScheduledShiftsInAttendanceReport = False
               End With
               _empty = emptyInstance
            End If

            Return _empty

         End Get
      End Property
      Private Shared _empty As CommonRuleGroup

#End Region


#Region " PropertyInformation "
      ''' <summary>
      ''' Builds a new list by reflection on each call, in the same order as the Items keys. A name
      ''' that stops matching a public property makes GetProperty return Nothing.
      ''' </summary>
      Public Shared Function PropertyInformation() As PropertyInfoCollection
         Dim pic As New PropertyInfoCollection
         Dim t As Type = GetType(CommonRuleGroup)

         pic.Add(t.GetProperty("PayRoundingInterval"))
         pic.Add(t.GetProperty("PayRoundingLimit"))
         pic.Add(t.GetProperty("TradingDayLinking"))
         pic.Add(t.GetProperty("TradingDayShiftThreshold"))
         pic.Add(t.GetProperty("MaxLeaveHoursPerDay"))
         pic.Add(t.GetProperty("ReportingShowScheduledShiftsInAttendanceReport"))

         Return pic

      End Function

      ''' <summary>
      ''' Reader columns are described by the same six properties.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
         Return PropertyInformation()
      End Function
#End Region

   End Class

End Namespace
