' Defines two record types that are loaded from database rows or from name/value dictionaries,
' built on the MxBusinessObject base, along with typed lists and one keyed collection for them.
' Every property setter clears a cached name-to-value dictionary, and the overridden Items
' property rebuilds that dictionary from the fields the next time it is read, so Items reflects
' the latest assignment made through a property. The list types step a data reader through its
' rows and hand each row to the record's reader constructor with closing turned off. They close
' the reader themselves once the rows run out. Each record type also has a shared Empty instance,
' created on first use, whose ID is Int64.MinValue and whose strings are empty. AccountsLinkList
' can be turned back into a data reader through the ordered PropertyInfo list that
' AccountsLink.PropertyInformation returns.
Imports System
Imports System.Reflection
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#Region "Account mapping"

''' <summary>
''' Holds one Int64 ID and 23 string settings. Adding or renaming a value means touching seven
''' places that must agree by name: the field, the property with its cache reset, the reader
''' constructor, the dictionary constructor, the copy constructor, Items and Empty, plus
''' PropertyInformation.
''' </summary>
<Serializable()> _
Public Class AccountsLink
    Inherits MxBusinessObject

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields from debugger windows so only the
    ''' properties appear there. The ID uses Int64.MinValue as its placeholder value in Empty and as
    ''' the third argument of both loading constructors.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountsLinkID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _linkType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _financialInstitution As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _userID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _descriptionType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bSBNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankAccountNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _indicatorType As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionCode As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _bankAccountTitle As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _lodgementReference As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _traceReference As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _remitterName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _directDebitSystem As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aCH_ImmedDest As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aCH_ImmedDestName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aCH_ImmedOrig As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aCH_CompanyID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aCH_ODFI As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _aCH_PGPKeyID As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _accountCodeSufix As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportName As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _exportTitle As String


    Public Property AccountsLinkID() As Int64
        Get
            Return _accountsLinkID
        End Get
        Set(ByVal value As Int64)
            _accountsLinkID = value
            ' Dropping the cached Items dictionary forces it to be rebuilt from the current fields
            ' on the next read. Every setter in the class repeats this step, and a setter that
            ' skipped it would leave Items reporting the old value.
            _items = Nothing
        End Set
    End Property

    Public Property LinkType() As String
        Get
            Return _linkType
        End Get
        Set(ByVal value As String)
            _linkType = value
            _items = Nothing
        End Set
    End Property

    Public Property FinancialInstitution() As String
        Get
            Return _financialInstitution
        End Get
        Set(ByVal value As String)
            _financialInstitution = value
            _items = Nothing
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(ByVal value As String)
            _userName = value
            _items = Nothing
        End Set
    End Property

    Public Property UserID() As String
        Get
            Return _userID
        End Get
        Set(ByVal value As String)
            _userID = value
            _items = Nothing
        End Set
    End Property

    Public Property DescriptionType() As String
        Get
            Return _descriptionType
        End Get
        Set(ByVal value As String)
            _descriptionType = value
            _items = Nothing
        End Set
    End Property

    Public Property BSBNumber() As String
        Get
            Return _bSBNumber
        End Get
        Set(ByVal value As String)
            _bSBNumber = value
            _items = Nothing
        End Set
    End Property

    Public Property BankAccountNumber() As String
        Get
            Return _bankAccountNumber
        End Get
        Set(ByVal value As String)
            _bankAccountNumber = value
            _items = Nothing
        End Set
    End Property

    Public Property IndicatorType() As String
        Get
            Return _indicatorType
        End Get
        Set(ByVal value As String)
            _indicatorType = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionCode() As String
        Get
            Return _transactionCode
        End Get
        Set(ByVal value As String)
            _transactionCode = value
            _items = Nothing
        End Set
    End Property

    Public Property BankAccountTitle() As String
        Get
            Return _bankAccountTitle
        End Get
        Set(ByVal value As String)
            _bankAccountTitle = value
            _items = Nothing
        End Set
    End Property

    Public Property LodgementReference() As String
        Get
            Return _lodgementReference
        End Get
        Set(ByVal value As String)
            _lodgementReference = value
            _items = Nothing
        End Set
    End Property

    Public Property TraceReference() As String
        Get
            Return _traceReference
        End Get
        Set(ByVal value As String)
            _traceReference = value
            _items = Nothing
        End Set
    End Property

    Public Property RemitterName() As String
        Get
            Return _remitterName
        End Get
        Set(ByVal value As String)
            _remitterName = value
            _items = Nothing
        End Set
    End Property

    Public Property DirectDebitSystem() As String
        Get
            Return _directDebitSystem
        End Get
        Set(ByVal value As String)
            _directDebitSystem = value
            _items = Nothing
        End Set
    End Property

    Public Property ACH_ImmedDest() As String
        Get
            Return _aCH_ImmedDest
        End Get
        Set(ByVal value As String)
            _aCH_ImmedDest = value
            _items = Nothing
        End Set
    End Property

    Public Property ACH_ImmedDestName() As String
        Get
            Return _aCH_ImmedDestName
        End Get
        Set(ByVal value As String)
            _aCH_ImmedDestName = value
            _items = Nothing
        End Set
    End Property

    Public Property ACH_ImmedOrig() As String
        Get
            Return _aCH_ImmedOrig
        End Get
        Set(ByVal value As String)
            _aCH_ImmedOrig = value
            _items = Nothing
        End Set
    End Property

    Public Property ACH_CompanyID() As String
        Get
            Return _aCH_CompanyID
        End Get
        Set(ByVal value As String)
            _aCH_CompanyID = value
            _items = Nothing
        End Set
    End Property

    Public Property ACH_ODFI() As String
        Get
            Return _aCH_ODFI
        End Get
        Set(ByVal value As String)
            _aCH_ODFI = value
            _items = Nothing
        End Set
    End Property

    Public Property ACH_PGPKeyID() As String
        Get
            Return _aCH_PGPKeyID
        End Get
        Set(ByVal value As String)
            _aCH_PGPKeyID = value
            _items = Nothing
        End Set
    End Property

    Public Property AccountCodeSufix() As String
        Get
            Return _accountCodeSufix
        End Get
        Set(ByVal value As String)
            _accountCodeSufix = value
            _items = Nothing
        End Set
    End Property

    Public Property ExportName() As String
        Get
            Return _exportName
        End Get
        Set(ByVal value As String)
            _exportName = value
            _items = Nothing
        End Set
    End Property

    Public Property ExportTitle() As String
        Get
            Return _exportTitle
        End Get
        Set(ByVal value As String)
            _exportTitle = value
            _items = Nothing
        End Set
    End Property


    ''' <summary>
    ''' Leaves every field at its type default, so the ID is 0 and every string is Nothing. This
    ''' differs from Empty, which uses Int64.MinValue and String.Empty.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Assigns the fields directly by position, bypassing the setters. Because 23 of the parameters
    ''' are Strings, swapping two arguments at a call site still compiles and silently stores values
    ''' in the wrong fields.
    ''' </summary>
    Public Sub New(ByVal accountsLinkID As Int64, ByVal linkType As String, ByVal financialInstitution As String, ByVal userName As String, ByVal userID As String, ByVal descriptionType As String, ByVal bSBNumber As String, ByVal bankAccountNumber As String, ByVal indicatorType As String, ByVal transactionCode As String, ByVal bankAccountTitle As String, ByVal lodgementReference As String, ByVal traceReference As String, ByVal remitterName As String, ByVal directDebitSystem As String, ByVal aCH_ImmedDest As String, ByVal aCH_ImmedDestName As String, ByVal aCH_ImmedOrig As String, ByVal aCH_CompanyID As String, ByVal aCH_ODFI As String, ByVal aCH_PGPKeyID As String, ByVal accountCodeSufix As String, ByVal exportName As String, ByVal exportTitle As String)
        _accountsLinkID = accountsLinkID
        _linkType = linkType
        _financialInstitution = financialInstitution
        _userName = userName
        _userID = userID
        _descriptionType = descriptionType
        _bSBNumber = bSBNumber
        _bankAccountNumber = bankAccountNumber
        _indicatorType = indicatorType
        _transactionCode = transactionCode
        _bankAccountTitle = bankAccountTitle
        _lodgementReference = lodgementReference
        _traceReference = traceReference
        _remitterName = remitterName
        _directDebitSystem = directDebitSystem
        _aCH_ImmedDest = aCH_ImmedDest
        _aCH_ImmedDestName = aCH_ImmedDestName
        _aCH_ImmedOrig = aCH_ImmedOrig
        _aCH_CompanyID = aCH_CompanyID
        _aCH_ODFI = aCH_ODFI
        _aCH_PGPKeyID = aCH_PGPKeyID
        _accountCodeSufix = accountCodeSufix
        _exportName = exportName
        _exportTitle = exportTitle

    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read itself, so the caller must
    ''' advance the reader onto a row first. With closeAfterRead left at True, one row is read and
    ''' the reader is then closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each column is looked up by name with a third argument of the field's type:
        ' Int64.MinValue for the ID and a Nothing String for every text column.
        _accountsLinkID = MxDataUtility.TryGetValueFromReader(reader, "AccountsLinkID", Int64.MinValue)
        ' DirectCast gives the Nothing argument the String type, which a bare Nothing would not
        ' carry when the helper call is resolved.
        _linkType = MxDataUtility.TryGetValueFromReader(reader, "LinkType", DirectCast(Nothing, String))
        _financialInstitution = MxDataUtility.TryGetValueFromReader(reader, "FinancialInstitution", DirectCast(Nothing, String))
        _userName = MxDataUtility.TryGetValueFromReader(reader, "UserName", DirectCast(Nothing, String))
        _userID = MxDataUtility.TryGetValueFromReader(reader, "UserID", DirectCast(Nothing, String))
        _descriptionType = MxDataUtility.TryGetValueFromReader(reader, "DescriptionType", DirectCast(Nothing, String))
        _bSBNumber = MxDataUtility.TryGetValueFromReader(reader, "BSBNumber", DirectCast(Nothing, String))
        _bankAccountNumber = MxDataUtility.TryGetValueFromReader(reader, "BankAccountNumber", DirectCast(Nothing, String))
        _indicatorType = MxDataUtility.TryGetValueFromReader(reader, "IndicatorType", DirectCast(Nothing, String))
        _transactionCode = MxDataUtility.TryGetValueFromReader(reader, "TransactionCode", DirectCast(Nothing, String))
        _bankAccountTitle = MxDataUtility.TryGetValueFromReader(reader, "BankAccountTitle", DirectCast(Nothing, String))
        _lodgementReference = MxDataUtility.TryGetValueFromReader(reader, "LodgementReference", DirectCast(Nothing, String))
        _traceReference = MxDataUtility.TryGetValueFromReader(reader, "TraceReference", DirectCast(Nothing, String))
        _remitterName = MxDataUtility.TryGetValueFromReader(reader, "RemitterName", DirectCast(Nothing, String))
        _directDebitSystem = MxDataUtility.TryGetValueFromReader(reader, "DirectDebitSystem", DirectCast(Nothing, String))
        _aCH_ImmedDest = MxDataUtility.TryGetValueFromReader(reader, "ACH_ImmedDest", DirectCast(Nothing, String))
        _aCH_ImmedDestName = MxDataUtility.TryGetValueFromReader(reader, "ACH_ImmedDestName", DirectCast(Nothing, String))
        _aCH_ImmedOrig = MxDataUtility.TryGetValueFromReader(reader, "ACH_ImmedOrig", DirectCast(Nothing, String))
        _aCH_CompanyID = MxDataUtility.TryGetValueFromReader(reader, "ACH_CompanyID", DirectCast(Nothing, String))
        _aCH_ODFI = MxDataUtility.TryGetValueFromReader(reader, "ACH_ODFI", DirectCast(Nothing, String))
        _aCH_PGPKeyID = MxDataUtility.TryGetValueFromReader(reader, "ACH_PGPKeyID", DirectCast(Nothing, String))
        _accountCodeSufix = MxDataUtility.TryGetValueFromReader(reader, "AccountCodeSufix", DirectCast(Nothing, String))
        _exportName = MxDataUtility.TryGetValueFromReader(reader, "ExportName", DirectCast(Nothing, String))
        _exportTitle = MxDataUtility.TryGetValueFromReader(reader, "ExportTitle", DirectCast(Nothing, String))
        ' Closing here ends the reader for any later rows, so code looping over a multi-row result
        ' passes False, as AccountsLinkList does.
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Passes String.Empty as the third argument for text values, whereas the reader constructor
    ''' passes a Nothing String. The two loading paths can therefore leave different string values
    ''' for the same missing data.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _accountsLinkID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountsLinkID", Int64.MinValue)
        _linkType = MxDataUtility.TryGetValueFromDictionary(dictionary, "LinkType", String.Empty)
        _financialInstitution = MxDataUtility.TryGetValueFromDictionary(dictionary, "FinancialInstitution", String.Empty)
        _userName = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserName", String.Empty)
        _userID = MxDataUtility.TryGetValueFromDictionary(dictionary, "UserID", String.Empty)
        _descriptionType = MxDataUtility.TryGetValueFromDictionary(dictionary, "DescriptionType", String.Empty)
        _bSBNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "BSBNumber", String.Empty)
        _bankAccountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankAccountNumber", String.Empty)
        _indicatorType = MxDataUtility.TryGetValueFromDictionary(dictionary, "IndicatorType", String.Empty)
        _transactionCode = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionCode", String.Empty)
        _bankAccountTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "BankAccountTitle", String.Empty)
        _lodgementReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "LodgementReference", String.Empty)
        _traceReference = MxDataUtility.TryGetValueFromDictionary(dictionary, "TraceReference", String.Empty)
        _remitterName = MxDataUtility.TryGetValueFromDictionary(dictionary, "RemitterName", String.Empty)
        _directDebitSystem = MxDataUtility.TryGetValueFromDictionary(dictionary, "DirectDebitSystem", String.Empty)
        _aCH_ImmedDest = MxDataUtility.TryGetValueFromDictionary(dictionary, "ACH_ImmedDest", String.Empty)
        _aCH_ImmedDestName = MxDataUtility.TryGetValueFromDictionary(dictionary, "ACH_ImmedDestName", String.Empty)
        _aCH_ImmedOrig = MxDataUtility.TryGetValueFromDictionary(dictionary, "ACH_ImmedOrig", String.Empty)
        _aCH_CompanyID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ACH_CompanyID", String.Empty)
        _aCH_ODFI = MxDataUtility.TryGetValueFromDictionary(dictionary, "ACH_ODFI", String.Empty)
        _aCH_PGPKeyID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ACH_PGPKeyID", String.Empty)
        _accountCodeSufix = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountCodeSufix", String.Empty)
        _exportName = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExportName", String.Empty)
        _exportTitle = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExportTitle", String.Empty)
    End Sub

    ''' <summary>
    ''' Copies through the public setters rather than the fields, so each assignment also clears
    ''' this object's _items, and its Items dictionary is later built from its own fields. Strings
    ''' are shared by reference, which is harmless because .NET strings are immutable. A Nothing
    ''' source throws a NullReferenceException on the first line.
    ''' </summary>
    Public Sub New(ByVal source As AccountsLink)
        Me.AccountsLinkID = source.AccountsLinkID
        Me.LinkType = source.LinkType
        Me.FinancialInstitution = source.FinancialInstitution
        Me.UserName = source.UserName
        Me.UserID = source.UserID
        Me.DescriptionType = source.DescriptionType
        Me.BSBNumber = source.BSBNumber
        Me.BankAccountNumber = source.BankAccountNumber
        Me.IndicatorType = source.IndicatorType
        Me.TransactionCode = source.TransactionCode
        Me.BankAccountTitle = source.BankAccountTitle
        Me.LodgementReference = source.LodgementReference
        Me.TraceReference = source.TraceReference
        Me.RemitterName = source.RemitterName
        Me.DirectDebitSystem = source.DirectDebitSystem
        Me.ACH_ImmedDest = source.ACH_ImmedDest
        Me.ACH_ImmedDestName = source.ACH_ImmedDestName
        Me.ACH_ImmedOrig = source.ACH_ImmedOrig
        Me.ACH_CompanyID = source.ACH_CompanyID
        Me.ACH_ODFI = source.ACH_ODFI
        Me.ACH_PGPKeyID = source.ACH_PGPKeyID
        Me.AccountCodeSufix = source.AccountCodeSufix
        Me.ExportName = source.ExportName
        Me.ExportTitle = source.ExportTitle
    End Sub


    ''' <summary>
    ''' Cache filled by Items. Nothing means that it has not been built yet or that a setter has
    ''' changed a field since it was last built.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ''' <summary>
    ''' XmlIgnore stops XmlSerializer from writing this computed property. The stored values are
    ''' already reached through the public properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once and reused until a setter clears it. The entries are copies of the field
            ' values, with the ID boxed as Int64, so changing an entry does not change the field.
            ' Callers all receive the same dictionary instance, so an entry a caller adds or
            ' removes stays visible to later callers until a setter resets the cache.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                ' The keys equal the property names and follow the same order as
                ' PropertyInformation. Dictionary.Add throws on a duplicate key, so each name may
                ' appear only once.
                _items.Add("AccountsLinkID", _accountsLinkID)
                _items.Add("LinkType", _linkType)
                _items.Add("FinancialInstitution", _financialInstitution)
                _items.Add("UserName", _userName)
                _items.Add("UserID", _userID)
                _items.Add("DescriptionType", _descriptionType)
                _items.Add("BSBNumber", _bSBNumber)
                _items.Add("BankAccountNumber", _bankAccountNumber)
                _items.Add("IndicatorType", _indicatorType)
                _items.Add("TransactionCode", _transactionCode)
                _items.Add("BankAccountTitle", _bankAccountTitle)
                _items.Add("LodgementReference", _lodgementReference)
                _items.Add("TraceReference", _traceReference)
                _items.Add("RemitterName", _remitterName)
                _items.Add("DirectDebitSystem", _directDebitSystem)
                _items.Add("ACH_ImmedDest", _aCH_ImmedDest)
                _items.Add("ACH_ImmedDestName", _aCH_ImmedDestName)
                _items.Add("ACH_ImmedOrig", _aCH_ImmedOrig)
                _items.Add("ACH_CompanyID", _aCH_CompanyID)
                _items.Add("ACH_ODFI", _aCH_ODFI)
                _items.Add("ACH_PGPKeyID", _aCH_PGPKeyID)
                _items.Add("AccountCodeSufix", _accountCodeSufix)
                _items.Add("ExportName", _exportName)
                _items.Add("ExportTitle", _exportTitle)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' Backing store for Empty. It stays Nothing until the first read of Empty and holds the same
    ''' instance after that.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As AccountsLink
    ''' <summary>
    ''' Returns the same object on every call after the first, so every caller shares one instance,
    ''' and a property changed on it is seen by every later user of Empty. For example,
    ''' Empty.AccountsLinkID is Int64.MinValue, so a record whose ID equals Int64.MinValue matches
    ''' the placeholder's ID.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Empty() As AccountsLink
        Get
            If (_empty Is Nothing) Then
                ' The instance is filled in a local variable and stored in _empty only after every
                ' property is set, so _empty is never assigned a partly filled object.
                Dim emptyInstance As New AccountsLink
                With emptyInstance
                    .AccountsLinkID = Int64.MinValue
                    .LinkType = String.Empty
                    .FinancialInstitution = String.Empty
                    .UserName = String.Empty
                    .UserID = String.Empty
                    .DescriptionType = String.Empty
                    .BSBNumber = String.Empty
                    .BankAccountNumber = String.Empty
                    .IndicatorType = String.Empty
                    .TransactionCode = String.Empty
                    .BankAccountTitle = String.Empty
                    .LodgementReference = String.Empty
                    .TraceReference = String.Empty
                    .RemitterName = String.Empty
                    .DirectDebitSystem = String.Empty
                    .ACH_ImmedDest = String.Empty
                    .ACH_ImmedDestName = String.Empty
                    .ACH_ImmedOrig = String.Empty
                    .ACH_CompanyID = String.Empty
                    .ACH_ODFI = String.Empty
                    .ACH_PGPKeyID = String.Empty
                    .AccountCodeSufix = String.Empty
                    .ExportName = String.Empty
                    .ExportTitle = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new list on each call with the PropertyInfo of each of the 24 properties, in the
    ''' same order as the Items keys. Type.GetProperty returns Nothing for a name that does not
    ''' exist, so renaming a property without updating its string here passes Nothing to Add.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim list As New PropertyInfoCollection
        Dim t As Type = GetType(AccountsLink)
        list.Add(t.GetProperty("AccountsLinkID"))
        list.Add(t.GetProperty("LinkType"))
        list.Add(t.GetProperty("FinancialInstitution"))
        list.Add(t.GetProperty("UserName"))
        list.Add(t.GetProperty("UserID"))
        list.Add(t.GetProperty("DescriptionType"))
        list.Add(t.GetProperty("BSBNumber"))
        list.Add(t.GetProperty("BankAccountNumber"))
        list.Add(t.GetProperty("IndicatorType"))
        list.Add(t.GetProperty("TransactionCode"))
        list.Add(t.GetProperty("BankAccountTitle"))
        list.Add(t.GetProperty("LodgementReference"))
        list.Add(t.GetProperty("TraceReference"))
        list.Add(t.GetProperty("RemitterName"))
        list.Add(t.GetProperty("DirectDebitSystem"))
        list.Add(t.GetProperty("ACH_ImmedDest"))
        list.Add(t.GetProperty("ACH_ImmedDestName"))
        list.Add(t.GetProperty("ACH_ImmedOrig"))
        list.Add(t.GetProperty("ACH_CompanyID"))
        list.Add(t.GetProperty("ACH_ODFI"))
        list.Add(t.GetProperty("ACH_PGPKeyID"))
        list.Add(t.GetProperty("AccountCodeSufix"))
        list.Add(t.GetProperty("ExportName"))
        list.Add(t.GetProperty("ExportTitle"))
        Return list
    End Function

