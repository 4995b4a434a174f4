' Holds one shift record as typed fields and moves it between several shapes: a data reader row, a
' keyed dictionary, XML attributes and an object-keyed dictionary snapshot. Every constructor
' except the parameterless one fills all sixteen data fields from one source, using the same key
' names throughout, so Items can feed the dictionary constructor and ToXmlNode output can feed the
' XmlNode constructor. Property setters write a field only on a real change, then drop the cached
' Items snapshot and call OnPropertyChanged, so the snapshot is rebuilt lazily on the next read. A
' shared Empty instance and a reflection-based property list complete the type, and a small
' exception class follows it.
Imports System.Xml
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common

''' <summary>
''' Entity for a shift record that derives from EntityBase and overrides its Items property.
''' Serializable marks the type's instance fields for runtime serialization, and that includes the
''' _items cache.
''' </summary>
<Serializable()> _
Public Class MxShift
    Inherits EntityBase


#Region " Class Member Declarations "
    ''' <summary>
    ''' Each backing field is hidden from debugger displays, so watch windows show the public
    ''' properties instead. The constructors write these fields directly, bypassing the setters and
    ''' their change notification.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _mXShiftID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftType As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftNumber As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftOpen As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _shiftClose As DateTime
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _title As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    ''' <summary>
    ''' ExportComplete and AccountsExportComplete are stored as Byte, not Boolean, so any nonzero
    ''' value is kept as given; Empty sets both to 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportComplete As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountsExportComplete As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _source As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _authorisedBy As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _registerID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkID As Int32
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _clerkName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _businessDay As DateTime

    ''' <summary>
    ''' Shared cache behind Empty. It is filled on the first read and returned on every later read,
    ''' so all callers of Empty get the same instance.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As MxShift

#Region " Shift Enum "
    ''' <summary>
    ''' The members take the default values 0 and 1. The ShiftType property stores a Byte, and
    ''' nothing in this class converts between that Byte and this enum, so callers cast it
    ''' themselves.
    ''' </summary>
    Public Enum MxShiftType
        CashierShift
        RegisterShift
    End Enum

#End Region

#End Region

