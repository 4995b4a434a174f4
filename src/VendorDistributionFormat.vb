' Holds one vendor distribution setting record as an EntityBase with change notification: twenty
' typed fields covering the description, transfer target, store identifiers and EDI options. An
' instance can be filled from a data reader row, from a dictionary, from another instance, or one
' field at a time. The loading constructors write fields directly, while the copy constructor and
' Empty go through the property setters. Each setter writes its field only when the value differs,
' then drops the cached Items dictionary and raises OnPropertyChanged. GetPropertyValueAsString
' reads through Items and turns the MinValue markers used by the loaders and Empty back into empty
' strings.
#Region "    Imports "
Imports System.Data

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Utils
Imports Brinofen.Common.Data
Imports Brinofen.Configuration

Imports RENVATEC.Utilities

Imports System.Reflection
Imports System.Xml
#End Region

''' <summary>
''' Serializable lets the runtime serialize every instance field, including the cached _items
''' dictionary; the XmlIgnore on Items affects only XML serialization of that property.
''' </summary>
<Serializable()> _
Public Class VendorDistributionFormat
    Inherits EntityBase

    ''' <summary>
    ''' Returns the named property's value as text by looking it up in Items, so the name must match
    ''' a key added there exactly; the dictionary uses the default comparer, so the match is
    ''' case-sensitive. An unknown name raises KeyNotFoundException, which is caught and gives an
    ''' empty string. A Nothing name makes the dictionary throw ArgumentNullException, which is not
    ''' caught.
    ''' </summary>
    Public Function GetPropertyValueAsString(ByVal propertyName As String) As String
        Dim value As Object
        Dim result As String = String.Empty
        ' Exit Try jumps past End Try with result still empty, which is how every MinValue marker
        ' and every Nothing value comes back as String.Empty.
        Try
            value = Items(propertyName)
            If value Is Nothing Then Exit Try
            ' Dispatch is on the runtime type name of the boxed value. The Boolean fields,
            ' EdiAcknowledgementRequired and EdiIncludePRI, match no Case, so they always come
            ' back as an empty string rather than True or False.
            Select Case value.GetType.Name
                Case "Int64"
                    ' Long.MinValue is the "no value" marker set by the reader and dictionary
                    ' constructors and by Empty, so EntityID = Long.MinValue gives "" while
                    ' EntityID = 42 gives "42".
                    If CLng(value) = Long.MinValue Then Exit Try
                    result = value.ToString
                Case "Int32"
                    ' Same marker rule for Integer fields: Port = Integer.MinValue gives "", while
                    ' Port = 21 gives "21".
                    If CInt(value) = Integer.MinValue Then Exit Try
                    result = value.ToString
                Case "String"
                    ' Strings pass through unchanged, so an empty Description stays empty; a
                    ' Nothing string never reaches this Case because of the check above.
                    result = CStr(value)
                Case "Int16"
                    ' EdiMapping is the only Int16 field, and Short.MinValue is the default both
                    ' loading constructors pass for it.
                    If CShort(value) = Short.MinValue Then Exit Try
                    result = value.ToString
                Case "Byte"
                    ' Byte fields have no marker; their default is 0 everywhere, so
                    ' TransmissionType = 0 is returned as "0", not as an empty string.
                    result = value.ToString
            End Select
        Catch ex As Generic.KeyNotFoundException

        End Try
        ' Only KeyNotFoundException is swallowed; any other exception raised inside the Try
        ' reaches the caller.
        Return result
    End Function

#Region "    Declarations "
    ''' <summary>
    ''' Backing fields are hidden from the debugger's variable windows so that only the public
    ''' properties show there. Each field here has a matching key in Items, a lookup in
    ''' PropertyInformation and an assignment in every constructor and in Empty, so adding a field
    ''' means updating all of those places.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _distributionType As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _xSLT_File As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _entityID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sVendor_cd As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _loginUserName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _loginPassword As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _address As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _port As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _fileName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber5Digits As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _storeNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _quatroID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transmissionType As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _vendorDistributionMethodID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ediMapping As Int16
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ediMessageReferenceNo As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ediItemTypeCode As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ediAcknowledgementRequired As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ediIncludePRI As Boolean

