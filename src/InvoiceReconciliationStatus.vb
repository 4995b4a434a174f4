' Holds one reconciliation status record that ties a transaction number and a reconciliation ID to
' a match state and two dates. It can be filled from explicit values, a DataRow, the current row
' of an IDataReader or an IDictionary. All four paths write the same six private fields, and the
' row, reader and dictionary paths pass the same fallback sentinels that Empty assigns. Items
' exposes those fields as a name-keyed dictionary that is built lazily and cached, and each
' property setter discards the cache so the next read rebuilds it. PropertyInformation lists the
' same six properties in the same order as the Items keys.
Imports System.ComponentModel
Imports System.Reflection
Imports RENVATEC.Utilities
Imports System.Xml.Serialization

' ************************************************************************************************
'	Class         : InvoiceReconciliationStatus
'	Base          : Inherits MxBusinessObject
' ************************************************************************************************
''' <summary> The Brinofen InvoiceReconciliationStatus object class. </summary>
''' <remarks> MxBusinessObject base may be replaced with Serializable or ComponentModel base class 
''' as needed. </remarks>
<Serializable()>
Public Class InvoiceReconciliationStatus : Inherits MxBusinessObject


    ''' <summary>
    ''' Members are backed by Short so they line up with the Short Status field; for example, a
    ''' stored Status of 2 converts with CType to MatchedAndAuthorised. The Status property accepts
    ''' any Short, so a value outside 0 to 2, including the Short.MinValue sentinel, converts to an
    ''' undefined StatusType value.
    ''' </summary>
    Public Enum StatusType As Short
        <EnumDescription("Not Matched")> NotMatched = 0
        <EnumDescription("Matched and unauthorised")> MatchedAndUnauthorised = 1
        <EnumDescription("Matched and authorised")> MatchedAndAuthorised = 2
    End Enum

#Region " "

    ''' <summary>
    ''' DebuggerBrowsable Never hides these backing fields from the debugger's variable windows, so
    ''' only the public properties show there.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _invoiceReconciliationStatusID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _iTransaction_num As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _invoiceReconciliationID As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _status As Short
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _matchDate As Date
    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private _paymentApprovalDate As Date

    ''' <summary>
    ''' Cached snapshot of the fields for Items, where Nothing means it must be rebuilt on the next
    ''' read; every setter resets it, so it cannot go stale through the properties.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors"

    ''' <summary> InvoiceReconciliationStatus object default constructor. </summary>
    Public Sub New()
    End Sub

    ''' <summary> InvoiceReconciliationStatus object initialization constructor. </summary>
    Public Sub New(ByVal invoiceReconciliationStatusID As Long, ByVal iTransaction_num As Long, _
                        ByVal invoiceReconciliationID As Long, ByVal status As Short, _
                        ByVal matchDate As DateTime, ByVal paymentApprovalDate As DateTime)

        ' Fields are set directly rather than through the properties; _items is still Nothing on a
        ' new object, so no cache reset is needed.
        Me._invoiceReconciliationStatusID = invoiceReconciliationStatusID
        Me._iTransaction_num = iTransaction_num
        Me._invoiceReconciliationID = invoiceReconciliationID
        Me._status = status
        Me._matchDate = matchDate
        Me._paymentApprovalDate = paymentApprovalDate

    End Sub

    ''' <summary> InvoiceReconciliationStatus object initialization constructor. </summary>
    Public Sub New(ByVal row As DataRow)

        ' Each column lookup passes as its third argument the same sentinel that Empty assigns to
        ' that field.
        Me._invoiceReconciliationStatusID = _
            MxDataUtility.TryGetValueFromRow(row, "InvoiceReconciliationStatusID", Long.MinValue)
        Me._iTransaction_num = _
            MxDataUtility.TryGetValueFromRow(row, "iTransaction_num", Long.MinValue)
        Me._invoiceReconciliationID = _
            MxDataUtility.TryGetValueFromRow(row, "InvoiceReconciliationID", Long.MinValue)
        ' Short.MinValue is not a StatusType member, so code converting Status to the enum must
        ' treat it separately.
        Me._status = MxDataUtility.TryGetValueFromRow(row, "Status", Short.MinValue)
        Me._matchDate = MxDataUtility.TryGetValueFromRow(row, "MatchDate", MxConstants.DATETIME_NULL)
        Me._paymentApprovalDate = MxDataUtility.TryGetValueFromRow(row, "PaymentApprovalDate", MxConstants.DATETIME_NULL)

    End Sub

    ''' <summary> InvoiceReconciliationStatus object initialization constructor. </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Only the reader's current row is read and Read is never called here, so the caller must
        ' position the reader on a row first.
        Me._invoiceReconciliationStatusID = _
            MxDataUtility.TryGetValueFromReader(reader, "InvoiceReconciliationStatusID", Long.MinValue)
        Me._iTransaction_num = _
            MxDataUtility.TryGetValueFromReader(reader, "iTransaction_num", Long.MinValue)
        Me._invoiceReconciliationID = _
            MxDataUtility.TryGetValueFromReader(reader, "InvoiceReconciliationID", Long.MinValue)
        Me._status = MxDataUtility.TryGetValueFromReader(reader, "Status", Short.MinValue)
        Me._matchDate = MxDataUtility.TryGetValueFromReader(reader, "MatchDate", MxConstants.DATETIME_NULL)
        Me._paymentApprovalDate = MxDataUtility.TryGetValueFromReader(reader, "PaymentApprovalDate", MxConstants.DATETIME_NULL)

        ' With the default True the reader is closed after this one row; a caller looping over
        ' many rows, as ItemCollection does when it builds Item objects, passes False.
        If closeAfterRead Then reader.Close()

    End Sub

    ''' <summary> InvoiceReconciliationStatus object initialization constructor. </summary>
    Public Sub New(ByVal dictionary As IDictionary)

        ' The keys match the ones Items writes, and Dictionary(Of String, Object) implements
        ' IDictionary, so another instance's Items can be passed here.
        Me._invoiceReconciliationStatusID = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "InvoiceReconciliationStatusID", Long.MinValue)
        Me._iTransaction_num = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "iTransaction_num", Long.MinValue)
        Me._invoiceReconciliationID = _
            MxDataUtility.TryGetValueFromDictionary(dictionary, "InvoiceReconciliationID", Long.MinValue)
        Me._status = MxDataUtility.TryGetValueFromDictionary(dictionary, "Status", Short.MinValue)
        Me._matchDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "MatchDate", MxConstants.DATETIME_NULL)
        Me._paymentApprovalDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "PaymentApprovalDate", MxConstants.DATETIME_NULL)

    End Sub

