' Carries one audit entry tied to a cash deposit: two audit keys, the name of a field, its old and
' new text and a deposit transaction key. Entries are built from the current row of a data reader,
' from a dictionary, or from explicit values. Each property setter stores a value only when it
' differs, clears the cached Items dictionary and raises OnPropertyChanged, so Items is rebuilt
' from the fields the next time it is read. The companion list fills itself by reading rows until
' the reader is exhausted, and can turn back into a reader over the properties named by
' PropertyInformation.
Imports Brinofen.Common.Core
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization
Imports System.Data

<Serializable()> _
Public Class AuditItemCashDeposit
    Inherits EntityBase

#Region " Class Member Declarations "
    ''' <summary>
    ''' Backing fields for the seven persisted values; constructors write them directly, while later
    ''' changes go through the property setters so the Items cache is invalidated.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _auditCashDepositID, _auditID As Int64
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _auditDetails, _auditField, _oldValue, _newValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _transactionCashDepositID As Int64
    ''' <summary>
    ''' Lazily built name-to-value snapshot for Items; Nothing means it must be rebuilt, and every
    ''' setter that changes a value resets it to Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Shared metadata for the seven fields, each name given twice alongside its CLR type, in the
    ''' same order the fields are declared and added to Items.
    ''' </summary>
    Private Shared _fieldInfo() As FieldInformation = {New FieldInformation("AuditCashDepositID", "AuditCashDepositID", GetType(Int64)), _
        New FieldInformation("AuditID", "AuditID", GetType(Int64)), _
        New FieldInformation("AuditDetails", "AuditDetails", GetType(String)), _
        New FieldInformation("AuditField", "AuditField", GetType(String)), _
        New FieldInformation("OldValue", "OldValue", GetType(String)), _
        New FieldInformation("NewValue", "NewValue", GetType(String)), _
        New FieldInformation("TransactionCashDepositID", "TransactionCashDepositID", GetType(Int64))}
#End Region

#Region " Constructors "
#Region " Constructors:  Default "
    Public Sub New()
    End Sub
#End Region

#Region " Constructors:  Hydrating "
    ''' <summary>
    ''' Assigns the fields directly rather than through the setters, so no change notification is
    ''' raised and _items stays Nothing until Items is first read.
    ''' </summary>
    Public Sub New(ByVal auditCashDepositID As Int64, ByVal auditID As Int64, ByVal auditDetails As String, ByVal auditField As String, ByVal oldValue As String, ByVal newValue As String, ByVal transactionCashDepositID As Int64)
        _auditCashDepositID = auditCashDepositID
        _auditID = auditID
        _auditDetails = auditDetails
        _auditField = auditField
        _oldValue = oldValue
        _newValue = newValue
        _transactionCashDepositID = transactionCashDepositID
    End Sub

    ''' <summary>
    ''' Reads a single entity from the reader's current row and then closes the reader; use the
    ''' two-argument overload when more rows must still be read.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Takes values from the row the reader is already positioned on, so the caller must have
    ''' called Read first; each column is looked up by name with a default passed in for the key and
    ''' text columns.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        _auditCashDepositID = DataHelper.TryGetValueFromReader(reader, "AuditCashDepositID", Int64.MinValue)
        _auditID = DataHelper.TryGetValueFromReader(reader, "AuditID", Int64.MinValue)
        ' Text columns pass Nothing as their default here, whereas the dictionary constructor
        ' passes String.Empty, so the two paths can yield different values for the same missing
        ' data.
        _auditDetails = DataHelper.TryGetValueFromReader(Of String)(reader, "AuditDetails", Nothing)
        _auditField = DataHelper.TryGetValueFromReader(Of String)(reader, "AuditField", Nothing)
        _oldValue = DataHelper.TryGetValueFromReader(Of String)(reader, "OldValue", Nothing)
        _newValue = DataHelper.TryGetValueFromReader(Of String)(reader, "NewValue", Nothing)
        _transactionCashDepositID = DataHelper.TryGetValueFromReader(reader, "TransactionCashDepositID", Int64.MinValue)
        ' The list constructor passes False so that reading one entity does not close the reader
        ' in the middle of its loop.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Looks each key up by name, passing Int64.MinValue for keys and String.Empty for text as
    ''' defaults, matching the values Empty assigns.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _auditCashDepositID = DataHelper.TryGetValueFromDictionary(dictionary, "AuditCashDepositID", Int64.MinValue)
        _auditID = DataHelper.TryGetValueFromDictionary(dictionary, "AuditID", Int64.MinValue)
        _auditDetails = DataHelper.TryGetValueFromDictionary(dictionary, "AuditDetails", String.Empty)
        _auditField = DataHelper.TryGetValueFromDictionary(dictionary, "AuditField", String.Empty)
        _oldValue = DataHelper.TryGetValueFromDictionary(dictionary, "OldValue", String.Empty)
        _newValue = DataHelper.TryGetValueFromDictionary(dictionary, "NewValue", String.Empty)
        _transactionCashDepositID = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionCashDepositID", Int64.MinValue)
    End Sub