#End Region


    ''' <summary>
    ''' Integer.MinValue marks this value as unset in both loading constructors, in Empty and in
    ''' GetPropertyValueAsString.
    ''' </summary>
    Public Overridable Property DistributionType() As Integer
        Get
            Return _distributionType
        End Get
        Set(ByVal value As Integer)
            ' AndAlso binds tighter than OrElse, so this test has three alternatives. For a value
            ' type, CObj boxes the value, and a boxed value is never Nothing, so the first and
            ' third alternatives are always False and the test reduces to Not Equals. Setting 5
            ' over 5 therefore does nothing, while setting 6 over 5 writes the field, clears Items
            ' and raises the event.
            If CObj(_distributionType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _distributionType.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_distributionType) IsNot Nothing Then
                _distributionType = value
                ' If a handler reads Items during the event, it gets the new value, because
                ' the cache is cleared on the next line, before OnPropertyChanged runs.
                ' Clears the cached Items dictionary so the next read rebuilds it with the new
                ' value. Every setter does this; a setter added without it would leave Items
                ' and GetPropertyValueAsString returning the old value.
                _items = Nothing
                OnPropertyChanged("DistributionType")
            End If
        End Set
    End Property

    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            ' The three alternatives cover Nothing to text, text to different text, and text to
            ' Nothing. Short-circuiting keeps _description.Equals from being called on Nothing,
            ' because when _description is Nothing and value is not, the first alternative is
            ' already True. Equals is ordinal and case-sensitive, so "Abc" over "abc" counts as a
            ' change, and so does String.Empty over Nothing.
            If _description Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _description.Equals(value) OrElse
                value Is Nothing AndAlso _description IsNot Nothing Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property XSLT_File() As String
        Get
            Return _xSLT_File
        End Get
        Set(ByVal value As String)
            If _xSLT_File Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _xSLT_File.Equals(value) OrElse
                value Is Nothing AndAlso _xSLT_File IsNot Nothing Then
                _xSLT_File = value
                _items = Nothing
                OnPropertyChanged("XSLT_File")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Uses the Long.MinValue unset marker, like every Int64 field in this class.
    ''' </summary>
    Public Overridable Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same Long.MinValue unset marker as EntityID, with an identical change test.
    ''' </summary>
    Public Overridable Property sVendor_cd() As Int64
        Get
            Return _sVendor_cd
        End Get
        Set(ByVal value As Int64)
            If CObj(_sVendor_cd) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _sVendor_cd.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_sVendor_cd) IsNot Nothing Then
                _sVendor_cd = value
                _items = Nothing
                OnPropertyChanged("sVendor_cd")
            End If
        End Set
    End Property

    Public Overridable Property LoginUserName() As String
        Get
            Return _loginUserName
        End Get
        Set(ByVal value As String)
            If _loginUserName Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _loginUserName.Equals(value) OrElse
                value Is Nothing AndAlso _loginUserName IsNot Nothing Then
                _loginUserName = value
                _items = Nothing
                OnPropertyChanged("LoginUserName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Stored and returned as given. The value is also placed in Items, so
    ''' GetPropertyValueAsString("LoginPassword") returns it as text.
    ''' </summary>
    Public Overridable Property LoginPassword() As String
        Get
            Return _loginPassword
        End Get
        Set(ByVal value As String)
            If _loginPassword Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _loginPassword.Equals(value) OrElse
                value Is Nothing AndAlso _loginPassword IsNot Nothing Then
                _loginPassword = value
                _items = Nothing
                OnPropertyChanged("LoginPassword")
            End If
        End Set
    End Property

    Public Overridable Property Address() As String
        Get
            Return _address
        End Get
        Set(ByVal value As String)
            If _address Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _address.Equals(value) OrElse
                value Is Nothing AndAlso _address IsNot Nothing Then
                _address = value
                _items = Nothing
                OnPropertyChanged("Address")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue is the unset marker; 0 is an ordinary value and prints as "0".
    ''' </summary>
    Public Overridable Property Port() As Integer
        Get
            Return _port
        End Get
        Set(ByVal value As Integer)
            If CObj(_port) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _port.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_port) IsNot Nothing Then
                _port = value
                _items = Nothing
                OnPropertyChanged("Port")
            End If
        End Set
    End Property

    Public Overridable Property FileName() As String
        Get
            Return _fileName
        End Get
        Set(ByVal value As String)
            If _fileName Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _fileName.Equals(value) OrElse
                value Is Nothing AndAlso _fileName IsNot Nothing Then
                _fileName = value
                _items = Nothing
                OnPropertyChanged("FileName")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter checks neither length nor content; any string, including Nothing, is accepted.
    ''' </summary>
    Public Overridable Property StoreNumber5Digits() As String
        Get
            Return _storeNumber5Digits
        End Get
        Set(ByVal value As String)
            If _storeNumber5Digits Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _storeNumber5Digits.Equals(value) OrElse
                value Is Nothing AndAlso _storeNumber5Digits IsNot Nothing Then
                _storeNumber5Digits = value
                _items = Nothing
                OnPropertyChanged("StoreNumber5Digits")
            End If
        End Set
    End Property

    Public Overridable Property StoreNumber() As String
        Get
            Return _storeNumber
        End Get
        Set(ByVal value As String)
            If _storeNumber Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _storeNumber.Equals(value) OrElse
                value Is Nothing AndAlso _storeNumber IsNot Nothing Then
                _storeNumber = value
                _items = Nothing
                OnPropertyChanged("StoreNumber")
            End If
        End Set
    End Property

    Public Overridable Property QuatroID() As String
        Get
            Return _quatroID
        End Get
        Set(ByVal value As String)
            If _quatroID Is Nothing AndAlso value IsNot Nothing OrElse
                value IsNot Nothing AndAlso Not _quatroID.Equals(value) OrElse
                value Is Nothing AndAlso _quatroID IsNot Nothing Then
                _quatroID = value
                _items = Nothing
                OnPropertyChanged("QuatroID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Its default is 0 in every loader and in Empty, so a stored 0 cannot be told apart from an
    ''' unset value.
    ''' </summary>
    Public Overridable Property TransmissionType() As Byte
        Get
            Return _transmissionType
        End Get
        Set(ByVal value As Byte)
            If CObj(_transmissionType) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _transmissionType.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_transmissionType) IsNot Nothing Then
                _transmissionType = value
                _items = Nothing
                OnPropertyChanged("TransmissionType")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Long.MinValue marks this value as unset in the loaders and in Empty.
    ''' </summary>
    Public Overridable Property VendorDistributionMethodID() As Int64
        Get
            Return _vendorDistributionMethodID
        End Get
        Set(ByVal value As Int64)
            If CObj(_vendorDistributionMethodID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _vendorDistributionMethodID.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_vendorDistributionMethodID) IsNot Nothing Then
                _vendorDistributionMethodID = value
                _items = Nothing
                OnPropertyChanged("VendorDistributionMethodID")
            End If
        End Set
    End Property

    Public Overridable Property EdiMapping() As Int16
        Get
            Return _ediMapping
        End Get
        Set(ByVal value As Int16)
            If CObj(_ediMapping) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _ediMapping.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_ediMapping) IsNot Nothing Then
                _ediMapping = value
                _items = Nothing
                OnPropertyChanged("EdiMapping")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Long.MinValue is the unset marker; 0 is a valid number and prints as "0".
    ''' </summary>
    Public Overridable Property EdiMessageReferenceNo() As Int64
        Get
            Return _ediMessageReferenceNo
        End Get
        Set(ByVal value As Int64)
            If CObj(_ediMessageReferenceNo) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _ediMessageReferenceNo.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_ediMessageReferenceNo) IsNot Nothing Then
                _ediMessageReferenceNo = value
                _items = Nothing
                OnPropertyChanged("EdiMessageReferenceNo")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Defaults to 0, the same as TransmissionType, and has no separate unset marker.
    ''' </summary>
    Public Overridable Property EdiItemTypeCode() As Byte
        Get
            Return _ediItemTypeCode
        End Get
        Set(ByVal value As Byte)
            If CObj(_ediItemTypeCode) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _ediItemTypeCode.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_ediItemTypeCode) IsNot Nothing Then
                _ediItemTypeCode = value
                _items = Nothing
                OnPropertyChanged("EdiItemTypeCode")
            End If
        End Set
    End Property

    ''' <summary>
    ''' False is both the default and an ordinary value, and GetPropertyValueAsString returns an
    ''' empty string for this property either way.
    ''' </summary>
    Public Overridable Property EdiAcknowledgementRequired() As Boolean
        Get
            Return _ediAcknowledgementRequired
        End Get
        Set(ByVal value As Boolean)
            If CObj(_ediAcknowledgementRequired) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _ediAcknowledgementRequired.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_ediAcknowledgementRequired) IsNot Nothing Then
                _ediAcknowledgementRequired = value
                _items = Nothing
                OnPropertyChanged("EdiAcknowledgementRequired")
            End If
        End Set
    End Property

    Public Overridable Property EdiIncludePRI() As Boolean
        Get
            Return _ediIncludePRI
        End Get
        Set(ByVal value As Boolean)
            If CObj(_ediIncludePRI) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse
                CObj(value) IsNot Nothing AndAlso Not _ediIncludePRI.Equals(value) OrElse
                CObj(value) Is Nothing AndAlso CObj(_ediIncludePRI) IsNot Nothing Then
                _ediIncludePRI = value
                _items = Nothing
                OnPropertyChanged("EdiIncludePRI")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Leaves every field at its type default (0, False or Nothing) rather than the MinValue
    ''' markers; Empty is the shared instance filled with those markers.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns fields directly, so no value comparison runs and no PropertyChanged event fires.
    ''' _items is still Nothing here, so the first read of Items reflects these values.
    ''' </summary>
    Public Sub New(ByVal distributionType As Integer, ByVal description As String, ByVal xSLT_File As String, ByVal entityID As Int64, ByVal sVendor_cd As Int64, ByVal loginUserName As String, ByVal loginPassword As String, ByVal address As String, ByVal port As Integer, ByVal fileName As String, ByVal storeNumber5Digits As String, ByVal storeNumber As String, ByVal quatroID As String, ByVal transmissionType As Byte, ByVal vendorDistributionMethodID As Int64, ByVal ediMapping As Int16, ByVal ediMessageReferenceNo As Int64, ByVal ediItemTypeCode As Byte, ByVal ediAcknowledgementRequired As Boolean, ByVal ediIncludePRI As Boolean)
        _distributionType = distributionType
        _description = description
        _xSLT_File = xSLT_File
        _entityID = entityID
        _sVendor_cd = sVendor_cd
        _loginUserName = loginUserName
        _loginPassword = loginPassword
        _address = address
        _port = port
        _fileName = fileName
        _storeNumber5Digits = storeNumber5Digits
        _storeNumber = storeNumber
        _quatroID = quatroID
        _transmissionType = transmissionType
        _vendorDistributionMethodID = vendorDistributionMethodID
        _ediMapping = ediMapping
        _ediMessageReferenceNo = ediMessageReferenceNo
        _ediItemTypeCode = ediItemTypeCode
        _ediAcknowledgementRequired = ediAcknowledgementRequired
        _ediIncludePRI = ediIncludePRI
    End Sub

    ''' <summary>
    ''' Closes the reader after reading one row, so this overload suits a single-row result; to read
    ''' several rows from one reader, use the overload with closeAfterRead set to False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Fills each field from the reader column of the same name through DataHelper, passing a
    ''' fallback for each: Nothing for strings, MinValue for Integer, Int64 and Int16, 0 for Byte
    ''' and False for Boolean. These fallbacks match the markers GetPropertyValueAsString treats as
    ''' empty.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _distributionType = DataHelper.TryGetValueFromReader(Of Integer)(reader, "DistributionType", Integer.MinValue)
        _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _xSLT_File = DataHelper.TryGetValueFromReader(Of String)(reader, "XSLT_File", Nothing)
        _entityID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EntityID", Long.MinValue)
        _sVendor_cd = DataHelper.TryGetValueFromReader(Of Int64)(reader, "sVendor_cd", Long.MinValue)
        _loginUserName = DataHelper.TryGetValueFromReader(Of String)(reader, "LoginUserName", Nothing)
        _loginPassword = DataHelper.TryGetValueFromReader(Of String)(reader, "LoginPassword", Nothing)
        _address = DataHelper.TryGetValueFromReader(Of String)(reader, "Address", Nothing)
        _port = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Port", Integer.MinValue)
        _fileName = DataHelper.TryGetValueFromReader(Of String)(reader, "FileName", Nothing)
        _storeNumber5Digits = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber5Digits", Nothing)
        _storeNumber = DataHelper.TryGetValueFromReader(Of String)(reader, "StoreNumber", Nothing)
        _quatroID = DataHelper.TryGetValueFromReader(Of String)(reader, "QuatroID", Nothing)
        _transmissionType = DataHelper.TryGetValueFromReader(Of Byte)(reader, "TransmissionType", CByte(0))
        _vendorDistributionMethodID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "VendorDistributionMethodID", Long.MinValue)
        _ediMapping = DataHelper.TryGetValueFromReader(Of Int16)(reader, "EdiMapping", CShort(Short.MinValue))
        _ediMessageReferenceNo = DataHelper.TryGetValueFromReader(Of Int64)(reader, "EdiMessageReferenceNo", Long.MinValue)
        _ediItemTypeCode = DataHelper.TryGetValueFromReader(Of Byte)(reader, "EdiItemTypeCode", CByte(0))
        _ediAcknowledgementRequired = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EdiAcknowledgementRequired", CBool(False))
        _ediIncludePRI = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "EdiIncludePRI", CBool(False))
        ' Close runs only after all twenty fields are read. Pass False when the caller owns the
        ' reader and will call Read again for the next row.
        If closeAfterRead = True Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Uses the same keys as the reader constructor, but string fields fall back to String.Empty
    ''' instead of Nothing. With the same missing data, Description is therefore "" here but Nothing
    ''' from a reader, and the setters' Equals test treats those as different values.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _distributionType = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "DistributionType", Integer.MinValue)
        _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _xSLT_File = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "XSLT_File", String.Empty)
        _entityID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Long.MinValue)
        _sVendor_cd = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "sVendor_cd", Long.MinValue)
        _loginUserName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LoginUserName", String.Empty)
        _loginPassword = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "LoginPassword", String.Empty)
        _address = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Address", String.Empty)
        _port = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "Port", Integer.MinValue)
        _fileName = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FileName", String.Empty)
        _storeNumber5Digits = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber5Digits", String.Empty)
        _storeNumber = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "StoreNumber", String.Empty)
        _quatroID = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "QuatroID", String.Empty)
        _transmissionType = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "TransmissionType", CByte(0))
        _vendorDistributionMethodID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "VendorDistributionMethodID", Long.MinValue)
        _ediMapping = DataHelper.TryGetValueFromDictionary(Of Int16)(dictionary, "EdiMapping", CShort(Short.MinValue))
        _ediMessageReferenceNo = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "EdiMessageReferenceNo", Long.MinValue)
        _ediItemTypeCode = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "EdiItemTypeCode", CByte(0))
        _ediAcknowledgementRequired = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EdiAcknowledgementRequired", CBool(False))
        _ediIncludePRI = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "EdiIncludePRI", CBool(False))
    End Sub


    ''' <summary>
    ''' Copies through the property setters rather than the fields, so each value that differs from
    ''' the new instance's default raises OnPropertyChanged. For example, a source Port of 21 raises
    ''' Port, while a source TransmissionType of 0 raises nothing. The source must not be Nothing,
    ''' because its properties are read directly.
    ''' </summary>
    Public Sub New(ByVal source As VendorDistributionFormat)
        DistributionType = source.DistributionType
        Description = source.Description
        XSLT_File = source.XSLT_File
        EntityID = source.EntityID
        sVendor_cd = source.sVendor_cd
        LoginUserName = source.LoginUserName
        LoginPassword = source.LoginPassword
        Address = source.Address
        Port = source.Port
        FileName = source.FileName
        StoreNumber5Digits = source.StoreNumber5Digits
        StoreNumber = source.StoreNumber
        QuatroID = source.QuatroID
        TransmissionType = source.TransmissionType
        VendorDistributionMethodID = source.VendorDistributionMethodID
        EdiMapping = source.EdiMapping
        EdiMessageReferenceNo = source.EdiMessageReferenceNo
        EdiItemTypeCode = source.EdiItemTypeCode
        EdiAcknowledgementRequired = source.EdiAcknowledgementRequired
        EdiIncludePRI = source.EdiIncludePRI
    End Sub

    ''' <summary>
    ''' Name-to-value cache, built on the first read of Items and set back to Nothing by every
    ''' setter.
    ''' </summary>
    Private _items As Generic.Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore keeps XmlSerializer from writing this derived dictionary when the entity is
    ''' serialized to XML.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Values are boxed copies of the fields at build time, so writing into the returned
            ' dictionary changes no field. A later setter call discards the dictionary instead of
            ' updating it, so a caller holding the old reference keeps the old values.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)

                ' Keys are the property names, which are also the names PropertyInformation looks
                ' up and the names callers pass to GetPropertyValueAsString. Dictionary.Add throws
                ' ArgumentException on a repeated key, so each name must appear only once.
                _items.Add("DistributionType", _distributionType)
                _items.Add("Description", _description)
                _items.Add("XSLT_File", _xSLT_File)
                _items.Add("EntityID", _entityID)
                _items.Add("sVendor_cd", _sVendor_cd)
                _items.Add("LoginUserName", _loginUserName)
                _items.Add("LoginPassword", _loginPassword)
                _items.Add("Address", _address)
                _items.Add("Port", _port)
                _items.Add("FileName", _fileName)
                _items.Add("StoreNumber5Digits", _storeNumber5Digits)
                _items.Add("StoreNumber", _storeNumber)
                _items.Add("QuatroID", _quatroID)
                _items.Add("TransmissionType", _transmissionType)
                _items.Add("VendorDistributionMethodID", _vendorDistributionMethodID)
                _items.Add("EdiMapping", _ediMapping)
                _items.Add("EdiMessageReferenceNo", _ediMessageReferenceNo)
                _items.Add("EdiItemTypeCode", _ediItemTypeCode)
                _items.Add("EdiAcknowledgementRequired", _ediAcknowledgementRequired)
                _items.Add("EdiIncludePRI", _ediIncludePRI)

            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' A single shared instance for the whole type, created on first access to Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As VendorDistributionFormat
    Public Shared ReadOnly Property Empty() As VendorDistributionFormat
        Get
            ' Built through the setters with the markers: MinValue for the numeric identifiers,
            ' String.Empty for strings, 0 for bytes and False for booleans. Strings here are
            ' String.Empty, not Nothing as in a reader-built instance.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorDistributionFormat()
                With emptyInstance
                    .DistributionType = Integer.MinValue
                    .Description = String.Empty
                    .XSLT_File = String.Empty
                    .EntityID = Long.MinValue
                    .sVendor_cd = Long.MinValue
                    .LoginUserName = String.Empty
                    .LoginPassword = String.Empty
                    .Address = String.Empty
                    .Port = Integer.MinValue
                    .FileName = String.Empty
                    .StoreNumber5Digits = String.Empty
                    .StoreNumber = String.Empty
                    .QuatroID = String.Empty
                    .TransmissionType = CByte(0)
                    .VendorDistributionMethodID = Long.MinValue
                    .EdiMapping = Short.MinValue
                    .EdiMessageReferenceNo = Long.MinValue
                    .EdiItemTypeCode = CByte(0)
                    .EdiAcknowledgementRequired = False
                    .EdiIncludePRI = False
                End With
                ' Assigned only after every property is set. Every later call returns this same
                ' object, and its setters are public, so changing a property on it changes what
                ' all later callers of Empty receive.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Builds a new collection on each call by looking up each property by name through reflection,
    ''' in field declaration order. Type.GetProperty returns Nothing for a name that matches no
    ''' public property, so renaming a property without updating its string here adds Nothing to the
    ''' collection.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propCol As New PropertyInfoCollection
        Dim t As Type = GetType(VendorDistributionFormat)
        propCol.Add(t.GetProperty("DistributionType"))
        propCol.Add(t.GetProperty("Description"))
        propCol.Add(t.GetProperty("XSLT_File"))
        propCol.Add(t.GetProperty("EntityID"))
        propCol.Add(t.GetProperty("sVendor_cd"))
        propCol.Add(t.GetProperty("LoginUserName"))
        propCol.Add(t.GetProperty("LoginPassword"))
        propCol.Add(t.GetProperty("Address"))
        propCol.Add(t.GetProperty("Port"))
        propCol.Add(t.GetProperty("FileName"))
        propCol.Add(t.GetProperty("StoreNumber5Digits"))
        propCol.Add(t.GetProperty("StoreNumber"))
        propCol.Add(t.GetProperty("QuatroID"))
        propCol.Add(t.GetProperty("TransmissionType"))
        propCol.Add(t.GetProperty("VendorDistributionMethodID"))
        propCol.Add(t.GetProperty("EdiMapping"))
        propCol.Add(t.GetProperty("EdiMessageReferenceNo"))
        propCol.Add(t.GetProperty("EdiItemTypeCode"))
        propCol.Add(t.GetProperty("EdiAcknowledgementRequired"))
        propCol.Add(t.GetProperty("EdiIncludePRI"))
        Return propCol
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, because the reader constructor reads columns
    ''' named exactly like the properties.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class
