' Stores one record that links a vendor to account names and numbers for an export entity and
' accounting system, plus a list type for many such records. An entity is filled from an
' IDataReader row, an IDictionary, another entity or explicit values. Each setter drops the cached
' Items dictionary so that it is rebuilt from the fields on the next read. The list fills itself
' by reading every row of a reader and then closing it.
Imports System.Xml.Serialization
Imports System.ComponentModel
Imports RENVATEC.Utilities

#Region "ExportEntityAccSystemVendorMapping"
''' <summary>
''' Every setter stores its value and clears the Items cache on each assignment, even when the value
''' is unchanged, and none raises a property-change notification.
''' </summary>
<Serializable()> Public Class ExportEntityAccSystemVendorMapping
    Inherits MxBusinessObject

#Region "Base Properties"
    Private _exportEntityID As Long
    Public Property ExportEntityID() As Long
        Get
            Return _exportEntityID
        End Get
        Set(ByVal value As Long)
            _exportEntityID = value
            ' Clearing the cache after each assignment keeps Items from returning a dictionary
            ' that still holds the previous value.
            _items = Nothing
        End Set
    End Property
    Private _accSystemID As Long
    Public Property AccSystemID() As Long
        Get
            Return _accSystemID
        End Get
        Set(ByVal value As Long)
            _accSystemID = value
            _items = Nothing
        End Set
    End Property
    Private _vendorID As Long
    Public Property VendorID() As Long
        Get
            Return _vendorID
        End Get
        Set(ByVal value As Long)
            _vendorID = value
            _items = Nothing
        End Set
    End Property
    Private _vendorName As String
    Public Property VendorName() As String
        Get
            Return _vendorName
        End Get
        Set(ByVal value As String)
            _vendorName = value
            _items = Nothing
        End Set
    End Property
    Private _accountName As String
    Public Property AccountName() As String
        Get
            Return _accountName
        End Get
        Set(ByVal value As String)
            _accountName = value
            _items = Nothing
        End Set
    End Property
    Private _accountNumber As String
    Public Property AccountNumber() As String
        Get
            Return _accountNumber
        End Get
        Set(ByVal value As String)
            _accountNumber = value
            _items = Nothing
        End Set
    End Property
    Private _accountNameAdditional As String
    Public Property AccountNameAdditional() As String
        Get
            Return _accountNameAdditional
        End Get
        Set(ByVal value As String)
            _accountNameAdditional = value
            _items = Nothing
        End Set
    End Property
    Private _accountNumberAdditional As String
    Public Property AccountNumberAdditional() As String
        Get
            Return _accountNumberAdditional
        End Get
        Set(ByVal value As String)
            _accountNumberAdditional = value
            _items = Nothing
        End Set
    End Property
