' Holds one transaction record (an ID, an entity ID, a date, a type, an amount and comments),
' filled from explicit values, a data reader row or a dictionary. Each property setter discards
' the cached Items dictionary, so the next read of Items rebuilds it from the current fields. The
' shared Empty instance carries the same minimum-value and null-date sentinels that the reader and
' dictionary constructors pass as defaults. The list class turns every row of a reader into one
' record, keeping the reader open between rows and closing it once at the end.
Imports RENVATEC.Utilities

<Serializable()> _
Public Class TransactionTrackingData
    Inherits MxBusinessObject

#Region " Member Variables "

    Private _transactionTrackingDataID As Integer
    Private _entityID As Integer
    Private _transactionDate As Date
    Private _type As String
    Private _amount As Decimal
    Private _comments As String
    Private Shared _empty As TransactionTrackingData

#End Region

#Region " Constructors "

    ''' <summary>
    ''' Leaves fields at the language defaults (0, Nothing, Date.MinValue), not at the sentinels
    ''' Empty uses.
    ''' </summary>
    Public Sub New()

    End Sub

    Public Sub New( _
                ByVal transactionTrackingDataID As Integer, _
                ByVal entityID As Integer, _
                ByVal transactionDate As Date, _
                ByVal type As String, _
                ByVal amount As Decimal, _
                ByVal comments As String _
               )

        _transactionTrackingDataID = transactionTrackingDataID
        _entityID = entityID
        _transactionDate = transactionDate
        _type = type
        _amount = amount
        _comments = comments

    End Sub

    'Constructors for the data access layer
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        ' Each read names a column and passes a default as the third argument; Int32.MinValue
        ' matches the ID sentinel in Empty.
        _transactionTrackingDataID = MxDataUtility.TryGetValueFromReader(reader, "TransactionTrackingDataID", Int32.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int32.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromReader(reader, "TransactionDate", MxConstants.DATETIME_NULL)
        ' Strings from a reader default to Nothing, whereas the dictionary constructor and Empty
        ' use String.Empty, so a missing value read here does not equal Empty's value.
        _type = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
        _amount = MxDataUtility.TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
        _comments = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Comments", Nothing)

        ' The list constructor passes False so it can keep reading later rows from the same
        ' reader; the default True closes the reader after this single row.
        If closeAfterRead Then reader.Close()

    End Sub

    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        _transactionTrackingDataID = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionTrackingDataID", Int32.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int32.MinValue)
        _transactionDate = MxDataUtility.TryGetValueFromDictionary(dictionary, "TransactionDate", MxConstants.DATETIME_NULL)
        _type = MxDataUtility.TryGetValueFromDictionary(dictionary, "Type", String.Empty)
        _amount = MxDataUtility.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
        _comments = MxDataUtility.TryGetValueFromDictionary(dictionary, "Comments", String.Empty)

    End Sub

#End Region

#Region " Implementation of MxBusinessObject "

    Private _items As Dictionary(Of String, Object)

    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Built once from the fields and then reused; value-type fields are boxed into copies,
            ' so the dictionary tracks later changes only because every setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionTrackingDataID", _transactionTrackingDataID)
                _items.Add("EntityID", _entityID)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("Type", _type)
                _items.Add("Amount", _amount)
                _items.Add("Comments", _comments)
            End If
            ' Returns the cached dictionary itself, so edits a caller makes to it last until any
            ' setter runs.
            Return _items
        End Get
    End Property

#End Region

#Region " Properties "

    Public Property TransactionTrackingDataID() As Integer
        Get
            Return _transactionTrackingDataID
        End Get
        Set(ByVal value As Integer)
            _transactionTrackingDataID = value
            ' Clearing the cache keeps Items in step with the fields; any new setter must do the
            ' same.
            _items = Nothing
        End Set
    End Property

    Public Property EntityID() As Integer
        Get
            Return _entityID
        End Get
        Set(ByVal value As Integer)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Public Property TransactionDate() As Date
        Get
            Return _transactionDate
        End Get
        Set(ByVal value As Date)
            _transactionDate = value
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

    Public Property Amount() As Decimal
        Get
            Return _amount
        End Get
        Set(ByVal value As Decimal)
            _amount = value
            _items = Nothing
        End Set
    End Property

    Public Property Comments() As String
        Get
            Return _comments
        End Get
        Set(ByVal value As String)
            _comments = value
            _items = Nothing
        End Set
    End Property

#End Region

#Region " Empty "

    Public Shared ReadOnly Property Empty() As TransactionTrackingData
        Get
            ' Created lazily through the public setters, each of which also clears the new
            ' instance's cache.
            If _empty Is Nothing Then
                Dim emptyInstance As New TransactionTrackingData
                With emptyInstance
                    .TransactionTrackingDataID = Int32.MinValue
                    .EntityID = Int32.MinValue
                    .TransactionDate = MxConstants.DATETIME_NULL
                    .Type = String.Empty
                    .Amount = Decimal.MinValue
                    .Comments = String.Empty
                End With
                _empty = emptyInstance
            End If
            ' Each call returns this one instance, so a change made through its setters is seen by
            ' every later caller.
            Return _empty
        End Get
    End Property

#End Region

End Class

<Serializable()> _
Public Class TransactionTrackingDataList
    Inherits List(Of TransactionTrackingData)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        'Create the list of items
        With Me
            ' A result with no rows gives an empty list; each row is read with closeAfterRead
            ' False so Read can advance to the next row.
            While (reader.Read())
                .Add(New TransactionTrackingData(reader, False))
            End While
        End With

        'Now close reader
        If Not reader.IsClosed Then reader.Close()
    End Sub

    ''' <summary>
    ''' ToArray copies the element references into an array and the new list copies them again, so
    ''' the returned list is separate from this one while the record objects are shared.
    ''' </summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
