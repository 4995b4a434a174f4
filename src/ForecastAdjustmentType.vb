' Holds one forecast adjustment type record (identifier, name, position, owning entity, whole-day
' scale and creation date), plus a list type that loads many of them from a data reader. An
' instance can be filled from the current row of an IDataReader, from an IDictionary, from
' explicit values or by copying another instance. Every field can be read back through the Items
' dictionary, which is built lazily and cached in _items. Every property setter clears that cache,
' so the next read reflects the new values. ForecastAdjustmentTypeList reads rows one by one into
' new instances, and its CreateReader exposes the list again as a data reader, using the property
' set from PropertyInformation.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class ForecastAdjustmentType
    Inherits MxBusinessObject

    Public Property ForecastAdjustmentTypeID() As Integer
        Get
            Return _forecastAdjustmentTypeID
        End Get
        Set(ByVal value As Integer)
            ' Every setter in this class clears _items in the same way. The cached Items
            ' dictionary is a snapshot of the fields, so it has to be thrown away whenever one of
            ' them changes.
            _forecastAdjustmentTypeID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _forecastAdjustmentTypeID As Integer

    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _name As String

    Public Property Position() As Short
        Get
            Return _position
        End Get
        Set(ByVal value As Short)
            _position = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _position As Short = 0

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Long

    Public Property WholeDayScale() As Double
        Get
            Return _wholeDayScale
        End Get
        Set(ByVal value As Double)
            _wholeDayScale = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _wholeDayScale As Double = 0

    Public Property CreateOnDate() As DateTime
        Get
            Return _createOnDate
        End Get
        Set(ByVal value As DateTime)
            _createOnDate = value
            _items = Nothing
        End Set
    End Property
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _createOnDate As DateTime

#Region " Constructors "
    Public Sub New()

    End Sub
    Public Sub New( _
                        ByVal forecastAdjustmentTypeID As Integer, _
                        ByVal name As String, _
                        ByVal position As Short, _
                        ByVal entityID As Long, _
                        ByVal wholeDayScale As Double, _
                        ByVal createOnDate As DateTime _
                       )

        ' The fields are assigned directly instead of through the setters. _items is still Nothing
        ' in a new object, so there is no cache to clear.
        _forecastAdjustmentTypeID = forecastAdjustmentTypeID
        _name = name
        _position = position
        _entityID = entityID
        _wholeDayScale = wholeDayScale
        _createOnDate = createOnDate

    End Sub



    ''' <summary>
    ''' This constructor takes a datareader as an argument.
    ''' </summary>
    ''' <remarks>
    ''' This constructor expects all fields to be present.
    ''' </remarks>

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Reads only the reader's current row, so the caller must already have called Read. The
        ' third argument of each call is the fallback passed to TryGetValueFromReader. Here Name's
        ' fallback is Nothing, while the dictionary constructor and Empty use String.Empty.
        _forecastAdjustmentTypeID = MxDataUtility.TryGetValueFromReader(reader, "ForecastAdjustmentTypeID", Int32.MinValue)
        _name = MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
        _position = MxDataUtility.TryGetValueFromReader(reader, "Position", CType(Nothing, Short))
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _wholeDayScale = MxDataUtility.TryGetValueFromReader(reader, "WholeDayScale", CType(Nothing, Double))
        _createOnDate = MxDataUtility.TryGetValueFromReader(reader, "CreateOnDate", MxConstants.DATETIME_NULL)

        ' The list constructor passes False so the reader stays open for the next row. The default
        ' of True closes the reader after this one record.
        If closeAfterRead = True Then
            reader.Close()
        End If

    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' The keys match those that Items writes, so a dictionary taken from Items can rebuild an
        ' object with equal values. The fallbacks here are the same values that Empty assigns.
        _forecastAdjustmentTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ForecastAdjustmentTypeID", Int32.MinValue)
        _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
        _position = MxDataUtility.TryGetValueFromDictionary(dictionary, "Position", CType(0, Short))
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _wholeDayScale = MxDataUtility.TryGetValueFromDictionary(dictionary, "WholeDayScale", CType(0, Double))
        _createOnDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "CreateOnDate", MxConstants.DATETIME_NULL)

    End Sub


    ''' <summary>
    ''' Creates a copy of the supplied ForecastAdjustmentType.
    ''' </summary>
    ''' <remarks>
    ''' All fields are copied to the ForecastAdjustmentType object.
    ''' </remarks>
    Public Sub New(ByVal source As ForecastAdjustmentType)
        ' Copies through the property setters, and each setter clears _items. Every field is a
        ' value type or an immutable String, so the copy shares no mutable state with source.
        Me.ForecastAdjustmentTypeID = source.ForecastAdjustmentTypeID
        Me.Name = source.Name
        Me.Position = source.Position
        Me.EntityID = source.EntityID
        Me.WholeDayScale = source.WholeDayScale
        Me.CreateOnDate = source.CreateOnDate
    End Sub
