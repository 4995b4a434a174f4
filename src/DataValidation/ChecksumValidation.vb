' Holds six checksum figures for one entity and business day, and fills them from a data reader
' row, from a dictionary, or from direct values. ChecksumValidationList moves the reader from row
' to row and builds one ChecksumValidation per row without closing the reader, then closes it once
' at the end. The setters and the lazily built Items dictionary share the _items cache, and every
' real change clears it. PropertyInformation lists the property set that CreateReader turns into a
' reader over a whole list.
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace DataValidation

    <Serializable()> _
    Public Class ChecksumValidation
        Inherits EntityBase

        Public Sub New()
        End Sub

        Public Sub New(ByVal entityID As Long, ByVal businessDay As Date, ByVal totalCheckSumCount As Double, ByVal totalCheckSumAmount As Decimal, ByVal checksumTranCount As Decimal, ByVal checksumDebitTotal As Decimal)
            _entityID = entityID
            _businessDay = businessDay
            _totalCheckSumCount = totalCheckSumCount
            _totalCheckSumAmount = totalCheckSumAmount
            _checksumTranCount = checksumTranCount
            _checksumDebitTotal = checksumDebitTotal
        End Sub

        ''' <summary>
        ''' Reads the reader's current row, so the caller must already have called Read, and then
        ''' closes the reader; this suits a reader that holds a single row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Columns are found by name, and the second argument of each lookup is the same value that
        ''' Empty gives that field. Pass closeAfterRead False while more rows follow, as
        ''' ChecksumValidationList does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _entityID = reader.TryGetValueFromReader("EntityID", CLng(0))
            _businessDay = reader.TryGetValueFromReader("BusinessDay", MxConstants.DATETIME_NULL)
            _totalCheckSumCount = reader.TryGetValueFromReader("TotalCheckSumCount", Double.MinValue)
            _totalCheckSumAmount = reader.TryGetValueFromReader("TotalCheckSumAmount", Decimal.MinValue)
            _checksumTranCount = reader.TryGetValueFromReader("ChecksumTranCount", Decimal.MinValue)
            _checksumDebitTotal = reader.TryGetValueFromReader("ChecksumDebitTotal", Decimal.MinValue)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' The keys match the ones Items writes, and a Dictionary(Of String, Object) also
        ''' implements IDictionary, so an Items dictionary can be passed straight in here.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _entityID = dictionary.TryGetValueFromDictionary("EntityID", CLng(0))
            _businessDay = dictionary.TryGetValueFromDictionary("BusinessDay", MxConstants.DATETIME_NULL)
            _totalCheckSumCount = dictionary.TryGetValueFromDictionary("TotalCheckSumCount", Double.MinValue)
            _totalCheckSumAmount = dictionary.TryGetValueFromDictionary("TotalCheckSumAmount", Decimal.MinValue)
            _checksumTranCount = dictionary.TryGetValueFromDictionary("ChecksumTranCount", Decimal.MinValue)
            _checksumDebitTotal = dictionary.TryGetValueFromDictionary("ChecksumDebitTotal", Decimal.MinValue)
        End Sub

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _businessDay As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalCheckSumCount As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _totalCheckSumAmount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _checksumTranCount As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _checksumDebitTotal As Decimal

        ''' <summary>
        ''' A single instance is shared by all callers and created on the first call to Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ChecksumValidation
        ''' <summary>
        ''' Is Nothing until Items is first read, and is set back to Nothing by every setter that
        ''' changes a value.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' Raises PropertyChanged only when the value really changes. The cache is cleared
                ' before the event, so a handler that reads Items during the event gets the
                ' new value.
                If Not _entityID.Equals(value) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDay() As Date
            Get
                Return _businessDay
            End Get
            Set(ByVal value As Date)
                If Not _businessDay.Equals(value) Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        Public Overridable Property TotalCheckSumCount() As Double
            Get
                Return _totalCheckSumCount
            End Get
            Set(ByVal value As Double)
                ' Double.Equals treats NaN as equal to NaN, so assigning NaN over NaN raises no
                ' event.
                If Not _totalCheckSumCount.Equals(value) Then
                    _totalCheckSumCount = value
                    _items = Nothing
                    OnPropertyChanged("TotalCheckSumCount")
                End If
            End Set
        End Property

        Public Overridable Property TotalCheckSumAmount() As Decimal
            Get
                Return _totalCheckSumAmount
            End Get
            Set(ByVal value As Decimal)
                If Not _totalCheckSumAmount.Equals(value) Then
                    _totalCheckSumAmount = value
                    _items = Nothing
                    OnPropertyChanged("TotalCheckSumAmount")
                End If
            End Set
        End Property

        Public Overridable Property ChecksumTranCount() As Decimal
            Get
                Return _checksumTranCount
            End Get
            Set(ByVal value As Decimal)
                If Not _checksumTranCount.Equals(value) Then
                    _checksumTranCount = value
                    _items = Nothing
                    OnPropertyChanged("ChecksumTranCount")
                End If
            End Set
        End Property

        Public Overridable Property ChecksumDebitTotal() As Decimal
            Get
                Return _checksumDebitTotal
            End Get
            Set(ByVal value As Decimal)
                If Not _checksumDebitTotal.Equals(value) Then
                    _checksumDebitTotal = value
                    _items = Nothing
                    OnPropertyChanged("ChecksumDebitTotal")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Built from the current fields on first read, then returned as the same dictionary object
        ''' until a setter clears _items. Edits a caller makes to that dictionary never reach the
        ''' fields. XmlIgnore keeps this derived view out of XML serialization.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("BusinessDay", _businessDay)
                    _items.Add("TotalCheckSumCount", _totalCheckSumCount)
                    _items.Add("TotalCheckSumAmount", _totalCheckSumAmount)
                    _items.Add("ChecksumTranCount", _checksumTranCount)
                    _items.Add("ChecksumDebitTotal", _checksumDebitTotal)
                End If
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Every call returns the same instance, so setting a property on it changes what all later
        ''' callers receive. The values go through the setters: EntityID is already 0 on a new
        ''' instance and raises no event, while the MinValue assignments do.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ChecksumValidation
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New ChecksumValidation
                    With emptyInstance
                        .EntityID = CLng(0)
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .TotalCheckSumCount = Double.MinValue
                        .TotalCheckSumAmount = Decimal.MinValue
                        .ChecksumTranCount = Decimal.MinValue
                        .ChecksumDebitTotal = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Returns a new collection on each call, built by reflection in this order.
        ''' Type.GetProperty returns Nothing for a name with no matching public property, so
        ''' renaming a property without updating its string here puts Nothing into the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim result As New PropertyInfoCollection
            With GetType(ChecksumValidation)
                result.Add(.GetProperty("EntityID"))
                result.Add(.GetProperty("BusinessDay"))
                result.Add(.GetProperty("TotalCheckSumCount"))
                result.Add(.GetProperty("TotalCheckSumAmount"))
                result.Add(.GetProperty("ChecksumTranCount"))
                result.Add(.GetProperty("ChecksumDebitTotal"))
            End With
            Return result
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class


    <Serializable()> _
    Public Class ChecksumValidationList
        Inherits System.Collections.Generic.List(Of ChecksumValidation)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of ChecksumValidation))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row is built with closeAfterRead False, so the reader stays open for the next Read.
        ''' Finally closes the reader once, even when a row throws, but only if closeAfterRead is
        ''' True and the reader is still open. A result with no rows leaves the list empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    MyBase.Add(New ChecksumValidation(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Copies the element references into a new list typed as the base class. The records are
        ''' shared, not cloned, but adding to or removing from either list leaves the other
        ''' unchanged.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Pairs this list with the property set from ReaderPropertyInformation. A property added
        ''' to the class but not listed in PropertyInformation is left out of that set.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ChecksumValidation)
            Return New MxBusinessObjectDataReader(Of ChecksumValidation)(Me, ChecksumValidation.ReaderPropertyInformation)
        End Function

    End Class

End Namespace
