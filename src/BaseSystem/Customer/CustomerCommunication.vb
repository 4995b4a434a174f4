' Models one logged contact with a customer: an ID, the customer link, a date, a numeric kind,
' notes, the user and the customer name. TypeString turns the numeric kind into a description
' through the nested CommunicationType enum. Instances come from a full argument list, a reader
' row, a name-keyed dictionary or another instance. Each setter that accepts a new value clears
' the cached Items dictionary and raises OnPropertyChanged with the property's name.
' PropertyInformation names the seven stored properties for MxBusinessObjectDataReader, leaving
' TypeString out, and Empty returns one shared placeholder.
#Region ""

Imports System
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.MxDataUtility

#End Region

Namespace BaseSystem.Customer

    ''' <summary>
    ''' Represents a single instance of the Customer Communication domain entity.
    ''' </summary>
    <Serializable()> _
    Public Class CustomerCommunication
        Inherits EntityBase

#Region " Enums "

        ''' <summary>
        ''' Values step by ten and are stored by the Type property as a plain Integer; TypeString
        ''' casts that number back to a member and asks EnumUtils for its description.
        ''' </summary>
        Public Enum CommunicationType
            <EnumDescription("Email")> Email = 10
            <EnumDescription("Phone")> Phone = 20
            <EnumDescription("Fax")> Fax = 30
            <EnumDescription("Mail")> Mail = 40
            <EnumDescription("Meeting")> Meeting = 50
        End Enum

#End Region

#Region " Properties "

        Public ReadOnly Property TypeString() As String
            Get
                ' Type here is this class's Integer property, cast to the enum; for example, Type
                ' 20 becomes Phone. Numbers with no member, such as the Integer.MinValue fallback,
                ' are passed to GetDescription as they stand.
                Return EnumUtils(Of CommunicationType).GetDescription(CType(Type, CommunicationType))
            End Get
        End Property
        ''' <summary>
        ''' The unique identifier for a Customer Communication
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property CustomerCommunicationID() As Nullable(Of Integer)
            Get
                Return _customerCommunicationID
            End Get
            Set(ByVal value As Nullable(Of Integer))
                ' An ID once set can be changed but not cleared. Going from 12 to Nothing fails
                ' the inner test and keeps 12, Nothing to Nothing does nothing, and 12 to 15
                ' stores 15.
                If (_customerCommunicationID.HasValue = True OrElse value.HasValue = False) Then
                    If _customerCommunicationID.HasValue AndAlso value.HasValue AndAlso _customerCommunicationID.Value <> value.GetValueOrDefault() Then
                        _customerCommunicationID = value

                        ' Clearing the cache makes Items rebuild with the new ID on its next read.
                        _items = Nothing
                        OnPropertyChanged("CustomerCommunicationID")
                    End If
                Else
                    ' The only path for a first ID: no current value and a new one, e.g. Nothing
                    ' to 3.
                    _customerCommunicationID = value

                    _items = Nothing
                    OnPropertyChanged("CustomerCommunicationID")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerCommunicationID As Nullable(Of Integer)

        ''' <summary>
        ''' The identifier of the related Customer Information
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property CustomerInformationID() As Long
            Get
                Return _customerInformationID
            End Get
            Set(ByVal value As Long)
                ' Boxing a Long never gives Nothing, so only the middle clause can be true and the
                ' test is a simple inequality.
                If CObj(_customerInformationID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _customerInformationID.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_customerInformationID) Is Nothing Then
                    _customerInformationID = value

                    _items = Nothing
                    OnPropertyChanged("CustomerInformationID")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Falls back to 0 when missing from a reader or dictionary and is 0 in Empty, whereas
        ''' CustomerChild uses Long.MinValue for the same link.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerInformationID As Long

        ''' <summary>
        ''' Properety CommunicationDate
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property CommunicationDate() As Date
            Get
                Return _communicationDate
            End Get
            Set(ByVal value As Date)
                ' Compares the whole Date value, so 09:00 to 09:30 on the same day counts as a
                ' change while resetting the identical value raises nothing.
                If CObj(_communicationDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _communicationDate.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_communicationDate) Is Nothing Then
                    _communicationDate = value

                    _items = Nothing
                    OnPropertyChanged("CommunicationDate")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _communicationDate As Date

        ''' <summary>
        ''' Property Type, the kind of communication (see CommunicationType).
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property Type() As Integer
            Get
                Return _type
            End Get
            Set(ByVal value As Integer)
                ' Integer comparison, so setting the same kind again raises nothing; any Integer
                ' is accepted, including numbers with no CommunicationType member.
                If CObj(_type) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse Not CObj(value) Is Nothing AndAlso Not _type.Equals(value) OrElse CObj(value) Is Nothing AndAlso Not CObj(_type) Is Nothing Then
                    _type = value

                    _items = Nothing
                    OnPropertyChanged("Type")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As Integer

        ''' <summary>
        ''' if the customer returned our initiation call, we might want to know what was said and 
        ''' when a follow up call is suggested.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property Notes() As String
            Get
                Return _notes
            End Get
            Set(ByVal value As String)
                ' Nothing and a string differ, and two strings compare ordinally and
                ' case-sensitively, so editing "call back" to "Call back" raises a change.
                If _notes Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _notes.Equals(value) OrElse value Is Nothing AndAlso Not _notes Is Nothing Then
                    _notes = value

                    _items = Nothing
                    OnPropertyChanged("Notes")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _notes As String

        ''' <summary>
        ''' The name of the User that logged the communication
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property UserName() As String
            Get
                Return _userName
            End Get
            Set(ByVal value As String)
                ' Same null-aware test as Notes; Nothing to String.Empty counts as a change.
                If _userName Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _userName.Equals(value) OrElse value Is Nothing AndAlso Not _userName Is Nothing Then
                    _userName = value

                    _items = Nothing
                    OnPropertyChanged("UserName")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _userName As String

        ''' <summary>
        ''' The name of the Customer contacted
        ''' </summary>
        ''' <remarks></remarks>
        Public Overridable Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' Same null-aware test; CustomerName is stored on the record itself, and nothing
                ' here keeps it in step with CustomerInformationID.
                If _customerName Is Nothing AndAlso Not value Is Nothing OrElse Not value Is Nothing AndAlso Not _customerName.Equals(value) OrElse value Is Nothing AndAlso Not _customerName Is Nothing Then
                    _customerName = value

                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _customerName As String

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Basic Constructor.
        ''' </summary>
        Public Sub New()
            'nothing
        End Sub

        ''' <summary>
        ''' Full Constructor.
        ''' </summary>
        ''' <param name="customerCommunicationID"></param>
        ''' <param name="customerInformationID"></param>
        ''' <param name="communicationDate"></param>
        ''' <param name="type"></param>
        ''' <param name="notes"></param>
        ''' <param name="userName"></param>
        ''' <param name="customerName"></param>
        Public Sub New(ByVal customerCommunicationID As Nullable(Of Integer), ByVal customerInformationID As Long, ByVal communicationDate As Date, ByVal type As Integer, ByVal notes As String, ByVal userName As String, ByVal customerName As String)
            ' Assigns the fields without going through the setters, so no events are raised and
            ' the ID rule is not applied.
            _customerCommunicationID = customerCommunicationID
            _customerInformationID = customerInformationID
            _communicationDate = communicationDate
            _type = type
            _notes = notes
            _userName = userName
            _customerName = customerName
        End Sub

        ''' <summary>
        ''' Data reader constructor, passes data from the columns into object
        ''' properties.
        ''' </summary>
        ''' <param name="reader"></param>
        Public Sub New(ByVal reader As IDataReader)
            ' Closes the reader after one row; CustomerCommunicationList uses the two-argument
            ' form with False instead.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Data reader constructor, passes data from the columns into object
        ''' properties.
        ''' </summary>
        ''' <param name="reader"></param>
        ''' <param name="closeAfterRead"></param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The third arguments are the fallbacks: Nothing for the ID and the strings, 0 for the
            ' customer link, MxConstants.DATETIME_NULL for the date and Integer.MinValue for the
            ' kind.
            _customerCommunicationID = DataHelper.TryGetValueFromReader(reader, "CustomerCommunicationID", CType(Nothing, Nullable(Of Integer)))
            _customerInformationID = DataHelper.TryGetValueFromReader(reader, "CustomerInformationID", CType(Nothing, Long))
            _communicationDate = DataHelper.TryGetValueFromReader(reader, "CommunicationDate", MxConstants.DATETIME_NULL)
            _type = DataHelper.TryGetValueFromReader(reader, "Type", Integer.MinValue)
            _notes = DataHelper.TryGetValueFromReader(reader, "Notes", CType(Nothing, String))
            _userName = DataHelper.TryGetValueFromReader(reader, "UserName", CType(Nothing, String))
            _customerName = DataHelper.TryGetValueFromReader(reader, "CustomerName", CType(Nothing, String))

            ' Pass False when another caller still has rows to read from this reader.
            If closeAfterRead = True Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Dictionary Constructor, passes data from the columns into object
        ''' properties.
        ''' </summary>
        ''' <param name="dictionary"></param>
        Public Sub New(ByVal dictionary As IDictionary)
            ' Missing strings default to String.Empty here but to Nothing in the reader
            ' constructor, so the same missing column gives different values depending on the
            ' path.
            _customerCommunicationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerCommunicationID", CType(Nothing, Nullable(Of Integer)))
            _customerInformationID = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerInformationID", CType(Nothing, Long))
            _communicationDate = DataHelper.TryGetValueFromDictionary(dictionary, "CommunicationDate", MxConstants.DATETIME_NULL)
            _type = DataHelper.TryGetValueFromDictionary(dictionary, "Type", Integer.MinValue)
            _notes = DataHelper.TryGetValueFromDictionary(dictionary, "Notes", String.Empty)
            _userName = DataHelper.TryGetValueFromDictionary(dictionary, "UserName", String.Empty)
            _customerName = DataHelper.TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
        End Sub

        ''' <summary>
        ''' Clone Constructor, copies data from the passed in object into the new instance.
        ''' </summary>
        ''' <param name="source">The CustomerCommunication object to copy.</param>
        Public Sub New(ByVal source As CustomerCommunication)
            ' Goes through the setters, so each value that differs from the new instance's
            ' defaults raises OnPropertyChanged. A source ID of Nothing matches and stays silent,
            ' while a source Type of 10 differs from 0 and fires.
            CustomerCommunicationID = source.CustomerCommunicationID
            CustomerInformationID = source.CustomerInformationID
            CommunicationDate = source.CommunicationDate
            Type = source.Type
            Notes = source.Notes
            UserName = source.UserName
            CustomerName = source.CustomerName
        End Sub

