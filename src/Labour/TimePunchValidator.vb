Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour
''' <summary>
''' Checks a SimpleTimePunch against the roster, the labour ruleset and the early/late limits. Each
''' failed check adds its error to the punch.
''' </summary>
<Serializable()> _
Public Class TimePunchValidator
    Inherits EntityBase
    Implements Brinofen.Common.Domain.IValidator(Of SimpleTimePunch)

    ''' <summary>
    ''' The same width is used both to match a punch to a schedule item and for the early/late
    ''' checks. Changing it moves both limits together.
    ''' </summary>
    Const OuterLimitTimeWindow As Integer = 60


#Region " Extensible Constructor Implementation "


    Private Sub NewExtended(ByVal rulesetValue As LabourRulesetBase, ByVal scheduleInfoValue As ScheduleInfoCollection)
        If rulesetValue Is Nothing Then
            _ruleset = New LabourRulesetBase()
        End If

        If scheduleInfoValue Is Nothing Then
            _scheduleInfo = New ScheduleInfoCollection()
        End If
    End Sub


#End Region

#Region " IValidator Implementation "

    ''' <summary>
    ''' Validates a target (TimePunch) based on business rules.
    ''' </summary>
    ''' <param name="target">The object to validate.</param>
    ''' <returns>If the target is valid.</returns>
    Public Function Validate(ByVal target As SimpleTimePunch) As Boolean Implements Brinofen.Common.Domain.IValidator(Of SimpleTimePunch).Validate

        Dim timePunch As SimpleTimePunch
        ' The parameter is already typed, so only a Nothing target reaches the exception.
        timePunch = target
        If timePunch Is Nothing Then
            Throw New InvalidOperationException("Cannot validate target as object is null or not of type TimePunch")
        End If


        'Perform validations
        'Labour laws
        If Me.LabourVersion = 2 Then
            Return (ValidateTimePunchAgainstLabourLaws(timePunch, Ruleset))
        Else
            ' Under this path ScheduleInfo and Ruleset must both be set. A Nothing ScheduleInfo
            ' fails on its Count.
            Return (ValidateTimePunchEmployeeWasRostered(timePunch, Me.ScheduleInfo) _
                  And ValidateTimePunchAgainstLabourLaws(timePunch, Ruleset) _
                  And ValidateTimePunchWindow(timePunch, Me.ScheduleInfo))
        End If

    End Function

    ''' <summary>
    ''' Was the employee rostered at the time of the time punch.
    ''' </summary>
    ''' <param name="target">The time punch to validate.</param>
    ''' <returns>True if the rostered schedule information covers the time punch, false if it does not.</returns>
    Friend Function ValidateTimePunchEmployeeWasRostered(ByVal target As SimpleTimePunch, ByVal scheduleInfoData As ScheduleInfoCollection) As Boolean

        ' Break punches return False without adding an error. Under any version other than 2,
        ' every break punch therefore fails validation.
        If target.Type = SimpleTimePunchType.StartBreak Or target.Type = SimpleTimePunchType.EndBreak Then
            Return False
        End If

        ' A punch outside every rostered range widened by OuterLimitTimeWindow records
        ' NotRostered.
        If scheduleInfoData.Count = 0 OrElse scheduleInfoData.FindForTimePunch(target, OuterLimitTimeWindow) Is Nothing Then
            Dim err = New TimePunchValidationResult(TimePunchValidationErrorType.NotRostered, "Employee was not rostered.", True)
            target.TimePunchValidationErrors.Add(err)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Validates the time punch against labour laws
    ''' </summary>
    ''' <param name="target">The time punch to validate.</param>
    ''' <returns>True if no labour laws are violated by the time punch, false if they are.</returns>
    Friend Function ValidateTimePunchAgainstLabourLaws(ByVal target As SimpleTimePunch, ByVal rulesetValue As LabourRulesetBase) As Boolean

        ' rulesetValue must not be Nothing. The ruleset records what it finds on the punch and
        ' returns True when the punch holds validation results, that is when a law is broken.
        Return Not rulesetValue.Validate(target)

    End Function

    ''' <summary>
    ''' Is the time punch within the scheduled window.
    ''' </summary>
    ''' <param name="target">The time punch to validate.</param>
    ''' <returns>True if the submitted time is acceptable - i.e. within the rosterd shedule information, false if it is not.</returns>
    Friend Function ValidateTimePunchWindow(ByVal target As SimpleTimePunch, ByVal scheduleInfoData As ScheduleInfoCollection) As Boolean

        If target.Type = SimpleTimePunchType.EndBreak OrElse target.Type = SimpleTimePunchType.StartBreak Then
            Return False
        End If

        Dim result As Boolean = False
        ' This repeats the roster lookup. When no item matches, it returns False without an error,
        ' because the rostered check already records NotRostered.
        Dim scheduleInfoItem As ScheduleInfo = scheduleInfoData.FindForTimePunch(target, OuterLimitTimeWindow)

        If scheduleInfoItem Is Nothing Then
            Return result
        End If

        ' Early is checked before late, so at most one window error is added per punch. Types
        ' other than StartShift and EndShift fall through and return False.
        Select Case target.Type
            Case SimpleTimePunchType.StartShift
                If scheduleInfoItem.StartShiftTimePunchIsEarly(target, OuterLimitTimeWindow) Then
                    target.TimePunchValidationErrors.Add(New TimePunchValidationResult(TimePunchValidationErrorType.TooEarly, "Clock-in is too early.", True))
                    Return result
                ElseIf scheduleInfoItem.StartShiftTimePunchIsLate(target, OuterLimitTimeWindow) Then
                    target.TimePunchValidationErrors.Add(New TimePunchValidationResult(TimePunchValidationErrorType.TooLate, "Clock-in is too late.", True))
                    Return result
                End If

                'no errors
                Return True
            Case SimpleTimePunchType.EndShift
                If scheduleInfoItem.EndShiftTimePunchIsEarly(target, OuterLimitTimeWindow) Then
                    target.TimePunchValidationErrors.Add(New TimePunchValidationResult(TimePunchValidationErrorType.TooEarly, "Clock-out is too early.", True))
                    Return result
                ElseIf scheduleInfoItem.EndShiftTimePunchIsLate(target, OuterLimitTimeWindow) Then
                    target.TimePunchValidationErrors.Add(New TimePunchValidationResult(TimePunchValidationErrorType.TooLate, "Clock-out is too late.", True))
                    Return result
                End If

                'no errors
                Return True
        End Select

        Return result
    End Function