End Class

''' <summary>
''' List of AccountsLink records filled from a multi-row reader. It can be copied into a base-type
''' list or exposed again as a data reader.
''' </summary>
<Serializable()> _
Public Class AccountsLinkList
    Inherits List(Of AccountsLink)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Calls Read until it returns False and builds one record per row, with closing turned off so
    ''' the reader stays open for the next Read. It then closes the reader itself. For example,
    ''' three rows give three records and then a closed reader. An empty result runs no iterations,
    ''' so the list is empty and the reader is still closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While (reader.Read)
            Add(New AccountsLink(reader, False))
        Loop
        If (Not reader.IsClosed) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' ToArray copies the references into an AccountsLink array, which array covariance lets the
    ''' List(Of MxBusinessObject) constructor accept. The returned list is a separate list, but its
    ''' elements are the same objects as this list's, so editing a record through either list edits
    ''' both.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

    ''' <summary>
    ''' Passes this list itself, not a copy, together with a freshly built PropertyInformation list
    ''' to the MxBusinessObjectDataReader constructor.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of AccountsLink)
        Return New MxBusinessObjectDataReader(Of AccountsLink)(Me, AccountsLink.PropertyInformation)
    End Function
End Class
#End Region

#Region "Account system"

''' <summary>
''' Two-value record holding an ID and a name, with the same setter-clears-cache pattern as
''' AccountsLink. Its fields have no DebuggerBrowsable attribute, and it has no copy constructor or
''' PropertyInformation, so it has no CreateReader counterpart.
''' </summary>
<Serializable()> _
Public Class AccountSystem
    Inherits MxBusinessObject


    Private _accSystemID As Int64
    Private _accSystem As String

    Public Property AccSystemID() As Int64
        Get
            Return _accSystemID
        End Get
        Set(ByVal value As Int64)
            _accSystemID = value
            ' Clears the Items cache for the same reason as in AccountsLink. The other setter does
            ' the same.
            _items = Nothing
        End Set
    End Property

    Public Property AccSystem() As String
        Get
            Return _accSystem
        End Get
        Set(ByVal value As String)
            _accSystem = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Leaves the ID at 0 and the name at Nothing, not the Int64.MinValue and String.Empty that
    ''' Empty uses.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal accSystemID As Int64, ByVal accSystem As String)
        _accSystemID = accSystemID
        _accSystem = accSystem
    End Sub

    ''' <summary>
    ''' Same contract as the AccountsLink reader constructor: it reads the current row without
    ''' calling Read, and it closes the reader unless closeAfterRead is False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _accSystemID = MxDataUtility.TryGetValueFromReader(reader, "AccSystemID", Int64.MinValue)
        _accSystem = MxDataUtility.TryGetValueFromReader(reader, "AccSystem", DirectCast(Nothing, String))
        If (closeAfterRead) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' As in AccountsLink, the text fallback here is String.Empty, while the reader constructor
    ''' passes a Nothing String.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _accSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccSystemID", Int64.MinValue)
        _accSystem = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccSystem", String.Empty)
    End Sub


    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Snapshot of the two field values under keys that match the property names. The
            ' snapshot is rebuilt only after a setter has cleared _items.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AccSystemID", _accSystemID)
                _items.Add("AccSystem", _accSystem)
            End If
            Return _items
        End Get
    End Property

    Private Shared _empty As AccountSystem
    ''' <summary>
    ''' Shared placeholder created on first access, with the ID set to Int64.MinValue and the name
    ''' set to String.Empty. The same instance is returned to all callers afterward.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Empty() As AccountSystem
        Get
            If (_empty Is Nothing) Then
                Dim emptyInstance As New AccountSystem
                With emptyInstance
                    .AccSystemID = Int64.MinValue
                    .AccSystem = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
