' Holds one vendor settings template in seven typed fields and exposes them through properties
' that store a value, clear the cached Items dictionary and raise OnPropertyChanged only when the
' value actually changes. Instances come from positional arguments, the current row of an
' IDataReader, or an IDictionary keyed by property name, and those paths set fields directly
' without events. The constructors, Items, Empty and PropertyInformation repeat the same seven
' names in one order, so a new or renamed column needs editing in each. VendorTemplateList drains
' a reader into templates and can expose itself through a business-object reader using the same
' property set.
Option Strict On

Imports System.Data
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class VendorTemplate
    Inherits EntityBase

#Region " Fields and Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorSettingsTemplateId As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _templateName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _autoClearBackOrder As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _leadTime As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _emailOrder As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _electronicOrder As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _orderItemCode As String

    Public Overridable Property VendorSettingsTemplateId() As Integer
        Get
            Return _vendorSettingsTemplateId
        End Get
        Set(ByVal value As Integer)
            ' Boxing an Integer never yields Nothing, so only the Equals clause decides; assigning
            ' 3 over 3 does nothing, 3 over 4 stores it, clears Items and raises one event.
            If (CObj(_vendorSettingsTemplateId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _vendorSettingsTemplateId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorSettingsTemplateId) IsNot Nothing) Then
                _vendorSettingsTemplateId = value
                _items = Nothing
                OnPropertyChanged("VendorSettingsTemplateId")
            End If
        End Set
    End Property

    Public Overridable Property TemplateName() As String
        Get
            Return _templateName
        End Get
        Set(ByVal value As String)
            ' Handles Nothing to text, text to other text, and text to Nothing; String.Equals is
            ' ordinal and case-sensitive, so a change of letter case alone counts as a change.
            If (_templateName Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _templateName.Equals(value)) OrElse (value Is Nothing AndAlso _templateName IsNot Nothing) Then
                _templateName = value
                _items = Nothing
                OnPropertyChanged("TemplateName")
            End If
        End Set
    End Property

    Public Overridable Property AutoClearBackOrder() As Boolean
        Get
            Return _autoClearBackOrder
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_autoClearBackOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _autoClearBackOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_autoClearBackOrder) IsNot Nothing) Then
                _autoClearBackOrder = value
                _items = Nothing
                OnPropertyChanged("AutoClearBackOrder")
            End If
        End Set
    End Property

    Public Overridable Property LeadTime() As Integer
        Get
            Return _leadTime
        End Get
        Set(ByVal value As Integer)
            ' Same value-type check as VendorSettingsTemplateId; LeadTime is compared exactly, so
            ' 0 over 0 raises nothing.
            If (CObj(_leadTime) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _leadTime.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_leadTime) IsNot Nothing) Then
                _leadTime = value
                _items = Nothing
                OnPropertyChanged("LeadTime")
            End If
        End Set
    End Property

    Public Overridable Property EmailOrder() As Boolean
        Get
            Return _emailOrder
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_emailOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _emailOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_emailOrder) IsNot Nothing) Then
                _emailOrder = value
                _items = Nothing
                OnPropertyChanged("EmailOrder")
            End If
        End Set
    End Property

    Public Overridable Property ElectronicOrder() As Boolean
        Get
            Return _electronicOrder
        End Get
        Set(ByVal value As Boolean)
            If (CObj(_electronicOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _electronicOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_electronicOrder) IsNot Nothing) Then
                _electronicOrder = value
                _items = Nothing
                OnPropertyChanged("ElectronicOrder")
            End If
        End Set
    End Property

    Public Overridable Property OrderItemCode() As String
        Get
            Return _orderItemCode
        End Get
        Set(ByVal value As String)
            If (_orderItemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _orderItemCode.Equals(value)) OrElse (value Is Nothing AndAlso _orderItemCode IsNot Nothing) Then
                _orderItemCode = value
                _items = Nothing
                OnPropertyChanged("OrderItemCode")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves fields at type defaults (0, Nothing, False), not at the MinValue and String.Empty
    ''' values that Empty uses.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no change events fire and the Items cache is built later on
    ''' first read.
    ''' </summary>
    Public Sub New(vendorSettingsTemplateId As Integer,
                   templateName As String,
                   autoClearBackOrder As Boolean,
                   leadTime As Integer,
                   emailOrder As Boolean,
                   electronicOrder As Boolean,
                   orderItemCode As String)

        _vendorSettingsTemplateId = vendorSettingsTemplateId
        _templateName = templateName
        _autoClearBackOrder = autoClearBackOrder
        _leadTime = leadTime
        _emailOrder = emailOrder
        _electronicOrder = electronicOrder
        _orderItemCode = orderItemCode
    End Sub

    ''' <summary>
    ''' Reads the current row and then closes the reader, so the caller must have called Read and
    ''' the reader cannot be reused afterwards.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Numeric defaults match the MinValue values Empty assigns, while string defaults are Nothing
    ''' here and String.Empty in the dictionary constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _vendorSettingsTemplateId = DataHelper.TryGetValueFromReader(reader, "VendorSettingsTemplateId", Integer.MinValue)
        _templateName = DataHelper.TryGetValueFromReader(reader, "TemplateName", CType(Nothing, String))
        _autoClearBackOrder = DataHelper.TryGetValueFromReader(reader, "AutoClearBackOrder", False)
        _leadTime = DataHelper.TryGetValueFromReader(reader, "LeadTime", Integer.MinValue)
        _emailOrder = DataHelper.TryGetValueFromReader(reader, "EmailOrder", False)
        _electronicOrder = DataHelper.TryGetValueFromReader(reader, "ElectronicOrder", False)
        _orderItemCode = DataHelper.TryGetValueFromReader(reader, "OrderItemCode", CType(Nothing, String))

        ' VendorTemplateList passes False here so the reader stays open for the remaining rows.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Keys are the property names; a missing TemplateName or OrderItemCode becomes String.Empty
    ''' rather than Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _vendorSettingsTemplateId = DataHelper.TryGetValueFromDictionary(dictionary, "VendorSettingsTemplateId", Integer.MinValue)
        _templateName = DataHelper.TryGetValueFromDictionary(dictionary, "TemplateName", String.Empty)
        _autoClearBackOrder = DataHelper.TryGetValueFromDictionary(dictionary, "AutoClearBackOrder", False)
        _leadTime = DataHelper.TryGetValueFromDictionary(dictionary, "LeadTime", Integer.MinValue)
        _emailOrder = DataHelper.TryGetValueFromDictionary(dictionary, "EmailOrder", False)
        _electronicOrder = DataHelper.TryGetValueFromDictionary(dictionary, "ElectronicOrder", False)
        _orderItemCode = DataHelper.TryGetValueFromDictionary(dictionary, "OrderItemCode", String.Empty)
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Cached snapshot of the field values; Nothing means it must be rebuilt on the next Items
    ''' read.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared it, so repeated reads return the same
            ' dictionary object until a property changes.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("VendorSettingsTemplateId", _vendorSettingsTemplateId)
                _items.Add("TemplateName", _templateName)
                _items.Add("AutoClearBackOrder", _autoClearBackOrder)
                _items.Add("LeadTime", _leadTime)
                _items.Add("EmailOrder", _emailOrder)
                _items.Add("ElectronicOrder", _electronicOrder)
                _items.Add("OrderItemCode", _orderItemCode)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    ''' <summary>
    ''' Backing store for the shared Empty template, created on first access.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorTemplate

    Public Shared ReadOnly Property Empty As VendorTemplate
        Get
            ' One instance is shared by all callers, so editing a property on Empty alters what
            ' every later caller receives.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorTemplate
                With emptyInstance
                    ' Runs through the setters: 0 to Integer.MinValue raises a change, while the
                    ' False flags equal their defaults and raise none.
                    .VendorSettingsTemplateId = Integer.MinValue
                    .TemplateName = String.Empty
                    .AutoClearBackOrder = False
                    .LeadTime = Integer.MinValue
                    .EmailOrder = False
                    .ElectronicOrder = False
                    .OrderItemCode = String.Empty

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Reflects the seven properties in Items order into a new collection each call; GetProperty
    ''' returns Nothing for a name that no longer exists, so renames must be mirrored here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim col As New PropertyInfoCollection
        Dim t As Type = GetType(VendorTemplate)
        col.Add(t.GetProperty("VendorSettingsTemplateId"))
        col.Add(t.GetProperty("TemplateName"))
        col.Add(t.GetProperty("AutoClearBackOrder"))
        col.Add(t.GetProperty("LeadTime"))
        col.Add(t.GetProperty("EmailOrder"))
        col.Add(t.GetProperty("ElectronicOrder"))
        col.Add(t.GetProperty("OrderItemCode"))

        Return col
    End Function

    ''' <summary>
    ''' Same collection as PropertyInformation, so the reader and the entity agree on properties and
    ''' order.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

<Serializable()> _
Public Class VendorTemplateList
    Inherits List(Of VendorTemplate)

    Public Sub New()
        MyBase.new()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of VendorTemplate))
        MyBase.new(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' One template per row with closeAfterRead False so the reader survives between rows; an empty
    ''' result gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New VendorTemplate(reader, False))
            End While
        Finally
            ' Still runs if a row throws, and closes only an open reader and only when requested.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' New list typed as EntityBase holding the same template references as this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' ReaderPropertyInformation is invoked here even without parentheses, giving the reader a
    ''' fresh property collection.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorTemplate)
        Return (New MxBusinessObjectDataReader(Of VendorTemplate)(Me, VendorTemplate.ReaderPropertyInformation))
    End Function

End Class
