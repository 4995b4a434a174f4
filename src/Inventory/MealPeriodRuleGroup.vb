' Wraps one MealPeriodRuleList as a rule group built on RuleGroupBase. The list is set by the full
' constructor, read from the "MealPeriodRules" dictionary key, or assigned through the property.
' The setter is the only path that raises a change notification and invalidates the cached Items
' dictionary, which is rebuilt on the next read. Empty returns a single shared instance, and
' PropertyInformation exposes the one property through reflection.
Option Strict On
Option Explicit On

Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic

Namespace Inventory

<System.Serializable()> _
<PreventAddInOverride()> _
<PreventDeleteInOverride()> _
Public Class MealPeriodRuleGroup
    Inherits RuleGroupBase

    ''' <summary>
    ''' The field initializer gives every instance its own empty list; the full constructor replaces
    ''' it with whatever it is passed, including Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mealPeriodRules As MealPeriodRuleList = New MealPeriodRuleList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MealPeriodRuleGroup
    ''' <summary>
    ''' Lazily built by Items and cleared by the setter so it never outlives a replaced list.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property MealPeriodRules() As MealPeriodRuleList
        Get
            Return _mealPeriodRules
        End Get
        Set(ByVal value As MealPeriodRuleList)
            ' The first clause handles a Nothing field before the second calls
            ' _mealPeriodRules.Equals, so that call never runs on Nothing; equal or both-Nothing
            ' values leave state and listeners untouched.
            If (_mealPeriodRules Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _mealPeriodRules.Equals(value)) OrElse (value Is Nothing AndAlso _mealPeriodRules IsNot Nothing) Then
                _mealPeriodRules = value
                _items = Nothing
                Me.OnPropertyChanged("MealPeriodRules")
            End If
        End Set
    End Property

#Region "   Constructors    "

    ''' <summary>
    ''' Implementing the default constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Implementing the full constructor
    ''' </summary>
    Public Sub New(ByVal mealPeriodRules As MealPeriodRuleList)
        MyBase.New()
        _mealPeriodRules = mealPeriodRules
    End Sub

    ''' <summary>
    '''  Constructor to initialize properties from lookup dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()
        ' A new empty list is passed as the fallback argument for the "MealPeriodRules" key.
        _mealPeriodRules = TryGetValueFromDictionary(dictionary, "MealPeriodRules", New MealPeriodRuleList)

    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Holds a reference to the current list, so only assigning a different list through
            ' the setter forces a rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("MealPeriodRules", _mealPeriodRules)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region "   Property\Method Definitions  "

    Public Shared ReadOnly Property Empty() As MealPeriodRuleGroup
        Get
            ' Built once and cached in the shared field, so all callers share one object and any
            ' change to it is seen by every later caller.
            If _Empty Is Nothing Then
                Dim emptyInstance As New MealPeriodRuleGroup
                With emptyInstance
                    .MealPeriodRules = New MealPeriodRuleList
                End With
                _Empty = emptyInstance
            End If

            Return _Empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(MealPeriodRuleGroup)

        ' The property is looked up by name, so this string must follow any rename of
        ' MealPeriodRules.
        info.Add(type.GetProperty("MealPeriodRules"))
        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

End Namespace
