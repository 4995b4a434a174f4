''' <summary>
''' Holds one vendor row read during an import: ten string fields plus the bookkeeping an importer
''' needs, namely a record number, an imported flag and a field-count flag. The first read of
''' IsValid runs Validate. Validate checks the row for required fields and against fixed lists of
''' allowed relationships, types and ratings, records each problem in ValidationErrors, and fills an
''' empty vendor number from the vendor code. Field setters raise change notifications only on a
''' real change and discard the cached Items dictionary. A shared Empty instance and
''' reflection-based property lists serve callers that handle entities generically.
''' </summary>
<Serializable()> _
Public Class VendorImport
    Inherits Brinofen.Common.Domain.EntityBase
    Implements IImportable

#Region " IValidator "

    ''' <summary>
    ''' Allowed Relationship values, which Validate compares ignoring case under the current
    ''' culture, so "internal division" passes while "Internal" does not. The arrays are public and
    ''' shared, so changing an element changes what every instance accepts.
    ''' </summary>
    Public Shared RELATIONSHIPS() As String = {"3rd Party Organisation", "Internal Division", _
                                               "Associated Organisation"}
    ''' <summary>
    ''' Allowed VendorType values, checked the same way, so "Transfer (System)" must be matched
    ''' including the parenthesised part.
    ''' </summary>
    Public Shared TYPES() As String = {"Distributor", "Warehouse", "Manufacturer", "Supplier", _
                                        "Service", "Transfer (System)"}
    ''' <summary>
    ''' Allowed Rating values. An empty or missing rating is not checked against this list at all.
    ''' </summary>
    Public Shared RATINGS() As String = {"Preferred", "Accredited", "Acceptable", "Poor", _
                                          "Emergency Use Only", "Do Not Use"}

    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Translations() As System.Collections.Generic.Dictionary(Of String, String) Implements IImportable.Translations
        Get
            ' Each read returns a new empty dictionary and the setter discards its value, so no
            ' field-name translations are applied for vendor records.
            Return New System.Collections.Generic.Dictionary(Of String, String)
        End Get
        Set(ByVal value As System.Collections.Generic.Dictionary(Of String, String))

        End Set
    End Property

    ''' <summary>
    ''' No constructor here sets it. Its value appears in every validation message, so it must be
    ''' assigned before IsValid is first read.
    ''' </summary>
    Public Property RecordNumber() As Integer Implements IImportable.RecordNumber

    Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
        Get
            ' For code "V100" and name "Acme" this yields "VendorCode: V100 | VendorName: Acme "
            ' with a trailing space; a null field prints as empty.
            Dim sb As New System.Text.StringBuilder
            sb.Append(String.Format("VendorCode: {0} | ", VendorCode))
            sb.Append(String.Format("VendorName: {0} ", VendorName))
            Return sb.ToString
        End Get
    End Property

    Private _recordImported As Boolean = False
    ''' <summary>
    ''' Starts False and is only changed from outside this class.
    ''' </summary>
    Public Property RecordImported() As Boolean Implements IImportable.RecordImported
        Get
            Return _recordImported
        End Get
        Set(ByVal value As Boolean)
            _recordImported = value
        End Set
    End Property

    ''' <summary>
    ''' Starts True, so a record counts as having the right column count unless the importer sets
    ''' this to False before validation.
    ''' </summary>
    Private _fieldCountCorrect As Boolean = True
    Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
        Get
            Return _fieldCountCorrect
        End Get
        Set(ByVal value As Boolean)
            _fieldCountCorrect = value
        End Set
    End Property

    Private _hasBeenValidated As Boolean
    Private _isValid As Boolean
    Public ReadOnly Property IsValid() As Boolean Implements IValidatable.IsValid
        Get
            ' Validation runs only on the first read and the result is cached. No member here
            ' resets _hasBeenValidated, so edits made afterwards change neither IsValid nor the
            ' error list.
            If Not _hasBeenValidated Then
                Validate()
            End If
            Return _isValid
        End Get
    End Property

    ''' <summary>
    ''' Filled only by Validate. Because Validate runs once, each problem appears once instead of
    ''' being appended again on later reads of IsValid.
    ''' </summary>
    Private _validationErrors As New MxEventList
    Public ReadOnly Property ValidationErrors() As MxEventList Implements IValidatable.ValidationErrors
        Get
            Return _validationErrors
        End Get
    End Property

    Private _externalValidator As IValidator
    Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
        Get
            Return _externalValidator
        End Get
        Set(ByVal value As IValidator)
            _externalValidator = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base method and returns Nothing for every record.
    ''' </summary>
    Public Shadows Function GetEntityID() As System.Nullable(Of Long) Implements IImportable.GetEntityID
        Return Nothing
    End Function

    Private Sub Validate()
        ' Starts as valid, and each failed check below clears the flag and adds an error. The
        ' checks never stop early, so every problem in the row is reported together.
        _isValid = True

        ' Verify field count is correct
        If Not _fieldCountCorrect Then
            _isValid = False
            ' Messages take the form "Import Record #12: ..." using RecordNumber, so a record left
            ' at 0 reports as #0.
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Field count does not match header field count", RecordNumber)))
        End If

        ' Verify vendor code
        If String.IsNullOrEmpty(VendorCode) Then
            ' Null and empty codes both fail, but a code of only spaces passes because
            ' IsNullOrEmpty does not trim.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Code", RecordNumber)))
        End If

        ' Verify vendor name
        If String.IsNullOrEmpty(VendorName) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Vendor Name", RecordNumber)))
        End If

        ' Verify relationship name
        If Not String.IsNullOrEmpty(RelationShip) AndAlso Not RELATIONSHIPS.Any(Function(x) x.Equals(RelationShip, StringComparison.CurrentCultureIgnoreCase)) Then
            ' Reached only for a non-empty value missing from RELATIONSHIPS. The message quotes
            ' the rejected text as given, e.g. 'Partner'.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: '{1}' is not a valid Relationship", RecordNumber, RelationShip)))
        End If

        ' Verify vendor type
        If Not String.IsNullOrEmpty(VendorType) AndAlso Not TYPES.Any(Function(x) x.Equals(VendorType, StringComparison.CurrentCultureIgnoreCase)) Then
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: '{1}' is not a valid Vendor Type", RecordNumber, VendorType)))
        End If

        ' Verify rating
        If Not String.IsNullOrEmpty(Rating) AndAlso Not RATINGS.Any(Function(x) x.Equals(Rating, StringComparison.CurrentCultureIgnoreCase)) Then
            ' Matched the same way as relationship and type, so a value with extra spaces such as
            ' "Poor " fails because nothing is trimmed.
            _isValid = False
            _validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: '{1}' is not a valid Vendor Rating", RecordNumber, Rating)))
        End If

        ' Verify vendor number
        If String.IsNullOrEmpty(VendorNumber) Then
            ' Runs even when earlier checks failed, and it goes through the VendorNumber setter,
            ' so reading IsValid can raise a VendorNumber change notification and discard the
            ' Items cache. If VendorCode is also empty, VendorNumber receives that same empty or
            ' null value.
            VendorNumber = VendorCode
        End If

        ' Set last, after all checks, so IsValid serves the cached result only once a full pass
        ' has finished.
        _hasBeenValidated = True
    End Sub

#End Region

#Region " Properties "

    Public Overridable Property VendorCode() As String
        Get
            Return _vendorCode
        End Get
        Set(ByVal Value As String)
            ' The three clauses cover null to value, value to a different value, and value to
            ' null, so re-assigning an equal string changes nothing and raises no event. String
            ' comparison is ordinal and case-sensitive, so "v100" after "V100" counts as a change.
            If (_vendorCode Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorCode Is Nothing) Then
                _vendorCode = value
                ' Clearing the snapshot forces Items to be rebuilt with the new value on its next
                ' read, and every setter in this region does the same.
                _items = Nothing
                OnPropertyChanged("VendorCode")
            End If
        End Set
    End Property


    Public Overridable Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal Value As String)
            If (_vendorName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorName Is Nothing) Then
                _vendorName = value
                _items = Nothing
                OnPropertyChanged("VendorName")
            End If
        End Set
    End Property


    Public Overridable Property PhoneNumber() As String
        Get
            Return _phoneNumber
        End Get
        Set(ByVal Value As String)
            If (_phoneNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _phoneNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _phoneNumber Is Nothing) Then
                _phoneNumber = value
                _items = Nothing
                OnPropertyChanged("PhoneNumber")
            End If
        End Set
    End Property


    Public Overridable Property FaxNumber() As String
        Get
            Return _faxNumber
        End Get
        Set(ByVal Value As String)
            If (_faxNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _faxNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _faxNumber Is Nothing) Then
                _faxNumber = value
                _items = Nothing
                OnPropertyChanged("FaxNumber")
            End If
        End Set
    End Property


    Public Overridable Property ContactName() As String
        Get
            Return _contactName
        End Get
        Set(ByVal Value As String)
            If (_contactName Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _contactName.Equals(value)) OrElse (value Is Nothing AndAlso Not _contactName Is Nothing) Then
                _contactName = value
                _items = Nothing
                OnPropertyChanged("ContactName")
            End If
        End Set
    End Property


    Public Overridable Property OrdersEmail() As String
        Get
            Return _ordersEmail
        End Get
        Set(ByVal Value As String)
            If (_ordersEmail Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _ordersEmail.Equals(value)) OrElse (value Is Nothing AndAlso Not _ordersEmail Is Nothing) Then
                _ordersEmail = value
                _items = Nothing
                OnPropertyChanged("OrdersEmail")
            End If
        End Set
    End Property


    Public Overridable Property RelationShip() As String
        Get
            Return _relationShip
        End Get
        Set(ByVal Value As String)
            ' The stored text keeps the caller's casing; only Validate ignores case when matching
            ' it against RELATIONSHIPS.
            If (_relationShip Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _relationShip.Equals(value)) OrElse (value Is Nothing AndAlso Not _relationShip Is Nothing) Then
                _relationShip = value
                _items = Nothing
                OnPropertyChanged("RelationShip")
            End If
        End Set
    End Property


    Public Overridable Property VendorType() As String
        Get
            Return _vendorType
        End Get
        Set(ByVal Value As String)
            If (_vendorType Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _vendorType.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorType Is Nothing) Then
                _vendorType = value
                _items = Nothing
                OnPropertyChanged("VendorType")
            End If
        End Set
    End Property


    Public Overridable Property Rating() As String
        Get
            Return _rating
        End Get
        Set(ByVal Value As String)
            If (_rating Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _rating.Equals(value)) OrElse (value Is Nothing AndAlso Not _rating Is Nothing) Then
                _rating = value
                _items = Nothing
                OnPropertyChanged("Rating")
            End If
        End Set
    End Property


    Public Overridable Property VendorNumber() As String
        Get
            Return _vendorNumber
        End Get
        Set(ByVal Value As String)
            ' Validate also assigns through here when the number is empty, copying VendorCode.
            If (_vendorNumber Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso Not _vendorNumber.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorNumber Is Nothing) Then
                _vendorNumber = value
                _items = Nothing
                OnPropertyChanged("VendorNumber")
            End If
        End Set
    End Property


#End Region

#Region "Private instance fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _phoneNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _faxNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _contactName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _ordersEmail As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _relationShip As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _rating As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorNumber As String
#End Region

#Region "Constructors"

    Public Sub New()

    End Sub

    Public Sub New( _
            ByVal vendorCode As String, _
            ByVal vendorName As String, _
            ByVal phoneNumber As String, _
            ByVal faxNumber As String, _
            ByVal contactName As String, _
            ByVal ordersEmail As String, _
            ByVal relationShip As String, _
            ByVal vendorType As String, _
            ByVal rating As String, _
            ByVal vendorNumber As String)

        ' Writes fields directly, so unlike the copy constructor it fires no change notifications
        ' and leaves Items unbuilt.
        _vendorCode = vendorCode
        _vendorName = vendorName
        _phoneNumber = phoneNumber
        _faxNumber = faxNumber
        _contactName = contactName
        _ordersEmail = ordersEmail
        _relationShip = relationShip
        _vendorType = vendorType
        _rating = rating
        _vendorNumber = vendorNumber
    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Get values from the dictionary.
        _vendorCode = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorCode", String.Empty)
        _vendorName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorName", String.Empty)
        _phoneNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "PhoneNumber", String.Empty)
        _faxNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "FaxNumber", String.Empty)
        _contactName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ContactName", String.Empty)
        _ordersEmail = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OrdersEmail", String.Empty)
        _relationShip = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RelationShip", String.Empty)
        _vendorType = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorType", String.Empty)
        _rating = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Rating", String.Empty)
        _vendorNumber = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "VendorNumber", String.Empty)
    End Sub

    Public Sub New(ByVal source As VendorImport)
        ' Copies only the ten data fields through their setters, so each non-null value raises a
        ' change notification on the new object, while RecordNumber, the import flags and any
        ' validation state start fresh. A null source throws at this first read.
        VendorCode = source.VendorCode
        VendorName = source.VendorName
        PhoneNumber = source.PhoneNumber
        FaxNumber = source.FaxNumber
        ContactName = source.ContactName
        OrdersEmail = source.OrdersEmail
        RelationShip = source.RelationShip
        VendorType = source.VendorType
        Rating = source.Rating
        VendorNumber = source.VendorNumber
    End Sub

#End Region

#Region "Properties"

    Private _items As Generic.Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built from the current fields on first read and reused until a setter clears _items.
            ' Keys match the property names, in the same order as PropertyInformation.
            If _items Is Nothing Then
                _items = New Generic.Dictionary(Of String, Object)
                _items.Add("VendorCode", _vendorCode)
                _items.Add("VendorName", _vendorName)
                _items.Add("PhoneNumber", _phoneNumber)
                _items.Add("FaxNumber", _faxNumber)
                _items.Add("ContactName", _contactName)
                _items.Add("OrdersEmail", _ordersEmail)
                _items.Add("RelationShip", _relationShip)
                _items.Add("VendorType", _vendorType)
                _items.Add("Rating", _rating)
                _items.Add("VendorNumber", _vendorNumber)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "Empty Instance"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorImport
    Public Shared ReadOnly Property [Empty]() As VendorImport
        Get
            ' Created on first read and shared by every caller, so a change made to it is seen by
            ' all later readers of Empty.
            If _empty Is Nothing Then
                Dim emptyInstance As New VendorImport
                With emptyInstance
                    .VendorCode = String.Empty
                    .VendorName = String.Empty
                    .PhoneNumber = String.Empty
                    .FaxNumber = String.Empty
                    .ContactName = String.Empty
                    .OrdersEmail = String.Empty
                    .RelationShip = String.Empty
                    .VendorType = String.Empty
                    .Rating = String.Empty
                    .VendorNumber = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region "Utility Methods"

    Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        ' Lists the ten data properties in declaration order, leaving out the import bookkeeping
        ' properties, and builds a new collection on each call.
        Dim pic As New RENVATEC.Utilities.PropertyInfoCollection
        Dim t As Type = GetType(VendorImport)
        pic.Add(t.GetProperty("VendorCode"))
        pic.Add(t.GetProperty("VendorName"))
        pic.Add(t.GetProperty("PhoneNumber"))
        pic.Add(t.GetProperty("FaxNumber"))
        pic.Add(t.GetProperty("ContactName"))
        pic.Add(t.GetProperty("OrdersEmail"))
        pic.Add(t.GetProperty("RelationShip"))
        pic.Add(t.GetProperty("VendorType"))
        pic.Add(t.GetProperty("Rating"))
        pic.Add(t.GetProperty("VendorNumber"))
        Return pic
    End Function

    ''' <summary>
    ''' Returns the same set as PropertyInformation, so readers and writers see identical property
    ''' lists.
    ''' </summary>
    Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region


End Class
