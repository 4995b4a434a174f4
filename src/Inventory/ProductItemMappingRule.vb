' Holds three identifiers, a rule id, a sales item id and a product item id, as an entity. It can
' be built from arguments, from a key/value dictionary, or taken as a shared Empty instance. Each
' setter stores a value only when it differs, drops the cached Items dictionary and raises
' OnPropertyChanged, so Items matches the fields at its next read. PropertyInformation lists the
' same three properties, in the same order, for the list type's data reader.
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data

Namespace Inventory
<Serializable()> Public Class ProductItemMappingRule
    Inherits EntityBase

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ruleId As Integer, salesItemId As Long, productItemId As Integer)
        MyBase.New()
        ' Initialize the properties to prevent warnings at compile time.
        _ruleId = ruleId
        ' Fields are set directly, bypassing the setters, so no change notification is raised
        ' while constructing.
        _salesItemId = salesItemId
        _productItemId = productItemId
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()
        ' Read the properties from the dictionary.
        _ruleId = DataHelper.TryGetValueFromDictionary(dictionary, "RuleId", Integer.MinValue)
        ' The fallback passed for each key is the MinValue value Empty also assigns, and the key
        ' names are the ones Items writes.
        _salesItemId = DataHelper.TryGetValueFromDictionary(dictionary, "SalesItemId", Long.MinValue)
        _productItemId = DataHelper.TryGetValueFromDictionary(dictionary, "ProductItemId", Integer.MinValue)
    End Sub

    ' read only property
    Private Shared _empty As ProductItemMappingRule
    ''' <summary>
    ''' Created on first read and then shared by every caller. A new instance starts with all three
    ''' ids at 0, so during that first build each setter sees a change to MinValue and raises
    ''' OnPropertyChanged once.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ProductItemMappingRule
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ProductItemMappingRule
                With emptyInstance
                    .RuleId = Integer.MinValue
                    .SalesItemId = Long.MinValue
                    .ProductItemId = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ' dictionary implementation
#Region "Dictionary Implementation"
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' Holds boxed copies of the three ids taken at build time, so it only changes when a setter
    ''' clears it and it is rebuilt.
    ''' </summary>
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("RuleId", _ruleId)
                _items.Add("SalesItemId", _salesItemId)
                _items.Add("ProductItemId", _productItemId)
            End If
            Return _items
        End Get
    End Property

    Private _ruleId As Integer
    Public Overridable Property RuleId() As Integer
        Get
            Return _ruleId
        End Get
        Set(ByVal value As Integer)
            ' Integer is a value type, so the Is Nothing tests never hold and only Equals decides:
            ' RuleId 7 set to 7 does nothing, while 7 set to 8 clears _items and notifies.
            If (CObj(_ruleId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _ruleId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_ruleId) Is Nothing) Then
                ' set the value
                _ruleId = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("RuleId")
            End If
        End Set
    End Property
    Private _salesItemId As Long
    Public Overridable Property SalesItemId() As Long
        Get
            Return _salesItemId
        End Get
        Set(ByVal value As Long)
            If (CObj(_salesItemId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _salesItemId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesItemId) Is Nothing) Then
                ' set the value
                _salesItemId = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("SalesItemId")
            End If
        End Set
    End Property
    Private _productItemId As Integer
    Public Overridable Property ProductItemId() As Integer
        Get
            Return _productItemId
        End Get
        Set(ByVal value As Integer)
            If (CObj(_productItemId) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso Not _productItemId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_productItemId) Is Nothing) Then
                ' set the value
                _productItemId = value
                ' set the dictionary to dirty
                _items = Nothing
                ' notify the system that the info changed.
                OnPropertyChanged("ProductItemId")
            End If
        End Set
    End Property
#End Region

    ''' <summary>
    ''' A property renamed without updating its string here makes GetProperty add Nothing instead of
    ''' a PropertyInfo.
    ''' </summary>
    Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim _propertyInfos As New RENVATEC.Utilities.PropertyInfoCollection()
        Dim t As Type = GetType(ProductItemMappingRule)
        _propertyInfos.Add(t.GetProperty("RuleId"))
        _propertyInfos.Add(t.GetProperty("SalesItemId"))
        _propertyInfos.Add(t.GetProperty("ProductItemId"))
        Return _propertyInfos
    End Function
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' no special property information for a data reader for this object, so simply return the normal property information.
        ReaderPropertyInformation = PropertyInformation()
    End Function
End Class
End Namespace
