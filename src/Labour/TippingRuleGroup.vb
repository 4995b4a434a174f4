' Holds tipping rules as five optional decimal amounts plus a tip-credit unit. A group can be
' built from a parent ruleset, from field values, from a dictionary or by copying another
' instance. Each setter detects a real change before storing it, then empties the cached Items
' dictionary and raises a change notification, so Items reflects the fields as of its next read.
' The dictionary constructor reads the six keys, using Nothing or Amount when a key is missing,
' and then takes the inherited Name from the same dictionary. Shared helpers give a lazily created
' default instance and a reflected list of the six properties.
Imports Brinofen.Common.Data

Namespace Labour

  <Serializable> _
  Public Class TippingRuleGroup
    Inherits Brinofen.BusinessObjects.BaseSystem.Rules.RuleGroupBase

    ''' <summary>
    ''' Passes the owning ruleset to the base class; this is the only constructor in the class that
    ''' supplies a parent.
    ''' </summary>
    Public Sub New(ByVal parent As Brinofen.BusinessObjects.BaseSystem.Rules.ILabourRuleset)
      MyBase.New(parent)
    End Sub

    Public Overrides Sub AddDefaultPolicy()


    End Sub

#Region " Properties "

    ''' <summary>
    ''' Gets or sets the <em>MinimumHourlyWageForTippedEmployees</em> value.
    ''' </summary>
    Public Overridable Property MinimumHourlyWageForTippedEmployees() As Decimal?
      Get
        Return _minimumHourlyWageForTippedEmployees
      End Get
      Set(ByVal value As Decimal?)
        Dim isChanged As Boolean
        ' The outer test is false only when the old value is Nothing and the new one has a value,
        ' which always counts as a change. Otherwise the cases are: both Nothing means no change;
        ' old set and new Nothing means a change; both set means the decimals are compared. For
        ' example, Nothing to 5.00 changes, 5.00 to 5.00 does not, and 5.00 to Nothing changes.
        If (Me._minimumHourlyWageForTippedEmployees.HasValue OrElse (Not value.HasValue)) Then
          If (Not Me._minimumHourlyWageForTippedEmployees.HasValue) Then
            isChanged = False
          Else
            Dim oldValue As Decimal = Me._minimumHourlyWageForTippedEmployees.Value
            If ((Not value.HasValue)) Then
              isChanged = True
            Else
              ' GetValueOrDefault is reached only when value has a value, so it returns that value
              ' and never the zero default.
              isChanged = (oldValue <> value.GetValueOrDefault())
            End If
          End If
        Else
          isChanged = True
        End If
        If isChanged Then
          _minimumHourlyWageForTippedEmployees = value
          ' Clearing the cache makes the next Items read pick up the new amount instead of the old
          ' boxed one.
          _items = Nothing
          OnPropertyChanged("MinimumHourlyWageForTippedEmployees")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _minimumHourlyWageForTippedEmployees As Decimal?

    ''' <summary>
    ''' Gets or sets the <em>TipDefinitionMonthly</em> value.
    ''' </summary>
    Public Overridable Property TipDefinitionMonthly() As Decimal?
      Get
        Return _tipDefinitionMonthly
      End Get
      Set(ByVal value As Decimal?)
        Dim isChanged As Boolean
        ' Uses the same nullable comparison as MinimumHourlyWageForTippedEmployees: both Nothing
        ' means no change, exactly one Nothing means a change, and two values are compared.
        If (Me._tipDefinitionMonthly.HasValue OrElse (Not value.HasValue)) Then
          If (Not Me._tipDefinitionMonthly.HasValue) Then
            isChanged = False
          Else
            Dim oldValue As Decimal = Me._tipDefinitionMonthly.Value
            If ((Not value.HasValue)) Then
              isChanged = True
            Else
              isChanged = (oldValue <> value.GetValueOrDefault())
            End If
          End If
        Else
          isChanged = True
        End If
        If isChanged Then
          _tipDefinitionMonthly = value
          _items = Nothing
          OnPropertyChanged("TipDefinitionMonthly")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tipDefinitionMonthly As Decimal?

    ''' <summary>
    ''' Gets or sets the <em>TipDefinitionWeekly</em> value.
    ''' </summary>
    Public Overridable Property TipDefinitionWeekly() As Decimal?
      Get
        Return _tipDefinitionWeekly
      End Get
      Set(ByVal value As Decimal?)
        Dim isChanged As Boolean
        ' Uses the same four-way nullable check: assigning Nothing over Nothing raises no
        ' notification, but clearing a stored amount does.
        If (Me._tipDefinitionWeekly.HasValue OrElse (Not value.HasValue)) Then
          If (Not Me._tipDefinitionWeekly.HasValue) Then
            isChanged = False
          Else
            Dim oldValue As Decimal = Me._tipDefinitionWeekly.Value
            If ((Not value.HasValue)) Then
              isChanged = True
            Else
              isChanged = (oldValue <> value.GetValueOrDefault())
            End If
          End If
        Else
          isChanged = True
        End If
        If isChanged Then
          _tipDefinitionWeekly = value
          _items = Nothing
          OnPropertyChanged("TipDefinitionWeekly")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tipDefinitionWeekly As Decimal?

    ''' <summary>
    ''' Gets or sets the <em>TipDefinitionDaily</em> value.
    ''' </summary>
    Public Overridable Property TipDefinitionDaily() As Decimal?
      Get
        Return _tipDefinitionDaily
      End Get
      Set(ByVal value As Decimal?)
        Dim isChanged As Boolean
        ' Uses the same nullable check, so writing an identical daily amount again neither
        ' replaces the field nor notifies listeners.
        If (Me._tipDefinitionDaily.HasValue OrElse (Not value.HasValue)) Then
          If (Not Me._tipDefinitionDaily.HasValue) Then
            isChanged = False
          Else
            Dim oldValue As Decimal = Me._tipDefinitionDaily.Value
            If ((Not value.HasValue)) Then
              isChanged = True
            Else
              isChanged = (oldValue <> value.GetValueOrDefault())
            End If
          End If
        Else
          isChanged = True
        End If
        If isChanged Then
          _tipDefinitionDaily = value
          _items = Nothing
          OnPropertyChanged("TipDefinitionDaily")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tipDefinitionDaily As Decimal?

    ''' <summary>
    ''' Gets or sets the <em>MaximumTipCreditAllowed</em> value.
    ''' </summary>
    Public Overridable Property MaximumTipCreditAllowed() As Decimal?
      Get
        Return _maximumTipCreditAllowed
      End Get
      Set(ByVal value As Decimal?)
        Dim isChanged As Boolean
        ' Uses the same nullable check; only a differing amount, or a switch between Nothing and a
        ' value, resets _items and notifies.
        If (Me._maximumTipCreditAllowed.HasValue OrElse (Not value.HasValue)) Then
          If (Not Me._maximumTipCreditAllowed.HasValue) Then
            isChanged = False
          Else
            Dim oldValue As Decimal = Me._maximumTipCreditAllowed.Value
            If ((Not value.HasValue)) Then
              isChanged = True
            Else
              isChanged = (oldValue <> value.GetValueOrDefault())
            End If
          End If
        Else
          isChanged = True
        End If
        If isChanged Then
          _maximumTipCreditAllowed = value
          _items = Nothing
          OnPropertyChanged("MaximumTipCreditAllowed")
        End If
      End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _maximumTipCreditAllowed As Decimal?

    Public Overridable Property TipCreditUnit() As TipCreditUnit
      Get
        Return _tipCreditUnit
      End Get
      Set(ByVal value As TipCreditUnit)
        ' Equals is reached only when value is not Nothing and the first branch has already ruled
        ' out an old value of Nothing. If TipCreditUnit is a value type, every Nothing test is
        ' false and the check reduces to Not Equals.
        If (CObj(Me._tipCreditUnit) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not Me._tipCreditUnit.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(Me._tipCreditUnit) Is Nothing) Then
          _tipCreditUnit = value
          _items = Nothing
          OnPropertyChanged("TipCreditUnit")
        End If
      End Set
    End Property
    ''' <summary>
    ''' This field has no initializer, so a default-constructed group holds the type's default value
    ''' here; Empty and the dictionary constructor use Amount instead.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _tipCreditUnit As TipCreditUnit

