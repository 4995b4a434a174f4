' Carries a source system ID, an entity ID and a list of mapping types as a serializable
' MxBusinessObject. Values enter through the field-wise or dictionary constructor or the setters.
' Each setter drops the cached Items dictionary, so the next read rebuilds it from the current
' fields. Empty supplies one shared instance filled with Long.MinValue and Nothing, and
' PropertyInformation lists the three properties by reflection.
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports System.Reflection

<Serializable()> _
Public Class DataImportMappedDetails
    Inherits MxBusinessObject

#Region "DataImportMappedDetails properties"

    ''' <summary>
    ''' Backing fields are hidden from the debugger so each value shows once, through its property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapSourceSystemID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importEntityID As Long

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _importMapFields As List(Of ImportMapSourceMappingTypes)

    Public Overridable Property ImportMapSourceSystemID() As Long
        Get
            Return _importMapSourceSystemID
        End Get
        Set(ByVal value As Long)
            _importMapSourceSystemID = value
            ' Clearing the cache here is what keeps Items in step with the fields; a setter that
            ' skipped it would leave old values in Items.
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ImportEntityID() As Long
        Get
            Return _importEntityID
        End Get
        Set(ByVal value As Long)
            _importEntityID = value
            _items = Nothing
        End Set
    End Property

    Public Overridable Property ImportMapFields() As List(Of ImportMapSourceMappingTypes)
        Get
            Return _importMapFields
        End Get
        Set(ByVal value As List(Of ImportMapSourceMappingTypes))
            _importMapFields = value
            _items = Nothing
        End Set
    End Property
#End Region

#Region "Constructors"
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal importMapSourceSystemID As Long, ByVal importEntityID As Long, ByVal importMapFields As List(Of ImportMapSourceMappingTypes))
        _importMapSourceSystemID = importMapSourceSystemID

        _importEntityID = importEntityID

        ' The caller's list is stored by reference, so later changes to its contents show through
        ' ImportMapFields and Items.
        _importMapFields = importMapFields

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' Keys match those written by Items, so an Items dictionary passed back here restores the
        ' same three values; Long.MinValue and Nothing are the defaults handed to each lookup.
        _importMapSourceSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportMapSourceSystemID", Long.MinValue)

        _importEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ImportEntityID", Long.MinValue)

        _importMapFields = MxDataUtility.TryGetValueFromDictionary(Of List(Of ImportMapSourceMappingTypes))(dictionary, "ImportMapFields", Nothing)

    End Sub
#End Region

#Region "Dictionary of property values"
    'a dictionary of values

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and reused until a setter clears it; constructors write fields
            ' directly and need no reset, because _items starts as Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                'now add the values

                _items.Add("ImportMapSourceSystemID", _importMapSourceSystemID)

                _items.Add("ImportEntityID", _importEntityID)

                _items.Add("ImportMapFields", _importMapFields)

            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty Class for Update method "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As DataImportMappedDetails
    Public Shared ReadOnly Property [Empty]() As DataImportMappedDetails
        Get
            ' Created once on first access and then shared; changing it through its setters alters
            ' what every later caller of Empty receives.
            If _empty Is Nothing Then
                Dim emptyInstance As New DataImportMappedDetails

                With emptyInstance
                    .ImportMapSourceSystemID = Long.MinValue

                    .ImportEntityID = Long.MinValue

                    .ImportMapFields = Nothing

                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region "Property Information"

    Public Overloads Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As PropertyInfoCollection = New PropertyInfoCollection()
        Dim objType As Type = GetType(DataImportMappedDetails)

        ' GetProperty returns Nothing for a name that matches no public property, so these strings
        ' must follow any rename.
        info.Add(objType.GetProperty("ImportMapSourceSystemID"))

        info.Add(objType.GetProperty("ImportEntityID"))

        info.Add(objType.GetProperty("ImportMapFields"))

        Return info
    End Function

    Public Overloads Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region


End Class
