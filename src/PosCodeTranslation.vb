' Carries the ten columns of a POS code translation record as a business object: three long IDs,
' the POS and system codes, a service type and four text type fields. It can be filled from a data
' reader, from a dictionary, from explicit arguments or one property at a time. It exposes its
' fields through an Items dictionary that is built lazily and keyed by column name. Every property
' setter clears that cached dictionary, so the next read of Items reflects the current field
' values. A shared Empty instance marks the absent case with MinValue numbers and empty strings.
Imports System.Xml.Serialization
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

''' <summary>
''' Business object representing a PosCodeTranslation
''' </summary>
<Serializable()> _
Public Class PosCodeTranslation
    Inherits MxBusinessObject

    ''' <summary>
    ''' Values are explicit, CashUp = 0 and Wastage = 1, so they stay fixed wherever they are stored
    ''' or compared as numbers.
    ''' </summary>
    Public Enum PosCodeMediaActions
        CashUp = 0
        Wastage = 1
    End Enum

    ''' <summary>
    ''' Members take the default numbering Media = 0, MediaWithAction = 1 and Item = 2, so a member
    ''' inserted before Item shifts the later values.
    ''' </summary>
    Public Enum PosCodeTranslationType As Integer
        Media
        MediaWithAction
        Item
    End Enum

#Region "Private Member Variables"

    Private _posCodeTranslationID1 As Long
    Private _pollPOSID As Long
    Private _posCodeID As Long
    Private _posCode As String
    Private _systemCode As String
    Private _serviceTypeID As Int32
    Private _type As String
    Private _posRecordType As String
    Private _replacementRecordType As String
    Private _replacementRecordSubType As String
    ''' <summary>
    ''' Cache of the field values keyed by column name; Nothing means Items must rebuild it, and
    ''' every setter sets it back to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region ' Member Variables