#End Region

#Region " Construction "

    ''' <summary>
    ''' Creates a new instance of the <see cref="TippingRuleGroup" /> class.
    ''' </summary>
    Public Sub New()
      ' The parameterless NewExtended has no body, so this constructor leaves every property at
      ' its field default and sets no parent.
      MyBase.New()

      ' Extended initialization code goes here.
      NewExtended()
    End Sub


    ''' <summary>
    ''' Creates a new instance of the <see cref="TippingRuleGroup" /> class.
    ''' </summary>
    ''' <param name="minimumHourlyWageForTippedEmployees">The <em>MinimumHourlyWageForTippedEmployees</em> value.</param>
    ''' <param name="tipDefinitionMonthly">The <em>TipDefinitionMonthly</em> value.</param>
    ''' <param name="tipDefinitionWeekly">The <em>TipDefinitionWeekly</em> value.</param>
    ''' <param name="tipDefinitionDaily">The <em>TipDefinitionDaily</em> value.</param>
    ''' <param name="maximumTipCreditAllowed">The <em>MaximumTipCreditAllowed</em> value.</param>
    ''' <param name="tipCreditUnit">A <em>TipCreditUnit</em> reference.</param>
    Public Sub New(ByVal minimumHourlyWageForTippedEmployees As Decimal?, ByVal tipDefinitionMonthly As Decimal?, ByVal tipDefinitionWeekly As Decimal?, ByVal tipDefinitionDaily As Decimal?, ByVal maximumTipCreditAllowed As Decimal?, ByVal tipCreditUnit As TipCreditUnit)
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._minimumHourlyWageForTippedEmployees = minimumHourlyWageForTippedEmployees
      Me._tipDefinitionMonthly = tipDefinitionMonthly
      Me._tipDefinitionWeekly = tipDefinitionWeekly
      Me._tipDefinitionDaily = tipDefinitionDaily
      Me._maximumTipCreditAllowed = maximumTipCreditAllowed
      ' The fields are assigned directly, so no notification is raised and the inherited Name
      ' stays unset.
      Me._tipCreditUnit = tipCreditUnit
    End Sub


    ''' <summary>
    ''' Creates a new instance of the <see cref="TippingRuleGroup" /> class.
    ''' </summary>
    ''' <param name="dictionary">An <see cref="IDictionary" /> containing the initial property values.</param>
    Public Sub New(ByVal dictionary As IDictionary)
      ' Each missing amount key falls back to Nothing, and TipCreditUnit falls back to Amount.
      ' These are the same values Empty assigns, so a dictionary with none of the keys yields a
      ' group equal in content to Empty.
      MyBase.New()

      ' Initialize complex/composite properties.
      Me._minimumHourlyWageForTippedEmployees = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "MinimumHourlyWageForTippedEmployees", CType(Nothing, Decimal?))
      Me._tipDefinitionMonthly = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "TipDefinitionMonthly", CType(Nothing, Decimal?))
      Me._tipDefinitionWeekly = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "TipDefinitionWeekly", CType(Nothing, Decimal?))
      Me._tipDefinitionDaily = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "TipDefinitionDaily", CType(Nothing, Decimal?))
      Me._maximumTipCreditAllowed = DataHelper.TryGetValueFromDictionary(Of Decimal?)(dictionary, "MaximumTipCreditAllowed", CType(Nothing, Decimal?))
      Me._tipCreditUnit = DataHelper.TryGetValueFromDictionary(Of TipCreditUnit)(dictionary, "TipCreditUnit", Labour.TipCreditUnit.Amount)

      ' Extended initialization code goes here.
      NewExtended(dictionary)
    End Sub


    ''' <summary>
    ''' Creates a new instance of the <see cref="TippingRuleGroup" /> class.
    ''' </summary>
    ''' <param name="source">The source object to be copied.</param>
    Public Sub New(ByVal source As TippingRuleGroup)
      ' Copies the six properties through their setters, so a notification is raised for each one
      ' that differs from the fresh instance's starting value. The inherited Name is not copied,
      ' and NewExtended(source) has no body.
      MyBase.New()

      ' Initialize complex/composite properties.
      MinimumHourlyWageForTippedEmployees = source.MinimumHourlyWageForTippedEmployees
      TipDefinitionMonthly = source.TipDefinitionMonthly
      TipDefinitionWeekly = source.TipDefinitionWeekly
      TipDefinitionDaily = source.TipDefinitionDaily
      MaximumTipCreditAllowed = source.MaximumTipCreditAllowed
      TipCreditUnit = source.TipCreditUnit

      ' Extended initialization code goes here.
      NewExtended(source)
    End Sub


    Private Sub NewExtended()

    End Sub

    ''' <summary>
    ''' Unlike the other overloads, this one reads the inherited Name from the dictionary, leaving
    ''' it Nothing when the key is absent.
    ''' </summary>
    Private Sub NewExtended(ByVal dictionary As System.Collections.IDictionary)
      ' Extended initialization code goes here.
      Name = RENVATEC.Utilities.MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", Nothing)
    End Sub

    Private Sub NewExtended(ByVal source As TippingRuleGroup)

    End Sub

