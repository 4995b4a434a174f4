Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.BusinessObjects.Helpers
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour
   ''' <summary>
   ''' Scheduling limits: timeframe, deadline, forward and back horizons, and shift length and gap
   ''' in minutes. Only the dictionary constructor calls InitFromDictionary.
   ''' </summary>
   <Serializable()> _
   Public Class SchedulingSettingsRuleGroup
      Inherits RuleGroupBase

#Region " Configuration "


      ''' <summary>
      ''' Each rule is registered under this group's Key. The deadline rule is the only one with
      ''' Error impact; the shift size and gap rules are warnings.
      ''' </summary>
      Public Overrides Sub AddDefaultPolicy()

         ' The four rules are added in this order on every call; the second argument is the rule's
         ' name, and only the deadline rule's name is spelled exactly like a property of this
         ' class.
         Rules.Add(New Rule(Key, "ScheduleDeadlineDays", "Schedule deadline.", RuleImpact.Error, True))
         Rules.Add(New Rule(Key, "MaxShiftSize", "Maximum length of a shift.", RuleImpact.Warn, True))
         Rules.Add(New Rule(Key, "MinShiftSize", "Minimum length of a shift.", RuleImpact.Warn, True))
         Rules.Add(New Rule(Key, "MaxShiftGap", "Maximum gap between consecutive shifts.", RuleImpact.Warn, True))

      End Sub

#End Region