#End Region

#Region " InvoiceReconciliationStatus Object Methods "

    ''' <summary> An indexed dictionary of InvoiceReconciliationStatus properties and values. </summary>
    ''' <seealso cref="MxBusinessObject.Items" />
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get


            ' The values are copied in when the snapshot is built, so editing the returned
            ' dictionary never changes the fields, and the next setter call throws the snapshot
            ' away.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("InvoiceReconciliationStatusID", Me._invoiceReconciliationStatusID)
                _items.Add("iTransaction_num", Me._iTransaction_num)
                _items.Add("InvoiceReconciliationID", Me._invoiceReconciliationID)
                ' Status goes in boxed as a Short, not as a StatusType value.
                _items.Add("Status", Me._status)
                _items.Add("MatchDate", Me._matchDate)
                _items.Add("PaymentApprovalDate", Me._paymentApprovalDate)

            End If

            Return _items
        End Get

    End Property

#End Region

#Region " Public Properties "

    Public Property InvoiceReconciliationStatusID() As Long
        Get
            Return _invoiceReconciliationStatusID
        End Get
        Set(ByVal value As Long)
            _invoiceReconciliationStatusID = value
            ' Clearing the cache makes the next Items read reflect the new value; every setter
            ' below does the same.
            _items = Nothing
        End Set
    End Property

    Public Property iTransaction_num() As Long
        Get
            Return _iTransaction_num
        End Get
        Set(ByVal value As Long)
            _iTransaction_num = value
            _items = Nothing
        End Set
    End Property

    Public Property InvoiceReconciliationID() As Long
        Get
            Return _invoiceReconciliationID
        End Get
        Set(ByVal value As Long)
            _invoiceReconciliationID = value
            _items = Nothing
        End Set
    End Property

    Public Property Status() As Short
        Get
            Return _status
        End Get
        Set(ByVal value As Short)
            _status = value
            _items = Nothing
        End Set
    End Property

    Public Property MatchDate() As DateTime
        Get
            Return _matchDate
        End Get
        Set(ByVal value As DateTime)
            _matchDate = value
            _items = Nothing
        End Set
    End Property

    Public Property PaymentApprovalDate() As DateTime
        Get
            Return _paymentApprovalDate
        End Get
        Set(ByVal value As DateTime)
            _paymentApprovalDate = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Shared Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)>
    Private Shared _empty As InvoiceReconciliationStatus

    ''' <summary>
    ''' The first access creates the instance and caches it in _empty, and every later call returns
    ''' that same object, so setting a property on it changes what all callers see. The sentinels
    ''' assigned here match the fallbacks used by the row, reader and dictionary constructors.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As InvoiceReconciliationStatus
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New InvoiceReconciliationStatus
                With emptyInstance
                    .InvoiceReconciliationStatusID = Long.MinValue
                    .iTransaction_num = Long.MinValue
                    .InvoiceReconciliationID = Long.MinValue
                    .Status = Short.MinValue
                    .MatchDate = MxConstants.DATETIME_NULL
                    .PaymentApprovalDate = MxConstants.DATETIME_NULL
                End With
                _empty = emptyInstance
            End If

            Return _empty

        End Get
    End Property

#End Region

#Region " Shared Methods "

    ''' <summary> InvoiceReconciliationStatus object's properties in type order. </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        ' The type is named with its full namespace, so this line compiles only while the class
        ' sits in Brinofen.BusinessObjects.
        Dim objectType As Type = GetType(Brinofen.BusinessObjects.InvoiceReconciliationStatus)
        Dim properties As New PropertyInfoCollection

        ' GetProperty matches public properties by exact, case-sensitive name and returns Nothing
        ' when none matches, so renaming a property without updating these strings passes Nothing
        ' to Add.
        properties.Add(objectType.GetProperty("InvoiceReconciliationStatusID"))
        properties.Add(objectType.GetProperty("iTransaction_num"))
        properties.Add(objectType.GetProperty("InvoiceReconciliationID"))
        properties.Add(objectType.GetProperty("Status"))
        properties.Add(objectType.GetProperty("MatchDate"))
        properties.Add(objectType.GetProperty("PaymentApprovalDate"))

        ' The order of the returned collection is the order of the Add calls above, which is also
        ' the order of the Items keys.
        Return properties

    End Function

#End Region

End Class
