' Wraps a list of ProductItemMappingRule objects in a single property on a RuleGroupBase. It
' follows the same pattern as the single rules: a cached Items dictionary, a setter that checks
' for change, and a shared Empty instance. The group only stores the list; it does not look at or
' check the mappings inside it.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Inventory
<Serializable()> Public Class ProductItemMappingsRuleGroup
    Inherits RuleGroupBase

    Public Sub New()
        MyBase.New()
        _productItemMappings = New ProductItemMappingRuleList()
    End Sub

    ''' <summary>
    ''' The passed list replaces the new one at once and is kept by reference, so later changes to
    ''' the caller's list show in ProductItemMappings. A Nothing argument leaves the property
    ''' Nothing.
    ''' </summary>
    Public Sub New(productItemMappings As ProductItemMappingRuleList)
        MyBase.New()
        ' Initialize the properties to prevent warnings at compile time.
        _productItemMappings = New ProductItemMappingRuleList()
        _productItemMappings = productItemMappings
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Read the properties from the dictionary.
        _productItemMappings = New ProductItemMappingRuleList()
        ' The fallback passed for a missing key is a fresh empty list, and the list created on the
        ' line above is replaced by the result.
        _productItemMappings = DataHelper.TryGetValueFromDictionary(dictionary, "ProductItemMappings", New ProductItemMappingRuleList())
    End Sub

    ' read only property
    Private Shared _empty As ProductItemMappingsRuleGroup
    ''' <summary>
    ''' The new instance already holds an empty list. ProductItemMappingRuleList does not override
    ''' Equals, so the setter compares references, and assigning another empty list counts as a
    ''' change and raises OnPropertyChanged during the first build.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ProductItemMappingsRuleGroup
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ProductItemMappingsRuleGroup
                emptyInstance.ProductItemMappings = New ProductItemMappingRuleList()
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ' dictionary implementation
#Region "Dictionary Implementation"
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Stores the list reference, so rules added to or removed from it show in Items
                ' without a rebuild.
                _items.Add("ProductItemMappings", _productItemMappings)
            End If
            Return _items
        End Get
    End Property

    Private _productItemMappings As ProductItemMappingRuleList
    Public Overridable Property ProductItemMappings() As ProductItemMappingRuleList
        Get
            Return _productItemMappings
        End Get
        Set(value As ProductItemMappingRuleList)
            If (_productItemMappings Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _productItemMappings.Equals(value)) OrElse (value Is Nothing AndAlso Not _productItemMappings Is Nothing) Then
                ' set the value
                _productItemMappings = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("ProductItemMappings")
            End If
        End Set
    End Property

#End Region

    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propertyInfos As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(ProductItemMappingsRuleGroup)
        _propertyInfos.Add(t.GetProperty("ProductItemMappings"))
        Return _propertyInfos
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' no special property information for a data reader for this object, so simply return the normal property information.
        ReaderPropertyInformation = PropertyInformation()
    End Function

End Class
End Namespace