#Region " Properties "


      ''' <summary>
      ''' The getter returns the backing field directly, so a value set through the setter is
      ''' visible at once, while Items shows it only after it has been rebuilt.
      ''' </summary>
      Public Overridable Property ScheduleTimeframe() As ScheduleTimeframeOption
         Get
            Return _scheduleTimeframe
         End Get
         Set(ByVal value As ScheduleTimeframeOption)
            ' CObj on these value types is never Nothing, so the guard is just "value changed".
            ' Only then are PropertyChanged raised and the Items cache cleared.
            If CObj(_scheduleTimeframe) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _scheduleTimeframe.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_scheduleTimeframe) Is Nothing Then

               _scheduleTimeframe = value
               ' Items caches boxed copies of the fields, so clearing it here is what makes the
               ' next Items read pick up the new value; without it Items would keep returning the
               ' value captured at its first read.
               _items = Nothing
               ' The event is raised after both the field and the cache are updated, so a handler
               ' that reads the property or Items sees the new value.
               OnPropertyChanged("ScheduleTimeframe")

            End If

         End Set
      End Property
      ''' <summary>
      ''' UsePayCycle is also the fallback in the dictionary constructor and the value Empty sets.
      ''' </summary>
      Private _scheduleTimeframe As ScheduleTimeframeOption = ScheduleTimeframeOption.UsePayCycle


      ''' <summary>
      ''' Whole days held in a Short; this value goes with the ScheduleDeadlineDays rule, the one
      ''' rule added with Error impact.
      ''' </summary>
      Public Overridable Property ScheduleDeadlineDays() As Short
         Get
            Return _scheduleDeadlineDays
         End Get
         Set(ByVal value As Short)
            ' Worked case: with 5 stored, setting 5 makes Equals true and every branch false, so
            ' nothing happens; setting 7 takes the middle branch and raises one PropertyChanged.
            If CObj(_scheduleDeadlineDays) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _scheduleDeadlineDays.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_scheduleDeadlineDays) Is Nothing Then

               _scheduleDeadlineDays = value
               _items = Nothing
               OnPropertyChanged("ScheduleDeadlineDays")

            End If

         End Set
      End Property
      ''' <summary>
      ''' Zero here matches the dictionary fallback and Empty.
      ''' </summary>
      Private _scheduleDeadlineDays As Short = 0


      ''' <summary>
      ''' The same change test, cache reset and event apply as in the other setters.
      ''' </summary>
      Public Overridable Property ScheduleHorizonForward() As Short
         Get
            Return _scheduleHorizonForward
         End Get
         Set(ByVal value As Short)
            If CObj(_scheduleHorizonForward) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _scheduleHorizonForward.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_scheduleHorizonForward) Is Nothing Then

               _scheduleHorizonForward = value
               _items = Nothing
               OnPropertyChanged("ScheduleHorizonForward")

            End If

         End Set
      End Property
      ''' <summary>
      ''' A starting value of 12, matching the dictionary fallback and Empty.
      ''' </summary>
      Private _scheduleHorizonForward As Short = 12


      Public Overridable Property ScheduleHorizonBack() As Short
         Get
            Return _scheduleHorizonBack
         End Get
         Set(ByVal value As Short)
            If CObj(_scheduleHorizonBack) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _scheduleHorizonBack.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_scheduleHorizonBack) Is Nothing Then

               _scheduleHorizonBack = value
               _items = Nothing
               OnPropertyChanged("ScheduleHorizonBack")

            End If

         End Set
      End Property
      ''' <summary>
      ''' A starting value of 24, matching the dictionary fallback and Empty.
      ''' </summary>
      Private _scheduleHorizonBack As Short = 24


      ''' <summary>
      ''' Shift lengths are whole minutes held in a Short, so the largest is 32767, about 546 hours.
      ''' A 7.5-hour shift is 450.
      ''' </summary>
      Public Overridable Property MaxShiftSizeMinutes() As Short
         Get
            Return _maxShiftSizeMinutes
         End Get
         Set(ByVal value As Short)
            ' Example: replacing 480 (8 hours) with 450 (7.5 hours) fails Equals, so the field is
            ' stored, Items is cleared and the event fires.
            If CObj(_maxShiftSizeMinutes) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _maxShiftSizeMinutes.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_maxShiftSizeMinutes) Is Nothing Then

               _maxShiftSizeMinutes = value
               _items = Nothing
               OnPropertyChanged("MaxShiftSizeMinutes")

            End If

         End Set
      End Property
      ''' <summary>
      ''' Zero until set, and also the fallback and the Empty value.
      ''' </summary>
      Private _maxShiftSizeMinutes As Short = 0


      ''' <summary>
      ''' Minutes in a Short, goes with the MinShiftSize rule, which is a warning.
      ''' </summary>
      Public Overridable Property MinShiftSizeMinutes() As Short
         Get
            Return _minShiftSizeMinutes
         End Get
         Set(ByVal value As Short)
            If CObj(_minShiftSizeMinutes) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _minShiftSizeMinutes.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_minShiftSizeMinutes) Is Nothing Then

               _minShiftSizeMinutes = value
               _items = Nothing
               OnPropertyChanged("MinShiftSizeMinutes")

            End If

         End Set
      End Property
      ''' <summary>
      ''' Zero until set, and also the fallback and the Empty value.
      ''' </summary>
      Private _minShiftSizeMinutes As Short = 0


      ''' <summary>
      ''' Minutes in a Short, goes with the MaxShiftGap rule, described as the gap between
      ''' consecutive shifts.
      ''' </summary>
      Public Overridable Property MaxGapSizeMinutes() As Short
         Get
            Return _maxGapSizeMinutes
         End Get
         Set(ByVal value As Short)
            If CObj(_maxGapSizeMinutes) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
               Not CObj(value) Is Nothing AndAlso Not _maxGapSizeMinutes.Equals(value) OrElse _
               CObj(value) Is Nothing AndAlso Not CObj(_maxGapSizeMinutes) Is Nothing Then

               _maxGapSizeMinutes = value
               _items = Nothing
               OnPropertyChanged("MaxGapSizeMinutes")

            End If

         End Set
      End Property
      ''' <summary>
      ''' No initializer, so a parameterless New leaves this at the Short default of 0.
      ''' </summary>
      Private _maxGapSizeMinutes As Short


#End Region


#Region " Constructors "

      ''' <summary>
      ''' The field initializers alone decide the starting values here; Empty uses this constructor
      ''' and then applies its values through the setters.
      ''' </summary>
      Public Sub New()
         MyBase.New()

      End Sub


      ''' <summary>
      ''' Fields are set directly, so no PropertyChanged events are raised and InitFromDictionary is
      ''' not run.
      ''' </summary>
      Public Sub New(ByVal scheduleTimeframe As ScheduleTimeframeOption, _
                     scheduleDeadlineDays As Short, _
                     scheduleHorizonForward As Short, _
                     scheduleHorizonBack As Short, _
                     maxShiftSizeMinutes As Short, _
                     minShiftSizeMinutes As Short, _
                     maxGapSizeMinutes As Short)


         MyBase.New()

         ' _items is still Nothing, so the first Items read captures these seven values.
         _scheduleTimeframe = scheduleTimeframe
         _scheduleDeadlineDays = scheduleDeadlineDays
         _scheduleHorizonForward = scheduleHorizonForward
         _scheduleHorizonBack = scheduleHorizonBack
         _maxShiftSizeMinutes = maxShiftSizeMinutes
         _minShiftSizeMinutes = minShiftSizeMinutes
         _maxGapSizeMinutes = maxGapSizeMinutes

      End Sub


      ''' <summary>
      ''' The keys read here are the same strings Items writes, so passing one instance's Items to
      ''' this constructor rebuilds a group with the same seven values.
      ''' </summary>
      Public Sub New(ByVal dictionary As IDictionary)
         MyBase.New()

         ' Each fallback matches the value Empty assigns. MaxGapSizeMinutes falls back to
         ' Short.MinValue.
         _scheduleTimeframe = DataHelper.TryGetValueFromDictionary(Of ScheduleTimeframeOption)(dictionary, "ScheduleTimeframe", ScheduleTimeframeOption.UsePayCycle)
         ' Each read is typed as Short, so the Short overload of the helper supplies the default.
         _scheduleDeadlineDays = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ScheduleDeadlineDays", 0)
         _scheduleHorizonForward = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ScheduleHorizonForward", 12)
         _scheduleHorizonBack = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "ScheduleHorizonBack", 24)
         _maxShiftSizeMinutes = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "MaxShiftSizeMinutes", 0)
         _minShiftSizeMinutes = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "MinShiftSizeMinutes", 0)
         ' Assigned last, so every field is set before NewExtended runs.
         _maxGapSizeMinutes = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "MaxGapSizeMinutes", Short.MinValue)

         ' Runs only after all seven fields are assigned from the dictionary.
         NewExtended(dictionary)

      End Sub

#End Region


#Region " Extended Constructors "

      ''' <summary>
      ''' Forwards the same dictionary to InitFromDictionary; this is the only path that reaches it,
      ''' so the other two constructors and Empty never run it.
      ''' </summary>
      Private Sub NewExtended(ByVal dictionary As IDictionary)
         InitFromDictionary(dictionary)

      End Sub

#End Region


#Region " Items "

      ''' <summary>
      ''' XmlIgnore keeps this computed dictionary out of XML output, and the seven public
      ''' properties are what XmlSerializer writes instead.
      ''' </summary>
      <XmlIgnore()> _
      Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
         Get
            ' Built only on a read that finds the cache empty; each setter empties it whenever a
            ' value changes.
            If _items Is Nothing Then
               _items = New Dictionary(Of String, Object)
               ' These keys are the same strings New(dictionary) reads. Keep both lists in step
               ' when a property is renamed.
               _items.Add("ScheduleTimeframe", _scheduleTimeframe)
               ' Short values are boxed as they are added, so the dictionary holds copies and does
               ' not follow later field writes on its own.
               _items.Add("ScheduleDeadlineDays", _scheduleDeadlineDays)
               _items.Add("ScheduleHorizonForward", _scheduleHorizonForward)
               _items.Add("ScheduleHorizonBack", _scheduleHorizonBack)
               _items.Add("MaxShiftSizeMinutes", _maxShiftSizeMinutes)
               _items.Add("MinShiftSizeMinutes", _minShiftSizeMinutes)
               _items.Add("MaxGapSizeMinutes", _maxGapSizeMinutes)
            End If

            ' The same dictionary object is returned on every read until a setter clears it, so a
            ' caller's edits to it stay visible to other callers until then.
            Return _items

         End Get

      End Property
      Private _items As Dictionary(Of String, Object)

#End Region


#Region " Empty "

      ''' <summary>
      ''' Each setter on this class is Public, so a caller that assigns to a property of Empty
      ''' changes the one shared instance for every later reader.
      ''' </summary>
      Public Shared ReadOnly Property Empty() As SchedulingSettingsRuleGroup
         Get
            ' Built once on first read and shared, so every caller gets this same object. Values
            ' are applied through the setters.
            If _empty Is Nothing Then
               ' A new instance built with the parameterless constructor, so its fields begin at
               ' the initializer values before the With block sets them.
               Dim emptyInstance As New SchedulingSettingsRuleGroup
               With emptyInstance

                  .ScheduleTimeframe = ScheduleTimeframeOption.UsePayCycle
                  .ScheduleDeadlineDays = 0
                  .ScheduleHorizonForward = 12
                  .ScheduleHorizonBack = 24
                  .MaxShiftSizeMinutes = 0
                  .MinShiftSizeMinutes = 0
                  ' Short.MinValue is -32768; this is the only setting whose Empty value differs
                  ' from the field's starting value.
                  .MaxGapSizeMinutes = Short.MinValue
               End With
               ' The shared field is assigned only after all seven values are set, so on one
               ' thread no caller receives a partly filled instance.
               _empty = emptyInstance
            End If

            Return _empty

         End Get
      End Property
      Private Shared _empty As SchedulingSettingsRuleGroup

#End Region


#Region " PropertyInformation "
      ''' <summary>
      ''' A new collection is built on each call, in the same order as the keys in Items.
      ''' </summary>
      Public Shared Function PropertyInformation() As PropertyInfoCollection
         Dim pic As New PropertyInfoCollection
         ' GetType gives this class itself rather than the run-time type, so properties a derived
         ' class adds are not listed.
         Dim t As Type = GetType(SchedulingSettingsRuleGroup)

         ' GetProperty returns Nothing for a name that does not match a public property, so
         ' renaming a property without changing this string would pass Nothing to Add.
         pic.Add(t.GetProperty("ScheduleTimeframe"))
         pic.Add(t.GetProperty("ScheduleDeadlineDays"))
         pic.Add(t.GetProperty("ScheduleHorizonForward"))
         pic.Add(t.GetProperty("ScheduleHorizonBack"))
         pic.Add(t.GetProperty("MaxShiftSizeMinutes"))
         pic.Add(t.GetProperty("MinShiftSizeMinutes"))
         pic.Add(t.GetProperty("MaxGapSizeMinutes"))

         Return pic

      End Function

      ''' <summary>
      ''' Returns the same seven properties as PropertyInformation, built fresh on each call.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
         Return PropertyInformation()
      End Function
#End Region

   End Class
End Namespace