#End Region

#Region " Dictionary Functionality "

    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Keeps the dictionary view out of XmlSerializer output; the individual properties are
    ''' serialized instead.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on the first read after construction or after any setter has run. Value-type
            ' fields are boxed into the dictionary, so editing the returned dictionary does not
            ' change the object's properties.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ForecastAdjustmentTypeID", _forecastAdjustmentTypeID)
                _items.Add("Name", _name)
                _items.Add("Position", _position)
                _items.Add("EntityID", _entityID)
                _items.Add("WholeDayScale", _wholeDayScale)
                _items.Add("CreateOnDate", _createOnDate)

            End If

            Return _items
        End Get
    End Property
#End Region

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Shared _empty As ForecastAdjustmentType
    Public Shared ReadOnly Property Empty() As ForecastAdjustmentType
        Get
            ' Created once and stored in a shared field, so every later call returns the same
            ' mutable instance. Setting a property on the result changes it for all callers. The
            ' sentinels are MinValue for the identifiers, String.Empty for Name and zero for
            ' Position and WholeDayScale.
            If _empty Is Nothing Then
                Dim emptyInstance As New ForecastAdjustmentType

                With emptyInstance
                    .ForecastAdjustmentTypeID = Int32.MinValue
                    .Name = String.Empty
                    .Position = 0
                    .EntityID = Int64.MinValue
                    .WholeDayScale = 0
                    .CreateOnDate = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds the property list by reflection. GetProperty returns Nothing for a name that does not
    ''' exist, so each string must match a property name exactly. CreateReader uses this collection
    ''' to define the columns of its reader.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As PropertyInfoCollection = New PropertyInfoCollection()

        With GetType(ForecastAdjustmentType)
            pic.Add(.GetProperty("ForecastAdjustmentTypeID"))
            pic.Add(.GetProperty("Name"))
            pic.Add(.GetProperty("Position"))
            pic.Add(.GetProperty("EntityID"))
            pic.Add(.GetProperty("WholeDayScale"))
            pic.Add(.GetProperty("CreateOnDate"))
        End With

        Return pic
    End Function

End Class

<Serializable()> _
Public Class ForecastAdjustmentTypeList
    Inherits List(Of ForecastAdjustmentType)

#Region " Constructors "
    ''' <summary>
    ''' Creates a new ForecastAdjustmentTypeList object.
    ''' </summary>
    Public Sub New()
        ' This function intentionally left blank.
    End Sub

    ''' <summary>
    ''' Populates a ForecastAdjustmentTypeList with data from 
    ''' the supplied reader. DO NOT CLOSE!
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            ' False keeps the reader open so the next Read can move to the following row. The loop
            ' ends when Read returns False. An empty result set gives an empty list, and the
            ' reader is still closed below.
            Add(New ForecastAdjustmentType(reader, False))
        End While

        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Returns a shallow copy of this collection as a List(Of MxBusinessObject).
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' ToArray copies only the references, so the new list holds the same objects as this one.
        Return New List(Of MxBusinessObject)(ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastAdjustmentType)
        ' Wraps this list so its items can be read row by row through the data reader interface.
        ' The columns are the six properties named in PropertyInformation.
        Return New MxBusinessObjectDataReader(Of ForecastAdjustmentType)(Me, ForecastAdjustmentType.PropertyInformation)
    End Function
#End Region
End Class