#End Region
#End Region

#Region " Public Properties "
    Public Overridable Property AuditCashDepositID() As Int64
        Get
            Return _auditCashDepositID
        End Get
        Set(ByVal value As Int64)
            ' Setting the value already held does nothing: the cache is kept and no
            ' PropertyChanged event is raised.
            If Not _auditCashDepositID.Equals(value) Then
                _auditCashDepositID = value
                _items = Nothing
                OnPropertyChanged("AuditCashDepositID")
            End If
        End Set
    End Property

    Public Overridable Property AuditID() As Int64
        Get
            Return _auditID
        End Get
        Set(ByVal value As Int64)
            If Not _auditID.Equals(value) Then
                _auditID = value
                _items = Nothing
                OnPropertyChanged("AuditID")
            End If
        End Set
    End Property

    Public Overridable Property AuditDetails() As String
        Get
            Return _auditDetails
        End Get
        Set(ByVal value As String)
            ' Three cases count as a change: Nothing to text, text to different text, text to
            ' Nothing. The first clause short-circuits before Equals, so Equals is never called on
            ' a Nothing field. Equals is ordinal and case-sensitive, so "abc" to "ABC" counts as a
            ' change.
            If (_auditDetails Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _auditDetails.Equals(value)) OrElse (value Is Nothing AndAlso _auditDetails IsNot Nothing) Then
                _auditDetails = value
                _items = Nothing
                OnPropertyChanged("AuditDetails")
            End If
        End Set
    End Property

    Public Overridable Property AuditField() As String
        Get
            Return _auditField
        End Get
        Set(ByVal value As String)
            If (_auditField Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _auditField.Equals(value)) OrElse (value Is Nothing AndAlso _auditField IsNot Nothing) Then
                _auditField = value
                _items = Nothing
                OnPropertyChanged("AuditField")
            End If
        End Set
    End Property

    Public Overridable Property OldValue() As String
        Get
            Return _oldValue
        End Get
        Set(ByVal value As String)
            If (_oldValue Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _oldValue.Equals(value)) OrElse (value Is Nothing AndAlso _oldValue IsNot Nothing) Then
                _oldValue = value
                _items = Nothing
                OnPropertyChanged("OldValue")
            End If
        End Set
    End Property

    Public Overridable Property NewValue() As String
        Get
            Return _newValue
        End Get
        Set(ByVal value As String)
            If (_newValue Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _newValue.Equals(value)) OrElse (value Is Nothing AndAlso _newValue IsNot Nothing) Then
                _newValue = value
                _items = Nothing
                OnPropertyChanged("NewValue")
            End If
        End Set
    End Property

    Public Overridable Property TransactionCashDepositID() As Int64
        Get
            Return _transactionCashDepositID
        End Get
        Set(ByVal value As Int64)
            If Not _transactionCashDepositID.Equals(value) Then
                _transactionCashDepositID = value
                _items = Nothing
                OnPropertyChanged("TransactionCashDepositID")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Excluded from XML serialization; the dictionary is derived entirely from the fields, so it
    ''' carries nothing that is not already serialized through the properties.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built only on first read after construction or after a setter cleared it; later
            ' reads return the same dictionary instance until another value changes.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("AuditCashDepositID", _auditCashDepositID)
                _items.Add("AuditID", _auditID)
                _items.Add("AuditDetails", _auditDetails)
                _items.Add("AuditField", _auditField)
                _items.Add("OldValue", _oldValue)
                _items.Add("NewValue", _newValue)
                _items.Add("TransactionCashDepositID", _transactionCashDepositID)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As AuditItemCashDeposit
    ''' <summary>
    ''' Shared sentinel with every key at Int64.MinValue and every text value String.Empty; it is
    ''' built once and the same instance is returned on every later call, so a change made through
    ''' its setters is seen by all callers.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AuditItemCashDeposit
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New AuditItemCashDeposit
                With emptyInstance
                    ' Going through the setter here is a real change (0 to Int64.MinValue, Nothing
                    ' to String.Empty), so each assignment raises OnPropertyChanged on the new
                    ' instance before it is published.
                    .AuditCashDepositID = Int64.MinValue
                    .AuditID = Int64.MinValue
                    .AuditDetails = String.Empty
                    .AuditField = String.Empty
                    .OldValue = String.Empty
                    .NewValue = String.Empty
                    .TransactionCashDepositID = Int64.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the shared array itself rather than a copy.
    ''' </summary>
    Public Shared ReadOnly Property FieldInfo() As FieldInformation()
        Get
            Return _fieldInfo
        End Get
    End Property
