' Wraps one InventoryItemProductValuesRuleList as a rule group built on RuleGroupBase. The list
' can come from a constructor argument, from the "ProductValueRules" key of a dictionary, or from
' the property setter. Only the setter raises a change notification and clears the cached Items
' dictionary, which the Items getter rebuilds on its next read. Empty hands out one shared
' instance, and PropertyInformation reports the single property through reflection.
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
Public Class InventoryItemProductValuesRuleGroup
    Inherits RuleGroupBase

    ''' <summary>
    ''' Starts as a new empty list, so the default constructor never leaves it Nothing; the full
    ''' constructor can still overwrite it with Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _productValueRules As InventoryItemProductValuesRuleList = New InventoryItemProductValuesRuleList
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As InventoryItemProductValuesRuleGroup
    ''' <summary>
    ''' Name-to-value view built lazily by Items and reset to Nothing whenever the setter accepts a
    ''' new list.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    Public Overridable Property ProductValueRules() As InventoryItemProductValuesRuleList
        Get
            Return _productValueRules
        End Get
        Set(ByVal value As InventoryItemProductValuesRuleList)
            ' The clauses are ordered so that _productValueRules.Equals is reached only when the
            ' field is not Nothing, because a Nothing field with a non-Nothing value is caught by
            ' the first clause; assigning Nothing over Nothing, or a list that Equals the current
            ' one, changes nothing and raises no event.
            If (_productValueRules Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _productValueRules.Equals(value)) OrElse (value Is Nothing AndAlso _productValueRules IsNot Nothing) Then
                _productValueRules = value
                _items = Nothing
                Me.OnPropertyChanged("ProductValueRules")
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
    Public Sub New(ByVal productValueRules As InventoryItemProductValuesRuleList)
        MyBase.New()
        _productValueRules = productValueRules
    End Sub

    ''' <summary>
    '''  Constructor to initialize properties from lookup dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        MyBase.New()
        _productValueRules = TryGetValueFromDictionary(dictionary, "ProductValueRules", New InventoryItemProductValuesRuleList)

    End Sub

    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The cache stores the list reference itself, so edits made inside the list show
            ' through without a rebuild; only replacing the list clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ProductValueRules", _productValueRules)
            End If

            Return _items
        End Get
    End Property

#End Region

#Region "   Property\Method Definitions  "

    Public Shared ReadOnly Property Empty() As InventoryItemProductValuesRuleGroup
        Get
            ' Created on first use and then reused, so every caller of Empty receives the same
            ' object and sees any change made to it.
            If _Empty Is Nothing Then
                Dim emptyInstance As New InventoryItemProductValuesRuleGroup
                With emptyInstance
                    .ProductValueRules = New InventoryItemProductValuesRuleList
                End With
                _Empty = emptyInstance
            End If

            Return _Empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(InventoryItemProductValuesRuleGroup)

        ' GetProperty finds the property by its name string, so a rename of ProductValueRules must
        ' be matched here.
        info.Add(type.GetProperty("ProductValueRules"))
        Return info
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

End Namespace
