' Represents one shift within a day as a data entity. It can be filled from a data row, a data
' reader, a dictionary or an XML node, and written back out as XML attributes or as a name/value
' dictionary. Each of the fifteen persisted fields has a property whose setter stores only a
' changed value, discards the cached Items dictionary and raises a change notification, so Items
' is rebuilt from current values on its next read. The MxDay reference sits apart from those
' fields: it is set only through its property, and FirstShift and LastShift compare against it.
' Shared members supply a lazily built Empty instance and the reflected property list that
' MxDayShiftList.CreateReader uses as reader columns.
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Xml
Imports System.Xml.Serialization
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.Conversion
Imports RENVATEC.Utilities.XmlUtilities

''' <summary>
''' Retail day shift
''' </summary>
<Serializable()> _
Public Class MxDayShift
    Inherits EntityBase

    ''' <summary>
    ''' Held only in memory. No constructor fills it, and it is not part of Items, ToXmlNode or
    ''' PropertyInformation. Its setter neither raises a change notification nor clears the Items
    ''' cache.
    ''' </summary>
    Private _mxDay As MxDay = Nothing
    Public Overridable Property MxDay() As MxDay
        Get
            Return _mxDay
        End Get
        Set(ByVal value As MxDay)
            _mxDay = value
        End Set
    End Property

    ''' <summary>
    ''' True if this shift is the 1st shift in the day
    ''' </summary>
    Public Overridable ReadOnly Property FirstShift() As Boolean
        Get
            ' Stays False until MxDay has been assigned. That covers every instance fresh from any
            ' constructor in this class, because none of them sets MxDay.
            Dim isFirst = False
            If Me.MxDay IsNot Nothing Then
                ' Exact Date equality down to the tick. With a day opening at 08:00, a shift
                ' opening at 08:00 is first, but one opening at 08:00:30 is not. Times written by
                ' ToXmlNode with the default format lose their seconds, so a shift read back from
                ' that XML can compare differently.
                If Me.ShiftOpen = Me.MxDay.DayOpen Then
                    isFirst = True
                End If
            End If

            Return isFirst
        End Get
    End Property

    ''' <summary>
    ''' True if this shift is the last shift in the day
    ''' </summary>
    Public Overridable ReadOnly Property LastShift() As Boolean
        Get
            Dim isLast = False
            If Me.MxDay IsNot Nothing Then
                ' Mirrors FirstShift using close times. A shift whose open and close both match
                ' the day's times is both first and last.
                If Me.ShiftClose = Me.MxDay.DayClose Then
                    isLast = True
                End If
            End If

            Return isLast
        End Get
    End Property


    ''' <summary>
    ''' Create a new Day shift.
    ''' </summary>
    ''' <param name="title">Used for Description and Title</param>
    Public Sub New(ByVal mXDayID As Long, ByVal shiftNumber As Long, ByVal shiftOpen As Date, ByVal shiftClose As Date, ByVal title As String)
        ' Delegates to the full constructor, with the title used for both Title and Description.
        ' ID, shift type, both export flags, register and clerk become 0, and Source, AuthorisedBy
        ' and ClerkName become empty strings. This differs from Empty, which uses MinValue for the
        ' numeric IDs.
        Me.New(0, _
                mXDayID, _
                0, _
                shiftNumber, _
                shiftOpen, _
                shiftClose, _
                title, _
                title, _
                0, _
                0, _
                String.Empty, _
                String.Empty, _
                0, _
                0, _
                String.Empty)
    End Sub

    ''' <summary>
    ''' Hidden from the debugger so only the property shows in watch windows. The same attribute
    ''' sits on each backing field of the properties that follow.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mXDayShiftID As Long
    Public Overridable Property MXDayShiftID() As Long
        Get
            Return _mXDayShiftID
        End Get
        Set(ByVal value As Long)
            ' A value is stored only when Equals reports a difference. The cached Items dictionary
            ' is then dropped so its next read rebuilds from current fields, and listeners are
            ' notified. Assigning the value already held does nothing and raises no notification.
            If (Not _mXDayShiftID.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_mXDayShiftID) IsNot Nothing) Then
                _mXDayShiftID = value
                _items = Nothing
                OnPropertyChanged("MXDayShiftID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mXDayID As Long
    Public Overridable Property MXDayID() As Long
        Get
            Return _mXDayID
        End Get
        Set(ByVal value As Long)
            If (Not _mXDayID.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_mXDayID) IsNot Nothing) Then
                _mXDayID = value
                _items = Nothing
                OnPropertyChanged("MXDayID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftType As Byte
    ''' <summary>
    ''' Byte, so the range is 0 through 255. Every loading constructor falls back to 0 when no value
    ''' is supplied.
    ''' </summary>
    Public Overridable Property ShiftType() As Byte
        Get
            Return _shiftType
        End Get
        Set(ByVal value As Byte)
            If (Not _shiftType.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_shiftType) IsNot Nothing) Then
                _shiftType = value
                _items = Nothing
                OnPropertyChanged("ShiftType")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftNumber As Long
    Public Overridable Property ShiftNumber() As Long
        Get
            Return _shiftNumber
        End Get
        Set(ByVal value As Long)
            If (Not _shiftNumber.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_shiftNumber) IsNot Nothing) Then
                _shiftNumber = value
                _items = Nothing
                OnPropertyChanged("ShiftNumber")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftOpen As Date
    Public Overridable Property ShiftOpen() As Date
        Get
            Return _shiftOpen
        End Get
        Set(ByVal value As Date)
            ' Changing this can change FirstShift, but only the ShiftOpen change is notified; no
            ' notification is raised for the derived properties.
            If (Not _shiftOpen.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_shiftOpen) IsNot Nothing) Then
                _shiftOpen = value
                _items = Nothing
                OnPropertyChanged("ShiftOpen")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftClose As Date
    Public Overridable Property ShiftClose() As Date
        Get
            Return _shiftClose
        End Get
        Set(ByVal value As Date)
            If (Not _shiftClose.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_shiftClose) IsNot Nothing) Then
                _shiftClose = value
                _items = Nothing
                OnPropertyChanged("ShiftClose")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: null to text, text to different text, and text to
            ' null. String.Equals is ordinal and case-sensitive, so changing "day" to "Day" is a
            ' change. The first test short-circuits before Equals could be called on a null field.
            If (_title Is Nothing AndAlso value IsNot Nothing) OrElse _
                            (value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse _
                            (value Is Nothing AndAlso _title IsNot Nothing) Then
                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse _
                            (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse _
                            (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportComplete As Byte
    Public Overridable Property ExportComplete() As Byte
        Get
            Return _exportComplete
        End Get
        Set(ByVal value As Byte)
            If (Not _exportComplete.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_exportComplete) IsNot Nothing) Then
                _exportComplete = value
                _items = Nothing
                OnPropertyChanged("ExportComplete")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountsExportComplete As Byte
    Public Overridable Property AccountsExportComplete() As Byte
        Get
            Return _accountsExportComplete
        End Get
        Set(ByVal value As Byte)
            If (Not _accountsExportComplete.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_accountsExportComplete) IsNot Nothing) Then
                _accountsExportComplete = value
                _items = Nothing
                OnPropertyChanged("AccountsExportComplete")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _source As String
    Public Overridable Property Source() As String
        Get
            Return _source
        End Get
        Set(ByVal value As String)
            If (_source Is Nothing AndAlso value IsNot Nothing) OrElse _
                            (value IsNot Nothing AndAlso Not _source.Equals(value)) OrElse _
                            (value Is Nothing AndAlso _source IsNot Nothing) Then
                _source = value
                _items = Nothing
                OnPropertyChanged("Source")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisedBy As String
    Public Overridable Property AuthorisedBy() As String
        Get
            Return _authorisedBy
        End Get
        Set(ByVal value As String)
            If (_authorisedBy Is Nothing AndAlso value IsNot Nothing) OrElse _
                            (value IsNot Nothing AndAlso Not _authorisedBy.Equals(value)) OrElse _
                            (value Is Nothing AndAlso _authorisedBy IsNot Nothing) Then
                _authorisedBy = value
                _items = Nothing
                OnPropertyChanged("AuthorisedBy")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerID As Integer
    ''' <summary>
    ''' Integer, unlike the Long day and shift IDs, so the loading constructors fall back to
    ''' Integer.MinValue rather than Long.MinValue.
    ''' </summary>
    Public Overridable Property RegisterID() As Integer
        Get
            Return _registerID
        End Get
        Set(ByVal value As Integer)
            If (Not _registerID.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_registerID) IsNot Nothing) Then
                _registerID = value
                _items = Nothing
                OnPropertyChanged("RegisterID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkID As Integer
    Public Overridable Property ClerkID() As Integer
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Integer)
            If (Not _clerkID.Equals(value)) OrElse _
                            (CObj(value) Is Nothing AndAlso CObj(_clerkID) IsNot Nothing) Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkName As String
    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            If (_clerkName Is Nothing AndAlso value IsNot Nothing) OrElse _
                            (value IsNot Nothing AndAlso Not _clerkName.Equals(value)) OrElse _
                            (value Is Nothing AndAlso _clerkName IsNot Nothing) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property


#Region "Constructors"

    ''' <summary>
    ''' Create empty shift.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Create filled shift.
    ''' </summary>
    Public Sub New(ByVal mXDayShiftID As Long, _
        ByVal mXDayID As Long, _
        ByVal shiftType As Byte, _
        ByVal shiftNumber As Long, _
        ByVal shiftOpen As Date, _
        ByVal shiftClose As Date, _
        ByVal title As String, _
        ByVal description As String, _
        ByVal exportComplete As Byte, _
        ByVal accountsExportComplete As Byte, _
        ByVal source As String, _
        ByVal authorisedBy As String, _
        ByVal registerID As Integer, _
        ByVal clerkID As Integer, _
        ByVal clerkName As String)

        ' Fields are assigned directly rather than through the setters. No change notifications
        ' are raised during construction, and the Items cache stays empty until first read.
        _mXDayShiftID = mXDayShiftID
        _mXDayID = mXDayID
        _shiftType = shiftType
        _shiftNumber = shiftNumber
        _shiftOpen = shiftOpen
        _shiftClose = shiftClose
        _title = title
        _description = description
        _exportComplete = exportComplete
        _accountsExportComplete = accountsExportComplete
        _source = source
        _authorisedBy = authorisedBy
        _registerID = registerID
        _clerkID = clerkID
        _clerkName = clerkName
    End Sub

    ''' <summary>
    ''' Create and fill object from database row.
    ''' </summary>
    ''' <param name="row">Data source.</param>
    Public Sub New(ByVal row As DataRow)
        ' Each value is looked up by its column name, with the third argument passed to DataHelper
        ' as the default. IDs default to MinValue and dates to MxConstants.DATETIME_NULL, so an
        ' unread ID is distinguishable from a genuine 0.
        _mXDayShiftID = DataHelper.TryGetValueFromRow(Of Long)(row, "MXDayShiftID", Long.MinValue)
        _mXDayID = DataHelper.TryGetValueFromRow(Of Long)(row, "MXDayID", Long.MinValue)
        ' ShiftType and the export flags default to 0, so a missing value can't be told apart from
        ' a stored 0.
        _shiftType = DataHelper.TryGetValueFromRow(Of Byte)(row, "ShiftType", 0)
        _shiftNumber = DataHelper.TryGetValueFromRow(Of Long)(row, "ShiftNumber", Long.MinValue)
        _shiftOpen = DataHelper.TryGetValueFromRow(Of Date)(row, "ShiftOpen", MxConstants.DATETIME_NULL)
        _shiftClose = DataHelper.TryGetValueFromRow(Of Date)(row, "ShiftClose", MxConstants.DATETIME_NULL)
        ' Text defaults to Nothing here and in the reader constructor, but to String.Empty in the
        ' dictionary and XML node constructors. Code testing for a missing title must allow for
        ' both.
        _title = DataHelper.TryGetValueFromRow(Of String)(row, "Title", Nothing)
        _description = DataHelper.TryGetValueFromRow(Of String)(row, "Description", Nothing)
        _exportComplete = DataHelper.TryGetValueFromRow(Of Byte)(row, "ExportComplete", 0)
        _accountsExportComplete = DataHelper.TryGetValueFromRow(Of Byte)(row, "AccountsExportComplete", 0)
        _source = DataHelper.TryGetValueFromRow(Of String)(row, "Source", Nothing)
        _authorisedBy = DataHelper.TryGetValueFromRow(Of String)(row, "AuthorisedBy", Nothing)
        _registerID = DataHelper.TryGetValueFromRow(Of Integer)(row, "RegisterID", Integer.MinValue)
        _clerkID = DataHelper.TryGetValueFromRow(Of Integer)(row, "ClerkID", Integer.MinValue)
        _clerkName = DataHelper.TryGetValueFromRow(Of String)(row, "ClerkName", Nothing)
    End Sub

    ''' <summary>
    ''' Create and fill object from database reader.
    ''' </summary>
    ''' <param name="reader">Data source reader.</param>
    ''' <remarks>Does close reader after read.</remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader once this single record is read, which suits a query returning one
        ' shift. MxDayShiftList reads many records and calls the two-argument form with
        ' closeAfterRead False instead.
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Reads only the reader's current record and never calls Read, so the caller must already
        ' have advanced the reader onto a row.
        _mXDayShiftID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MXDayShiftID", Long.MinValue)
        _mXDayID = DataHelper.TryGetValueFromReader(Of Long)(reader, "MXDayID", Long.MinValue)
        _shiftType = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ShiftType", 0)
        _shiftNumber = DataHelper.TryGetValueFromReader(Of Long)(reader, "ShiftNumber", Long.MinValue)
        _shiftOpen = DataHelper.TryGetValueFromReader(Of Date)(reader, "ShiftOpen", MxConstants.DATETIME_NULL)
        _shiftClose = DataHelper.TryGetValueFromReader(Of Date)(reader, "ShiftClose", MxConstants.DATETIME_NULL)
        _title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _exportComplete = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ExportComplete", 0)
        _accountsExportComplete = DataHelper.TryGetValueFromReader(Of Byte)(reader, "AccountsExportComplete", 0)
        _source = DataHelper.TryGetValueFromReader(Of String)(reader, "Source", Nothing)
        _authorisedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "AuthorisedBy", Nothing)
        _registerID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "RegisterID", Integer.MinValue)
        _clerkID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ClerkID", Integer.MinValue)
        _clerkName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        ' Reached only after every field has been read. If a read throws, the reader is left open
        ' regardless of closeAfterRead.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Creates and fills object using data from dictionary.
    ''' </summary>
    ''' <param name="dictionary">Data source dictionary.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same key names as Items, in the same order. Text fields here default to
        ' String.Empty rather than Nothing.
        _mXDayShiftID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MXDayShiftID", Long.MinValue)
        _mXDayID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "MXDayID", Long.MinValue)
        _shiftType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ShiftType", 0)
        _shiftNumber = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "ShiftNumber", Long.MinValue)
        _shiftOpen = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ShiftOpen", MxConstants.DATETIME_NULL)
        _shiftClose = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "ShiftClose", MxConstants.DATETIME_NULL)
        _title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _exportComplete = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ExportComplete", 0)
        _accountsExportComplete = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "AccountsExportComplete", 0)
        _source = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Source", String.Empty)
        _authorisedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuthorisedBy", String.Empty)
        _registerID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "RegisterID", Integer.MinValue)
        _clerkID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ClerkID", Integer.MinValue)
        _clerkName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
    End Sub

    ''' <summary>
    ''' Creates and fills object using data from xml node.
    ''' </summary>
    ''' <param name="node">Data source node.</param>
    Public Sub New(ByVal node As XmlNode)
        ' Uses the same names that ToXmlNode writes as attribute names. Dates written with the
        ' default "g" format come back without seconds.
        _mXDayShiftID = DataHelper.TryGetValueFromNode(Of Long)(node, "MXDayShiftID", Long.MinValue)
        _mXDayID = DataHelper.TryGetValueFromNode(Of Long)(node, "MXDayID", Long.MinValue)
        _shiftType = DataHelper.TryGetValueFromNode(Of Byte)(node, "ShiftType", 0)
        _shiftNumber = DataHelper.TryGetValueFromNode(Of Long)(node, "ShiftNumber", Long.MinValue)
        _shiftOpen = DataHelper.TryGetValueFromNode(Of Date)(node, "ShiftOpen", MxConstants.DATETIME_NULL)
        _shiftClose = DataHelper.TryGetValueFromNode(Of Date)(node, "ShiftClose", MxConstants.DATETIME_NULL)
        _title = DataHelper.TryGetValueFromNode(Of String)(node, "Title", String.Empty)
        _description = DataHelper.TryGetValueFromNode(Of String)(node, "Description", String.Empty)
        _exportComplete = DataHelper.TryGetValueFromNode(Of Byte)(node, "ExportComplete", 0)
        _accountsExportComplete = DataHelper.TryGetValueFromNode(Of Byte)(node, "AccountsExportComplete", 0)
        _source = DataHelper.TryGetValueFromNode(Of String)(node, "Source", String.Empty)
        _authorisedBy = DataHelper.TryGetValueFromNode(Of String)(node, "AuthorisedBy", String.Empty)
        _registerID = DataHelper.TryGetValueFromNode(Of Integer)(node, "RegisterID", Integer.MinValue)
        _clerkID = DataHelper.TryGetValueFromNode(Of Integer)(node, "ClerkID", Integer.MinValue)
        _clerkName = DataHelper.TryGetValueFromNode(Of String)(node, "ClerkName", String.Empty)
    End Sub

#End Region


#Region "Items"
    ''' <summary>
    ''' Lazily built snapshot of the fields, keyed by property name. Every persisted-field setter
    ''' sets it back to Nothing so stale values are never returned.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built on first read and again after any setter has cleared it. Value-type fields are
            ' boxed into the dictionary, so entries don't follow later field changes; clearing the
            ' cache is what keeps it current. Writes made into the returned dictionary never reach
            ' the fields and are lost on the next rebuild.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys follow the same order as PropertyInformation and must stay distinct,
                ' because Dictionary.Add throws on a duplicate key.
                _items.Add("MXDayShiftID", _mXDayShiftID)
                _items.Add("MXDayID", _mXDayID)
                _items.Add("ShiftType", _shiftType)
                _items.Add("ShiftNumber", _shiftNumber)
                _items.Add("ShiftOpen", _shiftOpen)
                _items.Add("ShiftClose", _shiftClose)
                _items.Add("Title", _title)
                _items.Add("Description", _description)
                _items.Add("ExportComplete", _exportComplete)
                _items.Add("AccountsExportComplete", _accountsExportComplete)
                _items.Add("Source", _source)
                _items.Add("AuthorisedBy", _authorisedBy)
                _items.Add("RegisterID", _registerID)
                _items.Add("ClerkID", _clerkID)
                _items.Add("ClerkName", _clerkName)
            End If
            ' Returns the cached instance itself, so repeated reads with no set in between get the
            ' same dictionary object.
            Return _items
        End Get
    End Property