#Region " Constructors "
    ''' <summary>
    '''     Instantiates a new, empty object.
    ''' </summary>
    Public Sub New()

    End Sub
    ''' <summary>
    '''     Instantiates a new object from the passed value parameters,
    ''' And assigns the member properties values of the object properties from the passed in values.
    ''' </summary>
    Public Sub New(ByVal mXShiftID As Int64, ByVal entityID As Int64, ByVal shiftType As Byte, ByVal shiftNumber As Int64, _
                    ByVal shiftOpen As DateTime, ByVal shiftClose As DateTime, ByVal title As String, ByVal description As String, _
                    ByVal exportComplete As Byte, ByVal accountsExportComplete As Byte, ByVal source As String, _
                    ByVal authorisedBy As String, ByVal registerID As Int32, ByVal clerkID As Int32, ByVal clerkName As String, _
                    ByVal businessDay As DateTime)

        ' Values are stored as given, with no validation and no change notification. _items is
        ' still Nothing, so the first Items read builds its snapshot from these values.
        _mXShiftID = mXShiftID
        _entityID = entityID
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
        _businessDay = businessDay

    End Sub

    ''' <summary>
    '''     Instantiates a new object from the passed in IDataReader object,
    '''     And assigns the member properties values of the object properties from the passed in values.
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader)
        ' Delegates with closeAfterRead set to True, so the reader is closed once the fields are
        ' read. Use the two-argument form to keep the reader open.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    '''     Instantiates a new object from the passed in IDataReader object.
    '''     And assigns the member properties values of the object properties from the passed in values. 
    '''     The reader is closed if the closeAfterRead parameter is True. 
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each field is read by column name with a fallback: MinValue for numbers,
        ' MxConstants.DATETIME_NULL for dates and Nothing for strings. These match the values
        ' Empty uses, except that Empty sets strings to String.Empty.
        _mXShiftID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "MXShiftID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
        _shiftType = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ShiftType", Byte.MinValue)
        _shiftNumber = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ShiftNumber", Int64.MinValue)
        _shiftOpen = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ShiftOpen", MxConstants.DATETIME_NULL)
        _shiftClose = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ShiftClose", MxConstants.DATETIME_NULL)
        _title = DataHelper.TryGetValueFromReader(Of String)(reader, "Title", Nothing)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _exportComplete = DataHelper.TryGetValueFromReader(Of Byte)(reader, "ExportComplete", Byte.MinValue)
        _accountsExportComplete = DataHelper.TryGetValueFromReader(Of Byte)(reader, "AccountsExportComplete", Byte.MinValue)
        _source = DataHelper.TryGetValueFromReader(Of String)(reader, "Source", Nothing)
        _authorisedBy = DataHelper.TryGetValueFromReader(Of String)(reader, "AuthorisedBy", Nothing)
        _registerID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "RegisterID", Int32.MinValue)
        _clerkID = DataHelper.TryGetValueFromReader(Of Int32)(reader, "ClerkID", Int32.MinValue)
        _clerkName = DataHelper.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        _businessDay = DataHelper.TryGetValueFromReader(Of DateTime)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
        ' Closing happens only after all sixteen reads. Passing False leaves the reader with the
        ' caller, for example to call Read again for the next row.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary>
    ''' Uses the same sixteen keys that Items writes, and Dictionary(Of String, Object) implements
    ''' IDictionary, so New MxShift(other.Items) rebuilds a matching entity. Unlike the reader form,
    ''' string fields fall back to String.Empty here, so a missing Title yields "" from a dictionary
    ''' but Nothing from a reader.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _mXShiftID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "MXShiftID", Int64.MinValue)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
        _shiftType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ShiftType", Byte.MinValue)
        _shiftNumber = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ShiftNumber", Int64.MinValue)
        _shiftOpen = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ShiftOpen", MxConstants.DATETIME_NULL)
        _shiftClose = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "ShiftClose", MxConstants.DATETIME_NULL)
        _title = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Title", String.Empty)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _exportComplete = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "ExportComplete", Byte.MinValue)
        _accountsExportComplete = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "AccountsExportComplete", Byte.MinValue)
        _source = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Source", String.Empty)
        _authorisedBy = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuthorisedBy", String.Empty)
        _registerID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "RegisterID", Int32.MinValue)
        _clerkID = DataHelper.TryGetValueFromDictionary(Of Int32)(dictionary, "ClerkID", Int32.MinValue)
        _clerkName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        _businessDay = DataHelper.TryGetValueFromDictionary(Of DateTime)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
    End Sub

    ''' <summary>
    '''     Instantiates a new object from the passed in XmlNode object,
    '''     And assigns the member properties values of the object properties from the passed in values.         
    ''' </summary>
    ''' <param name="node"></param>
    Public Sub New(ByVal node As XmlNode)
        ' The node must be an element, because XmlNode.Attributes is Nothing for other node kinds
        ' and this first line would then throw. A missing attribute makes the indexer return
        ' Nothing, which is passed to the MxDataUtility helper as is. The attribute names match
        ' those that ToXmlNode writes.
        _mXShiftID = MxDataUtility.TryGetLongFromAttribute(node.Attributes("MXShiftID"))
        _entityID = MxDataUtility.TryGetLongFromAttribute(node.Attributes("EntityID"))
        _shiftType = MxDataUtility.TryGetByteFromAttribute(node.Attributes("ShiftType"))
        _shiftNumber = MxDataUtility.TryGetLongFromAttribute(node.Attributes("ShiftNumber"))
        _shiftOpen = MxDataUtility.TryGetDateTimeFromAttribute(node.Attributes("ShiftOpen"))
        _shiftClose = MxDataUtility.TryGetDateTimeFromAttribute(node.Attributes("ShiftClose"))
        _title = MxDataUtility.TryGetStringFromAttribute(node.Attributes("Title"))
        _description = MxDataUtility.TryGetStringFromAttribute(node.Attributes("Description"))
        _exportComplete = MxDataUtility.TryGetByteFromAttribute(node.Attributes("ExportComplete"))
        _accountsExportComplete = MxDataUtility.TryGetByteFromAttribute(node.Attributes("AccountsExportComplete"))
        _source = MxDataUtility.TryGetStringFromAttribute(node.Attributes("Source"))
        _authorisedBy = MxDataUtility.TryGetStringFromAttribute(node.Attributes("AuthorisedBy"))
        _registerID = MxDataUtility.TryGetIntegerFromAttribute(node.Attributes("RegisterID"))
        _clerkID = MxDataUtility.TryGetIntegerFromAttribute(node.Attributes("ClerkID"))
        _clerkName = MxDataUtility.TryGetStringFromAttribute(node.Attributes("ClerkName"))
        _businessDay = MxDataUtility.TryGetDateTimeFromAttribute(node.Attributes("BusinessDay"))
    End Sub
#End Region

#Region " Public Properties "

    ''' <summary>
    ''' The property is Overridable and its getter returns the field unchanged. Derived types that
    ''' override it bypass the cache-clearing setter unless they call the base setter.
    ''' </summary>
    Public Overridable Property MXShiftID() As Int64
        Get
            Return _mXShiftID
        End Get
        Set(ByVal value As Int64)
            ' Every value-type property follows this setter pattern: compare, assign, clear the
            ' Items cache, then notify. Setting 5 when the field already holds 5 does nothing, so
            ' no notification fires and the cache survives.
            If _mXShiftID <> value Then
                _mXShiftID = value
                ' Clearing _items forces the next Items read to rebuild from the current fields.
                ' Without this step the snapshot would keep the old ID.
                _items = Nothing
                OnPropertyChanged("MXShiftID")
            End If
        End Set
    End Property

    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If _entityID <> value Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stores the raw Byte. When the column or key is absent, the reader and dictionary fallbacks
    ''' give 0, which equals the value of MxShiftType.CashierShift.
    ''' </summary>
    Public Overridable Property ShiftType() As Byte
        Get
            Return _shiftType
        End Get
        Set(ByVal value As Byte)
            If _shiftType <> value Then
                _shiftType = value
                _items = Nothing
                OnPropertyChanged("ShiftType")
            End If
        End Set
    End Property

    Public Overridable Property ShiftNumber() As Int64
        Get
            Return _shiftNumber
        End Get
        Set(ByVal value As Int64)
            If _shiftNumber <> value Then
                _shiftNumber = value
                _items = Nothing
                OnPropertyChanged("ShiftNumber")
            End If
        End Set
    End Property

    Public Overridable Property ShiftOpen() As DateTime
        Get
            Return _shiftOpen
        End Get
        Set(ByVal value As DateTime)
            ' DateTime inequality compares ticks only, so a value that differs only in
            ' DateTimeKind counts as unchanged and raises no notification.
            If _shiftOpen <> value Then
                _shiftOpen = value
                _items = Nothing
                OnPropertyChanged("ShiftOpen")
            End If
        End Set
    End Property

    Public Overridable Property ShiftClose() As DateTime
        Get
            Return _shiftClose
        End Get
        Set(ByVal value As DateTime)
            If _shiftClose <> value Then
                _shiftClose = value
                _items = Nothing
                OnPropertyChanged("ShiftClose")
            End If
        End Set
    End Property

    Public Overridable Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            ' This three-way test never calls Equals on Nothing. Old Nothing with new "A" matches
            ' the first clause. Old "A" with new "B" matches the second, where the String overload
            ' of Equals compares ordinally and case-sensitively. Old "A" with new Nothing matches
            ' the third. Old "A" with new "A", or both Nothing, matches no clause and changes
            ' nothing.
            If (_title Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _title.Equals(value)) OrElse (value Is Nothing AndAlso _title IsNot Nothing)) Then
                _title = value
                _items = Nothing
                OnPropertyChanged("Title")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' Uses the same null-aware comparison as Title. An empty string and Nothing count as
            ' different, so switching between them still clears the cache and notifies.
            If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property ExportComplete() As Byte
        Get
            Return _exportComplete
        End Get
        Set(ByVal value As Byte)
            If _exportComplete <> value Then
                _exportComplete = value
                _items = Nothing
                OnPropertyChanged("ExportComplete")
            End If
        End Set
    End Property

    Public Overridable Property AccountsExportComplete() As Byte
        Get
            Return _accountsExportComplete
        End Get
        Set(ByVal value As Byte)
            If _accountsExportComplete <> value Then
                _accountsExportComplete = value
                _items = Nothing
                OnPropertyChanged("AccountsExportComplete")
            End If
        End Set
    End Property

    Public Overridable Property Source() As String
        Get
            Return _source
        End Get
        Set(ByVal value As String)
            ' Same comparison as Title. Note that a reader-built entity holds Nothing here while a
            ' dictionary-built one holds "".
            If (_source Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _source.Equals(value)) OrElse (value Is Nothing AndAlso _source IsNot Nothing)) Then
                _source = value
                _items = Nothing
                OnPropertyChanged("Source")
            End If
        End Set
    End Property

    Public Overridable Property AuthorisedBy() As String
        Get
            Return _authorisedBy
        End Get
        Set(ByVal value As String)
            If (_authorisedBy Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _authorisedBy.Equals(value)) OrElse (value Is Nothing AndAlso _authorisedBy IsNot Nothing)) Then
                _authorisedBy = value
                _items = Nothing
                OnPropertyChanged("AuthorisedBy")
            End If
        End Set
    End Property

    ''' <summary>
    ''' RegisterID and ClerkID are Int32, unlike the Int64 identifiers. Int32.MinValue is their
    ''' fallback value in Empty and in reader and dictionary construction.
    ''' </summary>
    Public Overridable Property RegisterID() As Int32
        Get
            Return _registerID
        End Get
        Set(ByVal value As Int32)
            If _registerID <> value Then
                _registerID = value
                _items = Nothing
                OnPropertyChanged("RegisterID")
            End If
        End Set
    End Property

    Public Overridable Property ClerkID() As Int32
        Get
            Return _clerkID
        End Get
        Set(ByVal value As Int32)
            If _clerkID <> value Then
                _clerkID = value
                _items = Nothing
                OnPropertyChanged("ClerkID")
            End If
        End Set
    End Property

    Public Overridable Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(ByVal value As String)
            If (_clerkName Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _clerkName.Equals(value)) OrElse (value Is Nothing AndAlso _clerkName IsNot Nothing)) Then
                _clerkName = value
                _items = Nothing
                OnPropertyChanged("ClerkName")
            End If
        End Set
    End Property

    Public Overridable Property BusinessDay() As DateTime
        Get
            Return _businessDay
        End Get
        Set(ByVal value As DateTime)
            ' Same tick-based DateTime comparison as ShiftOpen.
            If _businessDay <> value Then
                _businessDay = value
                _items = Nothing
                OnPropertyChanged("BusinessDay")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Lazily built snapshot of all fields, keyed by property name. Nothing means the snapshot is
    ''' stale or not built yet, and every setter resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps this derived dictionary out of XmlSerializer output, which carries the
    ''' public properties instead.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The snapshot is built once and reused until a setter clears it. Value-type fields
            ' are boxed into it, so later field changes reach it only through that reset. The
            ' sixteen keys are distinct, so Add never meets a duplicate here, and string values
            ' may be Nothing.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("MXShiftID", _mXShiftID)
                _items.Add("EntityID", _entityID)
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
                _items.Add("BusinessDay", _businessDay)
            End If
            ' Returns the cached dictionary itself rather than a copy. A caller that edits it
            ' changes what later readers see, until a setter clears it and it is rebuilt.
            Return _items
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Creates an element owned by xml but does not insert it into the document; the caller appends
    ''' it where needed. Attribute names match those the XmlNode constructor reads back.
    ''' </summary>
    Public Function ToXmlNode(ByVal xml As System.Xml.XmlDocument, ByVal nodeName As String, Optional ByVal dateTimeFormat As String = "g") As XmlElement
        Dim xmlNode As XmlElement = xml.CreateElement(nodeName)

        ' Numbers are written as plain numeric text, so an unset MXShiftID appears as
        ' -9223372036854775808 (Int64.MinValue).
        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "MXShiftID", MXShiftID.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "EntityID", EntityID.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ShiftType", ShiftType.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ShiftNumber", ShiftNumber.ToString))

        ' Dates are formatted with dateTimeFormat under the invariant culture, so the text does
        ' not depend on machine settings. The default "g" gives the date, hours and minutes but no
        ' seconds; pass a fuller pattern such as "o" where seconds must be kept.
        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ShiftOpen", ShiftOpen.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ShiftClose", ShiftClose.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))

        ' String properties are passed through without formatting and may be Nothing, for example
        ' after reader construction.
        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "Title", Title))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "Description", Description))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ExportComplete", ExportComplete.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "AccountsExportComplete", AccountsExportComplete.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "Source", Source))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "AuthorisedBy", AuthorisedBy))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "RegisterID", RegisterID.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ClerkID", ClerkID.ToString))

        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "ClerkName", ClerkName))

        ' BusinessDay uses the same format and culture as the shift times, so all three dates in
        ' one element share a pattern.
        xmlNode.Attributes.Append(XmlUtilities.CreateAttribute(xml, "BusinessDay", BusinessDay.ToString(dateTimeFormat, System.Globalization.CultureInfo.InvariantCulture)))

        Return xmlNode
    End Function

    ''' <summary>
    ''' Creates one shared instance on first use. The With block goes through the setters, so each
    ''' assignment that differs from the new object's defaults runs change notification and clears
    ''' _items. For example, Title starts as Nothing, so String.Empty matches the first setter
    ''' clause; ShiftType is already 0, which equals Byte.MinValue, so it is skipped. The returned
    ''' object is shared, so setting a property on it changes what every later Empty caller sees.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As MxShift
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New MxShift
                With emptyInstance
                    .MXShiftID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .ShiftType = Byte.MinValue
                    .ShiftNumber = Int64.MinValue
                    .ShiftOpen = MxConstants.DATETIME_NULL
                    .ShiftClose = MxConstants.DATETIME_NULL
                    .Title = String.Empty
                    .Description = String.Empty
                    .ExportComplete = Byte.MinValue
                    .AccountsExportComplete = Byte.MinValue
                    .Source = String.Empty
                    .AuthorisedBy = String.Empty
                    .RegisterID = Int32.MinValue
                    .ClerkID = Int32.MinValue
                    .ClerkName = String.Empty
                    .BusinessDay = MxConstants.DATETIME_NULL
                End With
                ' The instance is stored only after every property has been set.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Builds a new collection on each call, resolving each public property by name through
    ''' reflection in the same order Items uses. GetProperty returns Nothing for a name that does
    ''' not exist, so renaming a property means updating its string here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        With GetType(MxShift)
            pic.Add(.GetProperty("MXShiftID"))
            pic.Add(.GetProperty("EntityID"))
            pic.Add(.GetProperty("ShiftType"))
            pic.Add(.GetProperty("ShiftNumber"))
            pic.Add(.GetProperty("ShiftOpen"))
            pic.Add(.GetProperty("ShiftClose"))
            pic.Add(.GetProperty("Title"))
            pic.Add(.GetProperty("Description"))
            pic.Add(.GetProperty("ExportComplete"))
            pic.Add(.GetProperty("AccountsExportComplete"))
            pic.Add(.GetProperty("Source"))
            pic.Add(.GetProperty("AuthorisedBy"))
            pic.Add(.GetProperty("RegisterID"))
            pic.Add(.GetProperty("ClerkID"))
            pic.Add(.GetProperty("ClerkName"))
            pic.Add(.GetProperty("BusinessDay"))
        End With
        Return pic
    End Function

    ''' <summary>
    ''' Returns a fresh copy of the same list as PropertyInformation, so reader-based mapping uses
    ''' the same sixteen properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region
End Class

''' <summary>
''' Exception type with only a parameterless constructor, so it carries the default Exception
''' message and no inner exception.
''' </summary>
Public Class NoPelmelinProjectionException
    Inherits Exception

    ''' <summary>
    ''' Calls the base Exception constructor with no arguments.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