#End Region

#Region " Brinofen Data Exchange Support "

        ''' <summary>
        ''' Access the properties of this object by name in a dictionary.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' A lazily built snapshot of the seven stored fields, keyed by property name and
                ' cached until the next accepted set; TypeString is not included.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' An unset Nullable ID boxes to Nothing under this key.
                    _items.Add("CustomerCommunicationID", _customerCommunicationID)
                    _items.Add("CustomerInformationID", _customerInformationID)
                    _items.Add("CommunicationDate", _communicationDate)
                    _items.Add("Type", _type)
                    _items.Add("Notes", _notes)
                    _items.Add("UserName", _userName)
                    _items.Add("CustomerName", _customerName)
                End If
                Return _items
            End Get
        End Property
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Static Properties "

        ''' <summary>
        ''' Used for Generics.
        ''' </summary>
        ''' <value></value>
        ''' <remarks></remarks>
        Public Shared ReadOnly Property Empty() As CustomerCommunication
            Get
                ' One instance is built on first access and handed to every caller, so altering it
                ' alters the placeholder for everyone.
                If _empty Is Nothing = True Then
                    _empty = New CustomerCommunication

                    With _empty
                        ' This matches the new instance's Nothing ID and changes nothing; the next
                        ' line's 0L also equals the default link, so neither raises an event.
                        .CustomerCommunicationID = New Nullable(Of Integer)
                        .CustomerInformationID = 0L
                        .CommunicationDate = MxConstants.DATETIME_NULL
                        ' Integer.MinValue matches no CommunicationType member.
                        .Type = Integer.MinValue
                        .Notes = String.Empty
                        .UserName = String.Empty
                        .CustomerName = String.Empty
                    End With
                End If

                Return _empty
            End Get
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As CustomerCommunication


#End Region

#Region " Static Methods (Property Information) "

        ''' <summary>
        ''' Used for Generics using reflection (Data Binding)
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            ' Built anew on each call, in a fixed order. Each string must match a property name
            ' exactly, since GetProperty returns Nothing for an unknown name.
            Dim propertyInfoList As New PropertyInfoCollection
            Dim myType As Type = GetType(CustomerCommunication)
            propertyInfoList.Add(myType.GetProperty("CustomerCommunicationID"))
            propertyInfoList.Add(myType.GetProperty("CustomerInformationID"))
            propertyInfoList.Add(myType.GetProperty("CommunicationDate"))
            propertyInfoList.Add(myType.GetProperty("Type"))
            propertyInfoList.Add(myType.GetProperty("Notes"))
            propertyInfoList.Add(myType.GetProperty("UserName"))
            propertyInfoList.Add(myType.GetProperty("CustomerName"))
            Return propertyInfoList
        End Function

        ''' <summary>
        ''' Delegates to PropertyInformation, so CustomerCommunicationList.CreateReader sees the
        ''' same seven properties in the same order.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class
End Namespace
