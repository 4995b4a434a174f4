Option Explicit On 

Imports RENVATEC.Utilities
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization

''' <summary>
''' A labour marker row keyed by entity and POS shift. Status holds a MarkerType code, which
''' Description reads back.
''' </summary>
<Serializable()> _
Public Class LabourMarker
    Inherits MxBusinessObject

#Region " Enumerations "
        ''' <summary>
        ''' These are explicit stored codes, not ordinals. Shift is 9 and Day is 6, so do not
        ''' renumber or reorder them.
        ''' </summary>
        Public Enum MarkerType As Int32

            Shift = 9
            Day = 6

        End Enum

#End Region


#Region " Properties "

    ''' <summary>
    ''' Returns the member name, so 9 gives "Shift". A code with no matching member, such as the
    ''' Int32.MinValue used by Empty, gives its number as text.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return CType(Status, LabourMarker.MarkerType).ToString
        End Get
    End Property

    Private _entityID As Int64
    Public Property EntityID() As Int64

        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            ' Every setter clears the cached Items dictionary so it is rebuilt with the new value
            ' on next access.
            _items = Nothing
        End Set

    End Property

    Private _pOSShiftID As Int64
    Public Property POSShiftID() As Int64

        Get
            Return _pOSShiftID
        End Get
        Set(ByVal value As Int64)
            _pOSShiftID = value
            _items = Nothing
        End Set

    End Property

    Private _openDate As Date
    Public Property OpenDate() As Date

        Get
            Return _openDate
        End Get
        Set(ByVal value As Date)
            _openDate = value
            _items = Nothing
        End Set

    End Property

    Private _status As Int32
    Public Property Status() As Int32

        Get
            Return _status
        End Get
        Set(ByVal value As Int32)
            _status = value
            _items = Nothing
        End Set

    End Property

#End Region

#Region " Constructors "

    ''' <summary>
    ''' The parameterless constructor, declared because another constructor has been defined.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used when creating a new LabourMarker.
    ''' </remarks>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' A constructor used to create an LabourMarker and set all instance variables.
    ''' </summary>
    Public Sub New(ByVal entityID As Int64, ByVal pOSShiftID As Int64, ByVal openDate As Date, ByVal status As Int32)


        _entityID = entityID
        _pOSShiftID = pOSShiftID
        _openDate = openDate
        _status = status

    End Sub

    ''' <summary>
    ''' Creates an instance of an LabourMarker from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The IDataReader to use to create this LabourMarker.</param>
    ''' <param name="closeAfterRead">A boolean value indicating whether to close the reader after reading a record.</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)


        'Load the properties.
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        ' The defaults passed here are the same values Empty sets.
        _pOSShiftID = MxDataUtility.TryGetValueFromReader(reader, "POSShiftID", Int64.MinValue)
        _openDate = MxDataUtility.TryGetValueFromReader(reader, "OpenDate", MxConstants.DATETIME_NULL)
        _status = MxDataUtility.TryGetValueFromReader(reader, "Status", Int32.MinValue)

        'Close the DataReader if required.
        If closeAfterRead = True Then
            ' Closing ends the reader for the caller as well. Pass False when more rows are to be
            ' read from the same reader.
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Creates an instance of an LabourMarker from an IDictionary.
    ''' </summary>
    ''' <param name="dictionary">The IDictionary to use to create this LabourMarker.</param>
    Public Sub New(ByVal dictionary As IDictionary)


        'Load the properties.
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        ' Same keys and defaults as the reader constructor.
        _pOSShiftID = MxDataUtility.TryGetValueFromDictionary(dictionary, "POSShiftID", Int64.MinValue)
        _openDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "OpenDate", MxConstants.DATETIME_NULL)
        _status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", Int32.MinValue)

    End Sub

#End Region

#Region " Method Overrides "

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Items is built lazily from the fields. Its keys match the column names the
            ' constructors read.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("EntityID", _entityID)
                _items.Add("POSShiftID", _pOSShiftID)
                _items.Add("OpenDate", _openDate)
                _items.Add("Status", _status)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    ''' <summary>
    ''' There is one shared instance for all callers. Its setters are public, so changing a property
    ''' on Empty changes it everywhere.
    ''' </summary>
    Private Shared _empty As LabourMarker

    Public Shared ReadOnly Property Empty() As LabourMarker
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New LabourMarker()

                With emptyInstance

                    .EntityID = Int64.MinValue
                    .POSShiftID = Int64.MinValue
                    .OpenDate = MxConstants.DATETIME_NULL
                    .Status = Int32.MinValue

                End With
                _empty = emptyInstance


            End If

            Return _empty

        End Get
    End Property

#End Region

End Class
