' Holds one audit entry tied to an order: nullable audit, order number and order detail IDs, plus
' free-text details, the audited field, and its old and new values. It also defines a list type
' that reads such entries from a data reader. Constructors write fields directly, while setters
' compare old and new values, act only on a real change, clear the cached Items dictionary, and
' call OnPropertyChanged. Items rebuilds its name-to-value snapshot after any change. The list
' reads rows one by one and can expose itself again as a data reader through PropertyInformation.
Imports System
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Collections.ObjectModel

Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports System.Reflection


''' <summary>
''' Entity whose seven properties, Items keys and PropertyInformation entries share the same names
''' and order; the numeric values are nullable, unlike AuditExport.
''' </summary>
<Serializable()> _
Public Class AuditOrdering
    Inherits EntityBase

#Region " Fields "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditID As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditDetails As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _auditField As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _oldValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _newValue As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderNumber As Long?
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _orderDetailID As Long?
#End Region

#Region " Properties "
    Public Overridable Property AuditID() As Long?
        Get
            Return _auditID
        End Get
        Set(ByVal value As Long?)
            ' HasValue catches a switch between null and a value. When both hold values, the <>
            ' comparison decides. When both are null, the comparison yields Nothing, which OrElse
            ' treats as False, so setting Nothing over Nothing raises no event. For example, null
            ' to 4 fires, 4 to null fires, and 4 to 4 does not.
            If _auditID.HasValue <> value.HasValue OrElse _auditID <> value Then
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
            ' Handles Nothing on either side before calling Equals, which compares the strings
            ' ordinally and is case-sensitive. So "abc" to "ABC" fires, and so does Nothing to
            ' String.Empty, because the first clause sees the old value as Nothing and the new one
            ' as not.
            If _auditDetails Is Nothing AndAlso _
                value IsNot Nothing OrElse _
                value IsNot Nothing AndAlso _
                Not _auditDetails.Equals(value) OrElse _
                value Is Nothing AndAlso _
                _auditDetails IsNot Nothing Then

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
            If _auditField Is Nothing AndAlso _
                value IsNot Nothing OrElse _
                value IsNot Nothing AndAlso _
                Not _auditField.Equals(value) OrElse _
                value Is Nothing AndAlso _
                _auditField IsNot Nothing Then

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
            If _oldValue Is Nothing AndAlso _
                value IsNot Nothing OrElse _
                value IsNot Nothing AndAlso _
                Not _oldValue.Equals(value) OrElse _
                value Is Nothing AndAlso _
                _oldValue IsNot Nothing Then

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
            If _newValue Is Nothing AndAlso _
                value IsNot Nothing OrElse _
                value IsNot Nothing AndAlso _
                Not _newValue.Equals(value) OrElse _
                value Is Nothing AndAlso _
                _newValue IsNot Nothing Then

                _newValue = value
                _items = Nothing
                OnPropertyChanged("NewValue")

            End If
        End Set
    End Property

    Public Overridable Property OrderNumber() As Long?
        Get
            Return _orderNumber
        End Get
        Set(ByVal value As Long?)
            ' Same nullable test as AuditID: a change in HasValue, or two different held values,
            ' counts as a change.
            If _orderNumber.HasValue <> value.HasValue OrElse _orderNumber <> value Then
                _orderNumber = value
                _items = Nothing
                OnPropertyChanged("OrderNumber")

            End If
        End Set
    End Property

    Public Overridable Property OrderDetailID() As Long?
        Get
            Return _orderDetailID
        End Get
        Set(ByVal value As Long?)
            If _orderDetailID.HasValue <> value.HasValue OrElse _orderDetailID <> value Then
                _orderDetailID = value
                _items = Nothing
                OnPropertyChanged("OrderDetailID")

            End If
        End Set
    End Property

#End Region