#End Region



#Region " Public 'Direct' Business Properties "


    ''' <summary>
    ''' Gets/sets the ruleset that the validator will use to validate objects.
    ''' </summary>
    Public Overridable Property Ruleset() As LabourRulesetBase
        Get
            Return _ruleset
        End Get
        Set(ByVal Value As LabourRulesetBase)

            ' The cast to EntityBase picks that type's Equals for the comparison.
            If (_ruleset Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not CType(_ruleset, EntityBase).Equals(CType(Value, Object))) OrElse (Value Is Nothing AndAlso _ruleset IsNot Nothing) Then
                _ruleset = Value
                _items = Nothing
                OnPropertyChanged("Ruleset")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ruleset As LabourRulesetBase

    ''' <summary>
    ''' Get/set the rostered schedule information to validate against.
    ''' </summary>
    Public Overridable Property ScheduleInfo() As ScheduleInfoCollection
        Get
            Return _scheduleInfo
        End Get
        Set(ByVal Value As ScheduleInfoCollection)

            If (_scheduleInfo Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _scheduleInfo.Equals(CType(Value, Object))) OrElse (Value Is Nothing AndAlso _scheduleInfo IsNot Nothing) Then
                _scheduleInfo = Value
                _items = Nothing
                OnPropertyChanged("ScheduleInfo")
            End If

        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _scheduleInfo As ScheduleInfoCollection

    Public Overridable Property LabourVersion() As Integer
        Get
            Return _labourVersion
        End Get
        Set(ByVal Value As Integer)

            If Not _labourVersion = Value Then
                _labourVersion = Value
                _items = Nothing
                OnPropertyChanged("LabourVersion")
            End If

        End Set
    End Property
    ''' <summary>
    ''' Defaults to 1, so a validator built without a version runs all three checks.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _labourVersion As Integer = 1


    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If (_items Is Nothing) Then

                _items = New Dictionary(Of String, Object)

                _items.Add("Ruleset", _ruleset)
                _items.Add("ScheduleInfo", _scheduleInfo)
                _items.Add("LabourVersion", _labourVersion)

            End If

            Return _items

        End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region