#Region "Constructors"

    ''' <summary>
    ''' Leaves every numeric field at 0 and every string at Nothing, unlike Empty, which uses
    ''' MinValue sentinels and empty strings.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies the arguments straight into the fields with no checks. _items is still Nothing here,
    ''' so Items builds from these values on first use.
    ''' </summary>
    Public Sub New(ByVal posCodeTranslationID1 As Long, ByVal pollPOSID As Long, ByVal posCodeID As Long, ByVal posCode As String, ByVal systemCode As String, ByVal serviceTypeID As Int32, ByVal type As String, ByVal posRecordType As String, ByVal replacementRecordType As String, ByVal replacementRecordSubType As String)
        _posCodeTranslationID1 = posCodeTranslationID1
        _pollPOSID = pollPOSID
        _posCodeID = posCodeID
        _posCode = posCode
        _systemCode = systemCode
        _serviceTypeID = serviceTypeID
        _type = type
        _posRecordType = posRecordType
        _replacementRecordType = replacementRecordType
        _replacementRecordSubType = replacementRecordSubType
    End Sub

    ''' <summary>
    ''' Populates a PosCodeTranslation from a Data Reader
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each read passes a fallback as its third argument. Numbers get Long.MinValue or
        ' Int32.MinValue, the same sentinels Empty uses, but strings get Nothing, whereas the
        ' dictionary constructor uses String.Empty.
        _posCodeTranslationID1 = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PosCodeTranslationID1", Long.MinValue)
        _pollPOSID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PollPOSID", Long.MinValue)
        _posCodeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "PosCodeID", Long.MinValue)
        _posCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PosCode", Nothing)
        _systemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SystemCode", Nothing)
        _serviceTypeID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "ServiceTypeID", Int32.MinValue)
        _type = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        _posRecordType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "PosRecordType", Nothing)
        _replacementRecordType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReplacementRecordType", Nothing)
        _replacementRecordSubType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ReplacementRecordSubType", Nothing)
        ' Closes the reader by default. A caller that loops over rows must pass False, because
        ' Read on a closed data reader throws.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Populates a PosCodeTranslation from an IDictionary object
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' Uses the same keys and numeric fallbacks as the reader constructor, but strings fall
        ' back to String.Empty rather than Nothing. A check against Nothing can therefore give
        ' different results depending on how the object was loaded.
        _posCodeTranslationID1 = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PosCodeTranslationID1", Long.MinValue)
        _pollPOSID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PollPOSID", Long.MinValue)
        _posCodeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "PosCodeID", Long.MinValue)
        _posCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PosCode", String.Empty)
        _systemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SystemCode", String.Empty)
        _serviceTypeID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "ServiceTypeID", Int32.MinValue)
        _type = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
        _posRecordType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "PosRecordType", String.Empty)
        _replacementRecordType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReplacementRecordType", String.Empty)
        _replacementRecordSubType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ReplacementRecordSubType", String.Empty)
    End Sub


#End Region ' Constructors

#Region "Properties"
    ''' <summary>
    ''' Item dictionary
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it. For example, if you read Items, set
            ' PosCode = "A1" and read Items again, you get a new dictionary containing "A1", while
            ' the earlier reference keeps the old value.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' Keys are the same column names the reader and dictionary constructors read, so
                ' renaming a column on one side means renaming it on the other.
                _items.Add("PosCodeTranslationID1", _posCodeTranslationID1)
                _items.Add("PollPOSID", _pollPOSID)
                _items.Add("PosCodeID", _posCodeID)
                _items.Add("PosCode", _posCode)
                _items.Add("SystemCode", _systemCode)
                _items.Add("ServiceTypeID", _serviceTypeID)
                _items.Add("Type", _type)
                _items.Add("PosRecordType", _posRecordType)
                _items.Add("ReplacementRecordType", _replacementRecordType)
                _items.Add("ReplacementRecordSubType", _replacementRecordSubType)
            End If

            Return _items
        End Get
    End Property
#End Region

#Region "Public Properties"
    Public Property PosCodeTranslationID1() As Long
        Get
            Return _posCodeTranslationID1
        End Get
        Set(ByVal value As Long)
            ' Each setter stores the value and drops the Items cache; no validation or change
            ' notification happens here.
            _posCodeTranslationID1 = value
            _items = Nothing
        End Set
    End Property

    Public Property PollPOSID() As Long
        Get
            Return _pollPOSID
        End Get
        Set(ByVal value As Long)
            _pollPOSID = value
            _items = Nothing
        End Set
    End Property

    Public Property PosCodeID() As Long
        Get
            Return _posCodeID
        End Get
        Set(ByVal value As Long)
            _posCodeID = value
            _items = Nothing
        End Set
    End Property

    Public Property PosCode() As String
        Get
            Return _posCode
        End Get
        Set(ByVal value As String)
            _posCode = value
            _items = Nothing
        End Set
    End Property

    Public Property SystemCode() As String
        Get
            Return _systemCode
        End Get
        Set(ByVal value As String)
            _systemCode = value
            _items = Nothing
        End Set
    End Property

    Public Property ServiceTypeID() As Int32
        Get
            Return _serviceTypeID
        End Get
        Set(ByVal value As Int32)
            _serviceTypeID = value
            _items = Nothing
        End Set
    End Property

    Public Property Type() As String
        Get
            Return _type
        End Get
        Set(ByVal value As String)
            _type = value
            _items = Nothing
        End Set
    End Property

    Public Property PosRecordType() As String
        Get
            Return _posRecordType
        End Get
        Set(ByVal value As String)
            _posRecordType = value
            _items = Nothing
        End Set
    End Property

    Public Property ReplacementRecordType() As String
        Get
            Return _replacementRecordType
        End Get
        Set(ByVal value As String)
            _replacementRecordType = value
            _items = Nothing
        End Set
    End Property

    Public Property ReplacementRecordSubType() As String
        Get
            Return _replacementRecordSubType
        End Get
        Set(ByVal value As String)
            _replacementRecordSubType = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region "Empty Instance"
    ''' <summary>
    ''' Created on the first access of Empty and then shared by all callers.
    ''' </summary>
    Private Shared _empty As PosCodeTranslation
    Public Shared ReadOnly Property Empty() As PosCodeTranslation
        Get
            ' Built through the public setters, so each assignment also clears _items. The same
            ' object is returned on every later call, so changing its properties changes what
            ' every caller sees as Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New PosCodeTranslation()
                With emptyInstance
                    .PosCodeTranslationID1 = Long.MinValue
                    .PollPOSID = Long.MinValue
                    .PosCodeID = Long.MinValue
                    .PosCode = String.Empty
                    .SystemCode = String.Empty
                    .ServiceTypeID = Int32.MinValue
                    .Type = String.Empty
                    .PosRecordType = String.Empty
                    .ReplacementRecordType = String.Empty
                    .ReplacementRecordSubType = String.Empty
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property
#End Region


End Class
