' Defines a row object with twelve fields and a one-field clerk row object, each paired with a
' list type that fills itself from an IDataReader or a DataTable. Each object can be built from
' positional values, a DataRow, the current row of a reader, or an IDictionary keyed by column
' name. It exposes its fields again through a lazily built Items dictionary that uses the same
' names. Every property setter clears that cached dictionary, so the next read of Items rebuilds
' it from the current field values. Each type also keeps one shared Empty instance whose fields
' hold Long.MinValue, String.Empty and similar values.
Imports System
Imports System.Linq
Imports System.Collections
Imports System.Collections.Generic
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common

''' <summary>
''' Represents an item in the TransactionControlInfoManage table
''' </summary>
<Serializable()>Public Class TransactionControlInfoManage
    Inherits MxBusinessObject
    ''' <summary>
    ''' These fields back the properties and are copied into Items. The row, reader and dictionary
    ''' constructors and Empty pass MinValue of each numeric type, and MxConstants.DATETIME_NULL for
    ''' the date, as the default argument.
    ''' </summary>
    Private _transactionControlInfoID As Long
    Private _entityID As Long
    Private _controlInfo As String
    Private _controlInfoID As Long
    Private _transactionDate As DateTime
    Private _pOSTransactionID As Long
    Private _controlInfoAmount As Decimal
    ''' <summary>
    ''' ControlInfoCount is a Double, so its default argument is Double.MinValue, not Long.MinValue
    ''' like the ID fields.
    ''' </summary>
    Private _controlInfoCount As Double
    Private _clerkID As String
    Private _clerkName As String
    Private _clerkInfo As String
    Private _userName As String


    Public Property TransactionControlInfoID() As Long
        Get
            Return _transactionControlInfoID
        End Get
        Set(Byval value As Long)
            _transactionControlInfoID = value
            ' Clearing the cache is what keeps Items current. For example, reading Items, then
            ' setting EntityID to 42, then reading Items again yields a freshly built dictionary
            ' holding 42, not the earlier cached value.
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Long
        Get
            Return _entityID
        End Get
        Set(Byval value As Long)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property ControlInfo() As String
        Get
            Return _controlInfo
        End Get
        Set(Byval value As String)
            _controlInfo = value
            _items = Nothing
        End Set
    End Property

    Public Property ControlInfoID() As Long
        Get
            Return _controlInfoID
        End Get
        Set(Byval value As Long)
            _controlInfoID = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionDate() As DateTime
        Get
            Return _transactionDate
        End Get
        Set(Byval value As DateTime)
            _transactionDate = value
            _items = Nothing
        End Set
    End Property

    Public Property POSTransactionID() As Long
        Get
            Return _pOSTransactionID
        End Get
        Set(Byval value As Long)
            _pOSTransactionID = value
            _items = Nothing
        End Set
    End Property

    Public Property ControlInfoAmount() As Decimal
        Get
            Return _controlInfoAmount
        End Get
        Set(Byval value As Decimal)
            _controlInfoAmount = value
            _items = Nothing
        End Set
    End Property

    Public Property ControlInfoCount() As Double
        Get
            Return _controlInfoCount
        End Get
        Set(Byval value As Double)
            _controlInfoCount = value
            _items = Nothing
        End Set
    End Property

    Public Property ClerkID() As String
        Get
            Return _clerkID
        End Get
        Set(Byval value As String)
            _clerkID = value
            _items = Nothing
        End Set
    End Property

    Public Property ClerkName() As String
        Get
            Return _clerkName
        End Get
        Set(Byval value As String)
            _clerkName = value
            _items = Nothing
        End Set
    End Property

    Public Property ClerkInfo() As String
        Get
            Return _clerkInfo
        End Get
        Set(Byval value As String)
            _clerkInfo = value
            _items = Nothing
        End Set
    End Property

    Public Property UserName() As String
        Get
            Return _userName
        End Get
        Set(Byval value As String)
            _userName = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Fields are assigned directly rather than through the properties, so _items stays Nothing and
    ''' the first read of Items builds it.
    ''' </summary>
    Public Sub New(ByVal transactionControlInfoID As Long, ByVal entityID As Long, ByVal controlInfo As String, ByVal controlInfoID As Long, ByVal transactionDate As DateTime, ByVal pOSTransactionID As Long, ByVal controlInfoAmount As Decimal, ByVal controlInfoCount As Double, ByVal clerkID As String, ByVal clerkName As String, ByVal clerkInfo As String, ByVal userName As String)
        _transactionControlInfoID = transactionControlInfoID
        _entityID = entityID
        _controlInfo = controlInfo
        _controlInfoID = controlInfoID
        _transactionDate = transactionDate
        _pOSTransactionID = pOSTransactionID
        _controlInfoAmount = controlInfoAmount
        _controlInfoCount = controlInfoCount
        _clerkID = clerkID
        _clerkName = clerkName
        _clerkInfo = clerkInfo
        _userName = userName
    End Sub

    ''' <summary>
    ''' Each column is read by name from the DataRow. String columns get Nothing as the default
    ''' argument, while in the dictionary constructor they get String.Empty.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _transactionControlInfoID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "TransactionControlInfoID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _controlInfo = MxDataUtility.TryGetValueFromRow(Of String)(row, "ControlInfo", Nothing)
        _controlInfoID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "ControlInfoID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromRow(Of DateTime)(row, "TransactionDate", MxConstants.DATETIME_NULL)
        _pOSTransactionID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "POSTransactionID", Long.MinValue)
        _controlInfoAmount = MxDataUtility.TryGetValueFromRow(Of Decimal)(row, "ControlInfoAmount", Decimal.MinValue)
        _controlInfoCount = MxDataUtility.TryGetValueFromRow(Of Double)(row, "ControlInfoCount", Double.MinValue)
        _clerkID = MxDataUtility.TryGetValueFromRow(Of String)(row, "ClerkID", Nothing)
        _clerkName = MxDataUtility.TryGetValueFromRow(Of String)(row, "ClerkName", Nothing)
        _clerkInfo = MxDataUtility.TryGetValueFromRow(Of String)(row, "ClerkInfo", Nothing)
        _userName = MxDataUtility.TryGetValueFromRow(Of String)(row, "UserName", Nothing)
    End Sub

    ''' <summary>
    ''' Only the reader's current row is read, so the caller must already have called Read. With
    ''' closeAfterRead left at True, the reader is closed after this single row, which is why the
    ''' list constructors pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _transactionControlInfoID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "TransactionControlInfoID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _controlInfo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ControlInfo", Nothing)
        _controlInfoID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ControlInfoID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        _pOSTransactionID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "POSTransactionID", Long.MinValue)
        _controlInfoAmount = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "ControlInfoAmount", Decimal.MinValue)
        _controlInfoCount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "ControlInfoCount", Double.MinValue)
        _clerkID = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClerkID", Nothing)
        _clerkName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClerkName", Nothing)
        _clerkInfo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClerkInfo", Nothing)
        _userName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "UserName", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' The keys match the column names used by the other constructors, but string entries use
    ''' String.Empty as the default argument instead of Nothing, matching the values set in Empty.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _transactionControlInfoID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "TransactionControlInfoID", Long.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _controlInfo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ControlInfo", String.Empty)
        _controlInfoID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ControlInfoID", Long.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _pOSTransactionID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "POSTransactionID", Long.MinValue)
        _controlInfoAmount = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "ControlInfoAmount", Decimal.MinValue)
        _controlInfoCount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "ControlInfoCount", Double.MinValue)
        _clerkID = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClerkID", String.Empty)
        _clerkName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClerkName", String.Empty)
        _clerkInfo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClerkInfo", String.Empty)
        _userName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "UserName", String.Empty)
    End Sub

    ''' <summary>
    ''' XmlSerializer skips this property; its content is rebuilt on demand from the fields.
    ''' </summary>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built once and cached until a setter clears it, and the same
            ' instance is returned on every call. Any change a caller makes to it therefore stays
            ' visible until the next setter call. Because Dictionary(Of String, Object) implements
            ' IDictionary, the result can be passed to the IDictionary constructor, which reads
            ' the same twelve keys.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("TransactionControlInfoID", _transactionControlInfoID)
                _items.Add("EntityID", _entityID)
                _items.Add("ControlInfo", _controlInfo)
                _items.Add("ControlInfoID", _controlInfoID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("POSTransactionID", _pOSTransactionID)
                _items.Add("ControlInfoAmount", _controlInfoAmount)
                _items.Add("ControlInfoCount", _controlInfoCount)
                _items.Add("ClerkID", _clerkID)
                _items.Add("ClerkName", _clerkName)
                _items.Add("ClerkInfo", _clerkInfo)
                _items.Add("UserName", _userName)
            End If
            Return _items
        End Get
    End Property

    ''' <summary>
    ''' The instance is created on first access and then shared by every caller. Because it is
    ''' mutable, a property set on it through any reference is seen by all later readers of Empty.
    ''' </summary>
    Public Shared Shadows ReadOnly Property Empty() As TransactionControlInfoManage
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionControlInfoManage()

                With emptyInstance
                    ' Values are assigned through the properties, so each assignment also clears
                    ' _items, which is still Nothing at this point.
                    .TransactionControlInfoID = Long.MinValue
                    .EntityID = Long.MinValue
                    .ControlInfo = String.Empty
                    .ControlInfoID = Long.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .POSTransactionID = Long.MinValue
                    .ControlInfoAmount = Decimal.MinValue
                    .ControlInfoCount = Double.MinValue
                    .ClerkID = String.Empty
                    .ClerkName = String.Empty
                    .ClerkInfo = String.Empty
                    .UserName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


    ''' <summary>
    ''' Shared cache behind Empty; it is Nothing until the first read of that property.
    ''' </summary>
    Private Shared _empty As TransactionControlInfoManage

    ''' <summary>
    ''' Cache for Items; Nothing means it has not been built yet or a setter has invalidated it.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