#End Region


#Region "Xml"

    ''' <summary>
    ''' Exports object to xml node.
    ''' </summary>
    ''' <param name="xml">Destination xml document. Use
    ''' xml document to create node. Node is not added automaticly
    ''' to xml document.</param>
    ''' <param name="nodeName">Name of generated node.</param>
    ''' <returns>Exported xml node.</returns>
    Public Overridable Function ToXmlNode(ByVal xml As XmlDocument, _
        ByVal nodeName As String, _
        Optional ByVal dateTimeFormat As String = "g") As XmlElement

        ' The element is created by the given document, so it can later be appended to that
        ' document.
        Dim item As XmlElement = xml.CreateElement(nodeName)

        ' IDs that were never set keep their MinValue. The Empty shift, for example, writes
        ' -9223372036854775808 for MXDayShiftID.
        item.Attributes.Append(CreateAttribute(xml, "MXDayShiftID", Me.MXDayShiftID.ToString))
        item.Attributes.Append(CreateAttribute(xml, "MXDayID", Me.MXDayID.ToString))
        item.Attributes.Append(CreateAttribute(xml, "ShiftType", Me.ShiftType.ToString))
        item.Attributes.Append(CreateAttribute(xml, "ShiftNumber", Me.ShiftNumber.ToString))
        ' Dates use the invariant culture so the text doesn't depend on the machine's regional
        ' settings. With the default "g" pattern seconds are dropped, so a shift opening at
        ' 14:05:37 is written as 14:05.
        item.Attributes.Append(CreateAttribute(xml, "ShiftOpen", Me.ShiftOpen.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))
        item.Attributes.Append(CreateAttribute(xml, "ShiftClose", Me.ShiftClose.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))
        ' Strings are passed as held. A shift loaded from a row with no Title has Nothing here,
        ' while one loaded from a node or dictionary has an empty string.
        item.Attributes.Append(CreateAttribute(xml, "Title", Me.Title))
        item.Attributes.Append(CreateAttribute(xml, "Description", Me.Description))
        item.Attributes.Append(CreateAttribute(xml, "ExportComplete", Me.ExportComplete.ToString))
        item.Attributes.Append(CreateAttribute(xml, "AccountsExportComplete", Me.AccountsExportComplete.ToString))
        item.Attributes.Append(CreateAttribute(xml, "Source", Me.Source))
        item.Attributes.Append(CreateAttribute(xml, "AuthorisedBy", Me.AuthorisedBy))
        item.Attributes.Append(CreateAttribute(xml, "RegisterID", Me.RegisterID.ToString))
        item.Attributes.Append(CreateAttribute(xml, "ClerkID", Me.ClerkID.ToString))
        item.Attributes.Append(CreateAttribute(xml, "ClerkName", Me.ClerkName))

        Return item
    End Function