End Class

''' <summary>
''' Ordered list of AccountSystem records. Duplicate IDs are allowed here, unlike in
''' AccountSystemCollection.
''' </summary>
<Serializable()> _
Public Class AccountSystemList
    Inherits List(Of AccountSystem)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Reads every row into a record with closing turned off, then closes the reader. An empty
    ''' result leaves the list empty and the reader closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While (reader.Read)
            Add(New AccountSystem(reader, False))
        Loop
        If (Not reader.IsClosed) Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Produces a new list whose elements are the same AccountSystem objects as this list's, upcast
    ''' to MxBusinessObject.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray)
    End Function

End Class

''' <summary>
''' Keyed by AccSystemID. With an Int64 key, Item(5) passes an Integer, so it selects the position
''' overload, while Item(5L) looks up by ID. Passing an Integer therefore finds the sixth item, not
''' the item whose ID is 5.
''' </summary>
<Serializable()> _
Public Class AccountSystemCollection
    Inherits KeyedCollection(Of Int64, AccountSystem)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' KeyedCollection reads the key when an item is added. Changing AccSystemID on an item already
    ''' in the collection does not move it to the new key. Adding a second item with an ID already
    ''' present throws an ArgumentException.
    ''' </summary>
    Protected Overrides Function GetKeyForItem(ByVal item As AccountSystem) As Int64
        Return item.AccSystemID
    End Function

    ''' <summary>
    ''' Adds rows in reader order. A row whose AccSystemID is already in the collection makes Add
    ''' throw, and because the Close call follows the loop, the reader is then left open. An empty
    ''' result leaves the collection empty and the reader closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Do While (reader.Read)
            Add(New AccountSystem(reader, False))
        Loop
        If (Not reader.IsClosed) Then
            reader.Close()
        End If
    End Sub
End Class

#End Region