End Class

''' <summary>
''' Collection of TransactionControlInfoManage objects
''' </summary>
<Serializable()>Public Class TransactionControlInfoManageList
    Inherits List(Of TransactionControlInfoManage)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The loop walks every remaining row, building each item with closeAfterRead False, and then
    ''' closes the reader if it is still open. Unlike InvoiceList, there is no flag to keep the
    ''' reader open. For example, a reader with three rows yields three items and ends closed.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        Do While reader.Read
            MyBase.Add(New TransactionControlInfoManage(reader, False))
        Loop
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    ''' <summary>
    ''' Each DataRow is converted through the DataRow constructor in table order, and an empty table
    ''' yields an empty list.
    ''' </summary>
    Public Sub New(table As DataTable)
        MyBase.New()
        Dim row As DataRow
        For Each row In table.Rows
            MyBase.Add(New TransactionControlInfoManage(row))
        Next row
    End Sub

    ''' <summary>
    ''' Returns a separate list typed to the base class, so adding or removing entries there does
    ''' not change this list.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

End Class



''' <summary>
''' Represents an clerk in the TransactionControlInfoManage table
''' </summary>
<Serializable()>Public Class TransactionControlInfoManageClerk
    Inherits MxBusinessObject
    ''' <summary>
    ''' Holds the single ClerkInfo column. The clerk type repeats the construction paths and Items
    ''' caching of the twelve-field type for this one field.
    ''' </summary>
    Private _clerkInfo As String

    Public Property ClerkInfo() As String
        Get
            Return _clerkInfo
        End Get
        Set(Byval value As String)
            _clerkInfo = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    Public Sub New(ByVal clerkInfo As String)
        _clerkInfo = clerkInfo
    End Sub

    Public Sub New(ByVal row As DataRow)
        _clerkInfo = MxDataUtility.TryGetValueFromRow(Of String)(row, "ClerkInfo", Nothing)
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' ClerkInfo is read from the reader's current row. The list constructor passes False, so
        ' the reader is not closed after the first row.
        _clerkInfo = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ClerkInfo", Nothing)

        If closeAfterRead Then
            reader.Close()
        End If
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        ' A missing ClerkInfo uses String.Empty as the default argument here, but Nothing in the
        ' row and reader constructors.
        _clerkInfo = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ClerkInfo", String.Empty)
    End Sub

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' This is a one-entry dictionary under the key ClerkInfo, cached until the ClerkInfo
            ' setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("ClerkInfo", _clerkInfo)
            End If
            Return _items
        End Get
    End Property

    Public Shared Shadows ReadOnly Property Empty() As TransactionControlInfoManageClerk
        Get
            If _empty Is Nothing Then
                ' The shared instance is created once; setting ClerkInfo through the property also
                ' resets its _items.
                _empty = New TransactionControlInfoManageClerk()

                _empty.ClerkInfo = String.Empty
            End If
            Return _empty
        End Get
    End Property


    Private Shared _empty As TransactionControlInfoManageClerk

    Private _items As Dictionary(Of String, Object)
End Class

''' <summary>
''' Collection of TransactionControlInfoManageClerk objects
''' </summary>
<Serializable()>Public Class TransactionControlInfoManageClerkList
    Inherits List(Of TransactionControlInfoManageClerk)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        ' One clerk object is built per row, and the reader is closed at the end if it is still
        ' open.
        Do While reader.Read
            MyBase.Add(New TransactionControlInfoManageClerk(reader, False))
        Loop
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub

    Public Sub New(table As DataTable)
        MyBase.New()
        Dim row As DataRow
        ' Each row becomes one clerk through the DataRow constructor, so an empty table gives an
        ' empty list.
        For Each row In table.Rows
            MyBase.Add(New TransactionControlInfoManageClerk(row))
        Next row
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a separate list typed to MxBusinessObject; changing its membership leaves this
        ' list unchanged.
        Return New List(Of MxBusinessObject)(MyBase.ToArray)
    End Function

End Class