#End Region
#Region "Constructors"
    ''' <summary>
    ''' Leaves IDs at 0 and strings at Nothing, not the Long.MinValue and String.Empty values that
    ''' Empty holds.
    ''' </summary>
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Writes fields directly, so _items stays Nothing and is built on the first Items read.
    ''' </summary>
    Public Sub New(ByVal exportEntityID As Long, ByVal accSystemID As Long, ByVal vendorID As Long, ByVal vendorName As String, ByVal accountName As String, ByVal accountNumber As String, ByVal accountNameAdditional As String, ByVal accountNumberAdditional As String)
        _exportEntityID = exportEntityID
        _accSystemID = accSystemID
        _vendorID = vendorID
        _vendorName = vendorName
        _accountName = accountName
        _accountNumber = accountNumber
        _accountNameAdditional = accountNameAdditional
        _accountNumberAdditional = accountNumberAdditional
    End Sub
    ''' <summary>
    ''' Reads only the current row and never calls Read; IDs fall back to Long.MinValue and strings
    ''' to Nothing. closeAfterRead defaults to True, so a caller with more rows must pass False, as
    ''' the list constructor does.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional closeAfterRead As Boolean = True)
        _exportEntityID = MxDataUtility.TryGetValueFromReader(reader, "ExportEntityID", Long.MinValue)
        _accSystemID = MxDataUtility.TryGetValueFromReader(reader, "AccSystemID", Long.MinValue)
        _vendorID = MxDataUtility.TryGetValueFromReader(reader, "VendorID", Long.MinValue)
        _vendorName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "VendorName", Nothing)
        _accountName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountName", Nothing)
        _accountNumber = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumber", Nothing)
        _accountNameAdditional = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNameAdditional", Nothing)
        _accountNumberAdditional = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AccountNumberAdditional", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub
    ''' <summary>
    ''' String keys fall back to String.Empty here, so a missing name is Nothing when read from a
    ''' reader but an empty string when taken from a dictionary.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _exportEntityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ExportEntityID", Long.MinValue)
        _accSystemID = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccSystemID", Long.MinValue)
        _vendorID = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorID", Long.MinValue)
        _vendorName = MxDataUtility.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        _accountName = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountName", String.Empty)
        _accountNumber = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNumber", String.Empty)
        _accountNameAdditional = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNameAdditional", String.Empty)
        _accountNumberAdditional = MxDataUtility.TryGetValueFromDictionary(dictionary, "AccountNumberAdditional", String.Empty)
    End Sub
    ''' <summary>
    ''' Copies through the setters, so each assignment also clears _items on the new instance; a
    ''' Nothing source throws NullReferenceException on the first access.
    ''' </summary>
    Public Sub New(ByVal source As ExportEntityAccSystemVendorMapping)
        Me.ExportEntityID = source.ExportEntityID
        Me.AccSystemID = source.AccSystemID
        Me.VendorID = source.VendorID
        Me.VendorName = source.VendorName
        Me.AccountName = source.AccountName
        Me.AccountNumber = source.AccountNumber
        Me.AccountNameAdditional = source.AccountNameAdditional
        Me.AccountNumberAdditional = source.AccountNumberAdditional
    End Sub
#End Region
#Region "MxBusinessObject"
    ''' <summary>
    ''' Cache behind Items, rebuilt from the fields when it is Nothing; its keys use the same names
    ''' as the properties and the reader columns.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    ' This is a Base Property from abstract class MxBusinessObject
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)
                _items.Add("ExportEntityID", _exportEntityID)
                _items.Add("AccSystemID", _accSystemID)
                _items.Add("VendorID", _vendorID)
                _items.Add("VendorName", _vendorName)
                _items.Add("AccountName", _accountName)
                _items.Add("AccountNumber", _accountNumber)
                _items.Add("AccountNameAdditional", _accountNameAdditional)
                _items.Add("AccountNumberAdditional", _accountNumberAdditional)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region "Empty"
    Private Shared _empty As ExportEntityAccSystemVendorMapping
    ''' <summary>
    ''' Created on first access and then handed out as one shared instance, so a property set on it
    ''' is seen by every later caller. Its IDs are Long.MinValue and its strings String.Empty.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As ExportEntityAccSystemVendorMapping
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New ExportEntityAccSystemVendorMapping()
                With emptyInstance
                    .ExportEntityID = Long.MinValue
                    .AccSystemID = Long.MinValue
                    .VendorID = Long.MinValue
                    .VendorName = String.Empty
                    .AccountName = String.Empty
                    .AccountNumber = String.Empty
                    .AccountNameAdditional = String.Empty
                    .AccountNumberAdditional = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region
End Class
#End Region

#Region "ExportEntityAccSystemVendorMappingList"
<Serializable()> Public Class ExportEntityAccSystemVendorMappingList
    Inherits Collections.Generic.List(Of ExportEntityAccSystemVendorMapping)
#Region "Constructors"
    Public Sub New()
    End Sub
    ''' <summary>
    ''' Builds one entity per row with closeAfterRead False so the loop can keep reading. Afterwards
    ''' it closes the reader if still open, with no option to leave it open, and an empty result
    ''' gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        While reader.Read
            Add(New ExportEntityAccSystemVendorMapping(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub
#End Region
#Region "MxBusinessObjectList"
    ''' <summary>
    ''' Copies the entity references into a new List(Of MxBusinessObject); the entities are shared,
    ''' but the list itself is separate.
    ''' </summary>
    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New Collections.Generic.List(Of MxBusinessObject)(ToArray())
    End Function
#End Region

End Class
#End Region