#End Region

#Region " Dictionary "

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
      Get
        ' The dictionary is built from the current fields on first read. Unset amounts are stored
        ' as Nothing entries rather than left out, so all six keys are always present.
        If Me._items Is Nothing Then
          Me._items = New System.Collections.Generic.Dictionary(Of String, Object)
          Me._items.Add("MinimumHourlyWageForTippedEmployees", Me._minimumHourlyWageForTippedEmployees)
          Me._items.Add("TipDefinitionMonthly", Me._tipDefinitionMonthly)
          Me._items.Add("TipDefinitionWeekly", Me._tipDefinitionWeekly)
          Me._items.Add("TipDefinitionDaily", Me._tipDefinitionDaily)
          Me._items.Add("MaximumTipCreditAllowed", Me._maximumTipCreditAllowed)
          Me._items.Add("TipCreditUnit", Me._tipCreditUnit)
        End If
        Return Me._items
      End Get
    End Property
    Private _items As Dictionary(Of String, Object)

#End Region

#Region " Static Methods "

    ''' <summary>
    ''' Gets an empty <see cref="TippingRuleGroup" />.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TippingRuleGroup
      Get
        ' The instance is made once and then shared by all callers. On the fresh instance, setting
        ' the five amounts to Nothing raises nothing because both sides are already Nothing.
        ' Setting TipCreditUnit to Amount makes Empty match the dictionary constructor's
        ' fallbacks.
        If _empty Is Nothing Then
          Dim emptyInstance As New TippingRuleGroup
          With emptyInstance
            .MinimumHourlyWageForTippedEmployees = Nothing
            .TipDefinitionMonthly = Nothing
            .TipDefinitionWeekly = Nothing
            .TipDefinitionDaily = Nothing
            .MaximumTipCreditAllowed = Nothing
            .TipCreditUnit = Labour.TipCreditUnit.Amount
          End With
          _empty = emptyInstance
        End If
        Return _empty
      End Get
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TippingRuleGroup

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      Dim _PropertyInfoCollection As New RENVATEC.Utilities.PropertyInfoCollection
      Dim type As Type = GetType(TippingRuleGroup)
      ' Properties are listed by name in the same order as the Items keys; a misspelled or renamed
      ' property makes GetProperty return Nothing.
      _PropertyInfoCollection.Add(type.GetProperty("MinimumHourlyWageForTippedEmployees"))
      _PropertyInfoCollection.Add(type.GetProperty("TipDefinitionMonthly"))
      _PropertyInfoCollection.Add(type.GetProperty("TipDefinitionWeekly"))
      _PropertyInfoCollection.Add(type.GetProperty("TipDefinitionDaily"))
      _PropertyInfoCollection.Add(type.GetProperty("MaximumTipCreditAllowed"))
      _PropertyInfoCollection.Add(type.GetProperty("TipCreditUnit"))
      Return _PropertyInfoCollection
    End Function

    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
      ' Returns the same six-property list as PropertyInformation, so the inherited Name is not
      ' included.
      Return TippingRuleGroup.PropertyInformation()
    End Function

#End Region

  End Class

End Namespace
