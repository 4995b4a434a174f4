' Defines an entity for one adjustment line, holding an id, a flag, a unit name, a quantity and a
' reason, and a list type that holds many such lines. Setters change a field only when the value
' differs, then clear the cached Items map and raise OnPropertyChanged; Items rebuilds the map
' from the fields on its next read. MobileAdjustmentItemList can copy its lines into a List of
' EntityBase. It can also wrap itself in an MxBusinessObjectDataReader, which receives the
' property list from ReaderPropertyInformation.
Imports RENVATEC.Utilities
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Domain
Imports System.Data.Common
Imports System.Reflection
Imports Brinofen.Common.Data


Namespace Mobile

    <Serializable()>
    Public Class MobileAdjustmentItem
        Inherits EntityBase

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _id As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _isRaw As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _unitUom As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _totalUnits As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private _reason As String

#End Region

#Region "Properties"

        Public Overridable Property Id() As Int64
            Get
                Return _id
            End Get
            Set(ByVal value As Int64)
                ' Boxing a value type never yields Nothing, so Equals alone decides whether Id
                ' changes and whether the event fires.
                If (CObj(_id) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _id.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_id) IsNot Nothing)) Then
                    _id = value
                    _items = Nothing
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        Public Overridable Property IsRaw() As Boolean
            Get
                Return _isRaw
            End Get
            Set(ByVal value As Boolean)
                If (CObj(_isRaw) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _isRaw.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isRaw) IsNot Nothing)) Then
                    _isRaw = value
                    _items = Nothing
                    OnPropertyChanged("IsRaw")
                End If
            End Set
        End Property

        Public Overridable Property UnitUom() As String
            Get
                Return _unitUom
            End Get
            Set(ByVal value As String)
                ' When _unitUom is Nothing, the first branch short-circuits before Equals is
                ' reached. String.Equals is ordinal and case-sensitive, so changing "kg" to "KG"
                ' counts as a change and fires the event.
                If (_unitUom Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _unitUom.Equals(value)) OrElse (value Is Nothing AndAlso _unitUom IsNot Nothing)) Then
                    _unitUom = value
                    _items = Nothing
                    OnPropertyChanged("UnitUom")
                End If
            End Set
        End Property

        Public Overridable Property TotalUnits() As Double
            Get
                Return _totalUnits
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so assigning
                ' either over its counterpart is skipped and raises no event.
                If (CObj(_totalUnits) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _totalUnits.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_totalUnits) IsNot Nothing)) Then
                    _totalUnits = value
                    _items = Nothing
                    OnPropertyChanged("TotalUnits")
                End If
            End Set
        End Property

        Public Overridable Property Reason() As String
            Get
                Return _reason
            End Get
            Set(ByVal value As String)
                If (_reason Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _reason.Equals(value)) OrElse (value Is Nothing AndAlso _reason IsNot Nothing)) Then
                    _reason = value
                    _items = Nothing
                    OnPropertyChanged("Reason")
                End If
            End Set
        End Property

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Initializes a _new instance of the MobileAdjustmentItem class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileAdjustmentItem class.
        ''' </summary>
        Public Sub New(ByVal id As Int64, ByVal isRaw As Boolean, ByVal unitUom As String, ByVal totalUnits As Double, ByVal reason As String)
            ' Fields are assigned directly rather than through the setters, so no events fire and
            ' the still-empty Items cache is built from these values on first read.
            _id = id
            _isRaw = isRaw
            _unitUom = unitUom
            _totalUnits = totalUnits
            _reason = reason
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the MobileAdjustmentItem class.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _id = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "Id", Int64.MinValue)
            _isRaw = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsRaw", False)
            _unitUom = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "UnitUom", String.Empty)
            ' Double.MinValue is the fallback for TotalUnits, the same value Empty assigns, so a
            ' missing quantity reads as the most negative Double rather than zero.
            _totalUnits = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "TotalUnits", Double.MinValue)
            _reason = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reason", String.Empty)
        End Sub


#End Region

        ''' <summary>
        ''' Gets a self-populating dictionary of keys (column names) and values.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The map is rebuilt only when a setter has cleared it; it holds the field values
                ' as they were at build time.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Id", _id)
                    _items.Add("IsRaw", _isRaw)
                    _items.Add("UnitUom", _unitUom)
                    _items.Add("TotalUnits", _totalUnits)
                    _items.Add("Reason", _reason)
                End If
                Return _items
            End Get
        End Property
        Dim _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Gets an empty default instance for this business object type.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As MobileAdjustmentItem
            Get
                ' The shared default is built once on first access. Through the setters, Id,
                ' UnitUom, TotalUnits and Reason differ from a new instance's values and fire
                ' events, while IsRaw stays False and does not.
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileAdjustmentItem()
                    With emptyInstance
                        .Id = Int64.MinValue
                        .IsRaw = False
                        .UnitUom = String.Empty
                        .TotalUnits = Double.MinValue
                        .Reason = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)>
        Private Shared _empty As MobileAdjustmentItem


        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim props As PropertyInfoCollection = New PropertyInfoCollection

            Dim t As Type = GetType(MobileAdjustmentItem)
            ' GetProperty returns Nothing for an unknown name, so these strings must match the
            ' property declarations.
            props.Add(t.GetProperty("Id"))
            props.Add(t.GetProperty("IsRaw"))
            props.Add(t.GetProperty("UnitUom"))
            props.Add(t.GetProperty("TotalUnits"))
            props.Add(t.GetProperty("Reason"))

            Return props
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo objects describing this business object's properties. Identical to PropertyInformation.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Each call returns a new collection, because PropertyInformation builds one every
            ' time.
            Return PropertyInformation()
        End Function

    End Class

    ''' <summary>
    ''' A list of adjustment lines that adds conversion to a base-type list and creation of a data
    ''' reader.
    ''' </summary>
    <Serializable()>
    Public Class MobileAdjustmentItemList
        Inherits List(Of MobileAdjustmentItem)

        ''' <summary>
        ''' Initializes a _new instance of the class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a _new instance of the class from an existing collection.
        ''' </summary>
        Public Sub New(ByVal collection As IEnumerable(Of MobileAdjustmentItem))
            ' List's collection constructor copies the element references, so later adds or
            ' removes on the source do not change this list's membership.
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Converts this generic collection to non-generic collection.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            ' ToArray snapshots the current elements. The new list shares the item objects, but
            ' adding to or removing from either list does not affect the other.
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

        ''' <summary>
        ''' Creates a data reader for this collection to be consumed by low level services like BulkCopy.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileAdjustmentItem)
            ' The reader is given this list itself, not a copy, together with a freshly built
            ' property list.
            Return New MxBusinessObjectDataReader(Of MobileAdjustmentItem)(Me, MobileAdjustmentItem.ReaderPropertyInformation())
        End Function

    End Class

End Namespace