#Region " Constuctors "

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Assigns the fields as given, Nothing included, without raising change events; _items stays
    ''' Nothing until Items is read.
    ''' </summary>
    Public Sub New( _
            ByVal auditID As Long?,  _
            ByVal auditDetails As String,  _
            ByVal auditField As String,  _
            ByVal oldValue As String,  _
            ByVal newValue As String,  _
            ByVal orderNumber As Long?,  _
            ByVal orderDetailID As Long? _
    )

        _auditID = auditID
        _auditDetails = auditDetails
        _auditField = auditField
        _oldValue = oldValue
        _newValue = newValue
        _orderNumber = orderNumber
        _orderDetailID = orderDetailID

    End Sub

    ''' <summary>
    ''' Convenience overload that closes the reader after the current row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Reads only the current row. Every missing value falls back to Nothing, so unlike the
    ''' dictionary constructor, the string fields may end up as Nothing rather than String.Empty.
    ''' AuditOrderingList passes False to keep the reader open between rows.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        _auditID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "AuditID", Nothing)
        _auditDetails = DataHelper.TryGetValueFromReader(Of String)(reader, "AuditDetails", Nothing)
        _auditField = DataHelper.TryGetValueFromReader(Of String)(reader, "AuditField", Nothing)
        _oldValue = DataHelper.TryGetValueFromReader(Of String)(reader, "OldValue", Nothing)
        _newValue = DataHelper.TryGetValueFromReader(Of String)(reader, "NewValue", Nothing)
        _orderNumber = DataHelper.TryGetValueFromReader(Of Long?)(reader, "OrderNumber", Nothing)
        _orderDetailID = DataHelper.TryGetValueFromReader(Of Long?)(reader, "OrderDetailID", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' The string fields fall back to String.Empty, matching Empty, while the nullable IDs fall
    ''' back to Nothing.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _auditID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "AuditID", Nothing)
        _auditDetails = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuditDetails", String.Empty)
        _auditField = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "AuditField", String.Empty)
        _oldValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "OldValue", String.Empty)
        _newValue = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "NewValue", String.Empty)
        _orderNumber = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "OrderNumber", Nothing)
        _orderDetailID = DataHelper.TryGetValueFromDictionary(Of Long?)(dictionary, "OrderDetailID", Nothing)
    End Sub

#End Region

#Region " Interface "
    ''' <summary>
    ''' Lazily built snapshot of the fields; any setter that changes a value sets it back to
    ''' Nothing.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get

            ' Nullable fields are stored boxed, so a missing ID appears in the dictionary as
            ' Nothing rather than as a number.
            If _items Is Nothing Then

                _items = New Dictionary(Of String, Object)()

                _items.Add("AuditID", _auditID)
                _items.Add("AuditDetails", _auditDetails)
                _items.Add("AuditField", _auditField)
                _items.Add("OldValue", _oldValue)
                _items.Add("NewValue", _newValue)
                _items.Add("OrderNumber", _orderNumber)
                _items.Add("OrderDetailID", _orderDetailID)

            End If

            Return _items

        End Get
    End Property
#End Region

#Region " Shared "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As AuditOrdering
    ''' <summary>
    ''' Built once on first access and shared by every caller. Its setters compare against a fresh
    ''' instance whose fields are all Nothing. The three nullable IDs therefore do not change and
    ''' raise nothing, while each string goes from Nothing to String.Empty and raises its change
    ''' notification.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As AuditOrdering
        Get
            If _empty Is Nothing Then

                Dim emptyInstance As New AuditOrdering()

                With emptyInstance

                    .AuditID = Nothing
                    .AuditDetails = String.Empty
                    .AuditField = String.Empty
                    .OldValue = String.Empty
                    .NewValue = String.Empty
                    .OrderNumber = Nothing
                    .OrderDetailID = Nothing

                End With
                _empty = emptyInstance

            End If

            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Type.GetProperty returns Nothing for an unknown name, so these strings must match the
    ''' property names exactly. This order is the order the collection holds.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim type As Type = GetType(AuditOrdering)

        Dim myPropertyInfoCollection As New PropertyInfoCollection()

        myPropertyInfoCollection.Add(type.GetProperty("AuditID"))

        myPropertyInfoCollection.Add(type.GetProperty("AuditDetails"))

        myPropertyInfoCollection.Add(type.GetProperty("AuditField"))

        myPropertyInfoCollection.Add(type.GetProperty("OldValue"))

        myPropertyInfoCollection.Add(type.GetProperty("NewValue"))

        myPropertyInfoCollection.Add(type.GetProperty("OrderNumber"))

        myPropertyInfoCollection.Add(type.GetProperty("OrderDetailID"))

        Return myPropertyInfoCollection
    End Function

    ''' <summary>
    ''' Currently identical to PropertyInformation; it is the collection CreateReader passes on.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

<Serializable()> _
Public Class AuditOrderingList
    Inherits List(Of AuditOrdering)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of AuditOrdering))

        MyBase.New(collection)

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Rows are read with closeAfterRead False so the loop controls the reader. The Finally block
    ''' closes it only if asked and not already closed, which also covers an exception thrown while
    ''' building a row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While (reader.Read())
                Me.Add(New AuditOrdering(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns a new list holding the same AuditOrdering references, typed as EntityBase.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    ''' <summary>
    ''' Builds an MxBusinessObjectDataReader over this list, with its columns described by
    ''' ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of AuditOrdering)
        Return New MxBusinessObjectDataReader(Of AuditOrdering)(Me, AuditOrdering.ReaderPropertyInformation())
    End Function

End Class