#End Region

#Region " Shared: Helper Methods "
    ''' <summary>
    ''' Looks up the seven public properties by name through reflection in declaration order;
    ''' renaming a property without updating its string here makes GetProperty return Nothing for
    ''' that slot.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim retColl As New PropertyInfoCollection
        Dim objType As System.Type = GetType(AuditItemCashDeposit)
        retColl.Add(objType.GetProperty("AuditCashDepositID"))
        retColl.Add(objType.GetProperty("AuditID"))
        retColl.Add(objType.GetProperty("AuditDetails"))
        retColl.Add(objType.GetProperty("AuditField"))
        retColl.Add(objType.GetProperty("OldValue"))
        retColl.Add(objType.GetProperty("NewValue"))
        retColl.Add(objType.GetProperty("TransactionCashDepositID"))
        Return retColl
    End Function

    ''' <summary>
    ''' Gives the data reader built by CreateReader exactly the same property set and order as
    ''' PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class

#Region " AuditItemCashDepositList "
''' <summary>
''' Typed list of audit entries with constructors that load from a reader and helpers that expose
''' the list as base entities or as a reader.
''' </summary>
<Serializable()> _
Public Class AuditItemCashDepositList
    Inherits List(Of AuditItemCashDeposit)

#Region " Class Member Declarations "
#End Region

#Region " Constructors "
    Public Sub New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of AuditItemCashDeposit))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads every remaining row, building one entity per row. The Finally block closes the reader
    ''' even when an entity constructor throws, but only if closeAfterRead is True and the reader is
    ''' still open.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add(New AuditItemCashDeposit(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub
#End Region

#Region " Public Properties "
#End Region

#Region " Public Methods "
    ''' <summary>
    ''' Shallow copy: the new list holds the same entity references, viewed as EntityBase, so
    ''' changes to an entity show in both lists.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Wraps this list in a reader whose columns are the properties from ReaderPropertyInformation,
    ''' in that order.
    ''' </summary>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditItemCashDeposit)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of AuditItemCashDeposit)(Me, AuditItemCashDeposit.ReaderPropertyInformation)
    End Function
#End Region

End Class
#End Region
