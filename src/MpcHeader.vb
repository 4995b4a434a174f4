' Serializable business object for a header record keyed by MpcId and EntityId, carrying two
' dates, a fiscal-year string and a period number. It is filled from a data reader, a dictionary
' or explicit arguments, and the shared Empty instance uses the same default values the loaders
' pass. Each setter discards the cached _items, and the Items override rebuilds the name-to-value
' dictionary from the fields on its next read.
Option Explicit On 

Imports RENVATEC.Utilities
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization

<Serializable()> _
Public Class MpcHeader
    Inherits MxBusinessObject

#Region " Properties "


    Private _mpcId As Int64
    Public Property MpcId() As Int64

        Get
            Return _mpcId
        End Get
        Set(ByVal value As Int64)
            _mpcId = value
            ' Invalidating the cache here keeps Items current; any new property needs this line
            ' and an Items entry with the same key.
            _items = Nothing
        End Set

    End Property

    Private _entityId As Int64
    Public Property EntityId() As Int64

        Get
            Return _entityId
        End Get
        Set(ByVal value As Int64)
            _entityId = value
            _items = Nothing
        End Set

    End Property

    Private _date As Date
    ''' <summary>
    ''' The name is bracketed because Date is a Visual Basic keyword; the Items key and the reader
    ''' column are the plain string "Date".
    ''' </summary>
    Public Property [Date]() As Date

        Get
            Return _date
        End Get
        Set(ByVal value As Date)
            _date = value
            _items = Nothing
        End Set

    End Property

    Private _lastModified As Date
    Public Property LastModified() As Date

        Get
            Return _lastModified
        End Get
        Set(ByVal value As Date)
            _lastModified = value
            _items = Nothing
        End Set

    End Property


    Private _fiscalYear As String
    Public Property FiscalYear() As String

        Get
            Return _fiscalYear
        End Get
        Set(ByVal value As String)
            _fiscalYear = value
            _items = Nothing
        End Set

    End Property

    Private _periodNo As Int32
    Public Property PeriodNo() As Int32

        Get
            Return _periodNo
        End Get
        Set(ByVal value As Int32)
            _periodNo = value
            _items = Nothing
        End Set

    End Property


#End Region

#Region " Constructors "

    ''' <summary>
    ''' The parameterless constructor, declared because another constructor has been defined.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used when creating a new MpcHeader.
    ''' </remarks>
    Public Sub New()


    End Sub

    ''' <summary>
    ''' A constructor used to create an MpcHeader and set all instance variables.
    ''' </summary>
    Public Sub New(ByVal mpcId As Int64, ByVal entityId As Int64, ByVal [date] As Date, ByVal lastModified As Date, ByVal fiscalYear As String, ByVal periodNo As Int32)


        ' Fields are set directly, so _items stays Nothing until Items is first read.
        _mpcId = mpcId
        _entityId = entityId
        _date = [date]
        _lastModified = lastModified
        _fiscalYear = fiscalYear
        _periodNo = periodNo

    End Sub

    ''' <summary>
    ''' Creates an instance of an MpcHeader from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The IDataReader to use to create this MpcHeader.</param>
    ''' <param name="closeAfterRead">A boolean value indicating whether to close the reader after reading a record.</param>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        'Load the properties.
        _mpcId = MxDataUtility.TryGetValueFromReader(reader, "MpcId", Int64.MinValue)
        _entityId = MxDataUtility.TryGetValueFromReader(reader, "EntityId", Int64.MinValue)

        ' Both dates default to MxConstants.DATETIME_NULL, the same value Empty uses.
        _date = MxDataUtility.TryGetValueFromReader(reader, "Date", MxConstants.DATETIME_NULL)
        _lastModified = MxDataUtility.TryGetValueFromReader(reader, "LastModified", MxConstants.DATETIME_NULL)

        ' FiscalYear defaults to Nothing here but to String.Empty in the dictionary constructor
        ' and in Empty, so a header loaded from a reader can carry Nothing in this field.
        _fiscalYear = MxDataUtility.TryGetValueFromReader(reader, "FiscalYear", CType(Nothing, String))
        _periodNo = MxDataUtility.TryGetValueFromReader(reader, "PeriodNo", Int32.MinValue)

        'Close the DataReader if required.
        If closeAfterRead = True Then
            ' The reader is closed after one record when closeAfterRead keeps its default of True;
            ' pass False to read further rows from the same reader.
            reader.Close()
        End If

    End Sub

    ''' <summary>
    ''' Creates an instance of an MpcHeader from an IDictionary.
    ''' </summary>
    ''' <param name="dictionary">The IDictionary to use to create this MpcHeader.</param>
    Public Sub New(ByVal dictionary As IDictionary)


        'Load the properties.
        _mpcId = MxDataUtility.TryGetValueFromDictionary(dictionary, "MpcId", Int64.MinValue)
        _entityId = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityId", Int64.MinValue)

        _date = MxDataUtility.TryGetValueFromDictionary(dictionary, "Date", MxConstants.DATETIME_NULL)
        _lastModified = MxDataUtility.TryGetValueFromDictionary(dictionary, "LastModified", MxConstants.DATETIME_NULL)

        ' Defaults to String.Empty, matching Empty rather than the reader constructor.
        _fiscalYear = MxDataUtility.TryGetValueFromDictionary(dictionary, "FiscalYear", String.Empty)
        _periodNo = MxDataUtility.TryGetValueFromDictionary(dictionary, "PeriodNo", Int32.MinValue)


    End Sub

#End Region

#Region " Method Overrides "

    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Rebuilt only when construction or a setter has left it Nothing; repeated reads
            ' return the same dictionary object.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                
                ' Keys match the property and column names, so this dictionary holds the six
                ' values under the same names the dictionary constructor looks up.
                _items.Add("MpcId", _mpcId)
                _items.Add("EntityId", _entityId)

                _items.Add("Date", _date)
                _items.Add("LastModified", _lastModified)

                _items.Add("FiscalYear", _fiscalYear)
                _items.Add("PeriodNo", _periodNo)

            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Shared "

    Private Shared _empty As MpcHeader

    ''' <summary>
    ''' Returns a MpcHeader with all empty values.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MpcHeader
        Get
            ' Created lazily once; all callers share this instance, so a property set on it
            ' changes Empty everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New MpcHeader()

                With emptyInstance

                    ' Int64.MinValue for both ids matches the reader and dictionary defaults.
                    .MpcId = Int64.MinValue
                    .EntityId = Int64.MinValue

                    .Date = MxConstants.DATETIME_NULL
                    .LastModified = MxConstants.DATETIME_NULL

                    .FiscalYear = String.Empty
                    .PeriodNo = Int32.MinValue

                End With
                _empty = emptyInstance


            End If

            Return _empty

        End Get
    End Property

#End Region

End Class