#Region " Constructors "

    ''' <summary>
    ''' Shared constructors are the only way to create a new business object with validation.
    ''' </summary>
    Public Sub New()
        ' Ruleset and ScheduleInfo stay Nothing here. Both must be set before Validate is called
        ' under a version other than 2.
        MyBase.New()

        NewExtended()
    End Sub

    ''' <summary>
    '''  Creates a new instance.  No rule validation is performed.
    ''' </summary>
    ''' <param name="ruleset">gets/sets the ruleset that the validator will use to validate objects.</param>
    ''' <returns>A new TimePunchValidator instance.</returns>
    Public Sub New(ByVal ruleset As LabourRulesetBase, ByVal scheduleInfo As ScheduleInfoCollection, ByVal labourVersion As Integer)

        ' Fields are assigned directly, so no PropertyChanged is raised and the given instances
        ' are held as they are.
        _ruleset = ruleset
        _scheduleInfo = scheduleInfo
        _labourVersion = labourVersion

        NewExtended(ruleset, scheduleInfo)

    End Sub

    ''' <summary>
    ''' Creates a new TimePunchValidator based on the keys and values in the dictionary.
    ''' </summary>
    ''' <param name="dictionary">The IDictionary to take the values from.</param>
    ''' <returns>A new TimePunchValidator instance.</returns>
    Public Sub New(ByVal dictionary As IDictionary)

        _ruleset = DataHelper.TryGetValueFromDictionary(dictionary, "Ruleset", CType(Nothing, LabourRulesetBase))
        _scheduleInfo = DataHelper.TryGetValueFromDictionary(dictionary, "ScheduleInfo", CType(Nothing, ScheduleInfoCollection))
        ' When the key is absent, LabourVersion falls back to 1 (all three checks), as in Empty.
        _labourVersion = DataHelper.TryGetValueFromDictionary(dictionary, "LabourVersion", 1)

        NewExtended(dictionary)
    End Sub


    ''' <summary>
    ''' The copy refers to the same Ruleset and ScheduleInfo instances as the source, so changes to
    ''' either show in both.
    ''' </summary>
    Public Sub New(ByVal source As TimePunchValidator)
        Me.Ruleset = source.Ruleset
        Me.ScheduleInfo = source.ScheduleInfo
        Me.LabourVersion = source.LabourVersion

        NewExtended(source)
    End Sub

#End Region


#Region " Extensible Constructor Implementation "

    Private Sub NewExtended()
    End Sub

    Private Sub NewExtended(ByVal dictionary As IDictionary)
    End Sub

    Private Sub NewExtended(ByVal source As TimePunchValidator)
    End Sub

#End Region


#Region " Public Static Empty Implementation "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TimePunchValidator
    ''' <summary>
    ''' One shared instance with no ruleset or schedule. It cannot validate a punch until both are
    ''' assigned, which would also change it for every other caller.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TimePunchValidator
        Get
            If (_empty Is Nothing) Then

                _empty = New TimePunchValidator

                With _empty

                    .Ruleset = Nothing
                    .ScheduleInfo = Nothing
                    .LabourVersion = 1
                End With

            End If

            Return _empty

        End Get
    End Property

#End Region

#Region " Public Shared PropertyInformation Implementation "

    ''' <summary>
    ''' Property names are strings and must match the declared properties. Their order is the column
    ''' order used by readers.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim infoCollection As New PropertyInfoCollection

        Dim typ As Type = GetType(TimePunchValidator)
        infoCollection.Add(typ.GetProperty("Ruleset"))
        infoCollection.Add(typ.GetProperty("ScheduleInfo"))
        infoCollection.Add(typ.GetProperty("LabourVersion"))

        Return (infoCollection)

    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

        Return (PropertyInformation)

    End Function

#End Region


End Class

End Namespace