#End Region


#Region "Static"

    ''' <summary>
    ''' Shared by all callers once built.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MxDayShift
    ''' <summary>
    ''' Gets empty shift object.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MxDayShift
        Get
            ' Built on first access; afterwards the same instance is returned every time. A change
            ' made to a property of Empty is therefore seen by every later caller.
            If _empty Is Nothing Then
                ' Fields are set through the setters. A new instance starts with zeros and
                ' Nothing, so each MinValue and String.Empty assignment counts as a change and
                ' raises a notification. The 0 assignments to ShiftType and the export flags match
                ' the starting value and do nothing.
                Dim emptyInstance As New MxDayShift
                With emptyInstance
                    .MXDayShiftID = Long.MinValue
                    .MXDayID = Long.MinValue
                    .ShiftType = 0
                    .ShiftNumber = Long.MinValue
                    .ShiftOpen = MxConstants.DATETIME_NULL
                    .ShiftClose = MxConstants.DATETIME_NULL
                    .Title = String.Empty
                    .Description = String.Empty
                    .ExportComplete = 0
                    .AccountsExportComplete = 0
                    .Source = String.Empty
                    .AuthorisedBy = String.Empty
                    .RegisterID = Integer.MinValue
                    .ClerkID = Integer.MinValue
                    .ClerkName = String.Empty
                End With
                ' Assigned only after every property is set, so a reader of _empty never sees a
                ' half-filled instance from this path.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Creates collection of property informations.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Each call builds a fresh collection by reflection. GetProperty resolves names at run
        ' time and returns Nothing for a name it can't find, so renaming a property requires
        ' renaming its string here too.
        Dim infos As New PropertyInfoCollection
        With GetType(MxDayShift)
            infos.Add(.GetProperty("MXDayShiftID"))
            infos.Add(.GetProperty("MXDayID"))
            infos.Add(.GetProperty("ShiftType"))
            infos.Add(.GetProperty("ShiftNumber"))
            infos.Add(.GetProperty("ShiftOpen"))
            infos.Add(.GetProperty("ShiftClose"))
            infos.Add(.GetProperty("Title"))
            infos.Add(.GetProperty("Description"))
            infos.Add(.GetProperty("ExportComplete"))
            infos.Add(.GetProperty("AccountsExportComplete"))
            infos.Add(.GetProperty("Source"))
            infos.Add(.GetProperty("AuthorisedBy"))
            infos.Add(.GetProperty("RegisterID"))
            infos.Add(.GetProperty("ClerkID"))
            infos.Add(.GetProperty("ClerkName"))
        End With
        Return infos
    End Function

    ''' <summary>
    ''' Creates collection of property informations for reader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Returns exactly the same list, so the columns of MxDayShiftList.CreateReader are these
        ' fifteen properties in this order. MxDay, FirstShift and LastShift are left out.
        Return PropertyInformation()
    End Function

#End Region

End Class
