' Holds one tax-exempt transaction record: an entity ID, transaction date, customer name,
' tax-exempt ID, amount and an InOutDel value. Constructors fill the fields from explicit values,
' a DataRow, the current reader row or a dictionary. The properties raise a change notification
' only on a real change, and Items lazily caches the fields by name until a setter clears it. The
' row, reader and dictionary constructors pass zero for the numbers and MxConstants.DATETIME_NULL
' for the date as the helper's third argument, the same values the Empty instance sets.
Namespace Sales.Reporting

    ''' <summary>
    ''' Represents a TaxExemptTransaction business object.  
    ''' </summary>
    <Serializable()> _
    Public Class TaxExemptTransaction

        Inherits Brinofen.Common.Domain.EntityBase

#Region "Data Elements"
        ''' <summary>
        ''' The initializers give EntityID and Amount zero on a parameterless instance; a new
        ''' instance's InOutDel is also zero, so all three already match what Empty assigns.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Long = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionDate As DateTime
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _customerName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxExemptID As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal = 0
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _inOutDel As Int32
        Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Constructors"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so no change notification is raised during construction.
        ''' </summary>
        Public Sub New(ByVal entityID As Long, ByVal transactionDate As DateTime, ByVal customerName As String, ByVal taxExemptID As String, ByVal amount As Decimal, ByVal inOutDel As Int32)
            _entityID = entityID
            _transactionDate = transactionDate
            _customerName = customerName
            _taxExemptID = taxExemptID
            _amount = amount
            _inOutDel = inOutDel
        End Sub

        ''' <summary>
        ''' The third arguments are typed literals (0L for Long, 0D for Decimal, plain 0 for Int32),
        ''' so each matches the type of the field it fills. Text columns get a Nothing string here.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "EntityID", 0L)
            _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _customerName = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "CustomerName", CStr(Nothing))
            _taxExemptID = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "TaxExemptID", CStr(Nothing))
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "Amount", 0D)
            _inOutDel = Brinofen.Common.Data.DataHelper.TryGetValueFromRow(row, "InOutDel", 0)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads only the current row and never calls Read, so the caller must have advanced the
        ''' reader first. The single-argument form above passes True and therefore closes the reader
        ''' after this one row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "EntityID", 0L)
            _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _customerName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "CustomerName", CStr(Nothing))
            _taxExemptID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TaxExemptID", CStr(Nothing))
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Amount", 0D)
            _inOutDel = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "InOutDel", 0)

            ' Passing False leaves the reader open for the caller to read further rows.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Text fields get String.Empty rather than the Nothing used by the row and reader
        ''' constructors, so every argument here matches Empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _entityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", 0L)
            _transactionDate = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", RENVATEC.Utilities.MxConstants.DATETIME_NULL)
            _customerName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "CustomerName", String.Empty)
            _taxExemptID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TaxExemptID", String.Empty)
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Amount", 0D)
            _inOutDel = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "InOutDel", 0)

        End Sub

#End Region

#Region "Public Properties"

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' Built on first read after construction or after a setter cleared it. Value-type
                ' fields are boxed into the dictionary, so the entries are copies that won't
                ' follow later field changes until the cache is rebuilt.
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("TransactionDate", _transactionDate)
                    _items.Add("CustomerName", _customerName)
                    _items.Add("TaxExemptID", _taxExemptID)
                    _items.Add("Amount", _amount)
                    _items.Add("InOutDel", _inOutDel)
                End If
                Return _items
            End Get
        End Property

        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' CObj on a Long never yields Nothing, so only the Not Equals clause can be True:
                ' setting 12 over 12 is ignored, while 13 over 12 stores the value, clears Items
                ' and raises the notification.
                If CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _entityID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property TransactionDate() As DateTime
            Get
                Return _transactionDate
            End Get
            Set(ByVal value As DateTime)
                ' DateTime.Equals compares ticks and ignores Kind, so assigning a date with the
                ' same ticks but a different Kind is treated as no change and keeps the old Kind.
                If CObj(_transactionDate) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _transactionDate.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_transactionDate) IsNot Nothing) Then
                    _transactionDate = value
                    _items = Nothing
                    OnPropertyChanged("TransactionDate")
                End If
            End Set
        End Property

        Public Overridable Property CustomerName() As String
            Get
                Return _customerName
            End Get
            Set(ByVal value As String)
                ' Ordinal, case-sensitive comparison; short-circuiting means Equals is never
                ' called on a Nothing field. TaxExemptID uses the same test.
                If _customerName Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  Not _customerName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _customerName IsNot Nothing) Then
                    _customerName = value
                    _items = Nothing
                    OnPropertyChanged("CustomerName")
                End If
            End Set
        End Property

        Public Overridable Property TaxExemptID() As String
            Get
                Return _taxExemptID
            End Get
            Set(ByVal value As String)
                If _taxExemptID Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  Not _taxExemptID.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _taxExemptID IsNot Nothing) Then
                    _taxExemptID = value
                    _items = Nothing
                    OnPropertyChanged("TaxExemptID")
                End If
            End Set
        End Property

        Public Overridable Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal value As Decimal)
                ' Decimal.Equals compares numeric value, so setting 1.00 over 1.0 is not a change:
                ' the old scale is kept and no notification is raised.
                If CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _amount.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_amount) IsNot Nothing) Then
                    _amount = value
                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        Public Overridable Property InOutDel() As Int32
            Get
                Return _inOutDel
            End Get
            Set(ByVal value As Int32)
                ' As with the other value types, the test reduces to Not Equals; setting 0 on a
                ' fresh instance changes nothing.
                If CObj(_inOutDel) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _inOutDel.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_inOutDel) IsNot Nothing) Then
                    _inOutDel = value
                    _items = Nothing
                    OnPropertyChanged("InOutDel")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TaxExemptTransaction
        ''' <summary>
        ''' Created on first access and shared by all callers. Setting EntityID, Amount and InOutDel
        ''' to 0 over fields that are already zero raises nothing, so only the properties whose
        ''' value actually moves raise a notification.
        ''' </summary>
        Public Shared ReadOnly Property [Empty]() As TaxExemptTransaction
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New TaxExemptTransaction
                    With emptyInstance
                        .EntityID = 0
                        .TransactionDate = RENVATEC.Utilities.MxConstants.DATETIME_NULL
                        .CustomerName = String.Empty
                        .TaxExemptID = String.Empty
                        .Amount = 0
                        .InOutDel = 0
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Reflects over the six public properties by name and adds them in declaration order,
        ''' returning a new collection on each call.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim col As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(TaxExemptTransaction)
                col.Add(.GetProperty("EntityID"))
                col.Add(.GetProperty("TransactionDate"))
                col.Add(.GetProperty("CustomerName"))
                col.Add(.GetProperty("TaxExemptID"))
                col.Add(.GetProperty("Amount"))
                col.Add(.GetProperty("InOutDel"))
            End With
            Return col
        End Function

        ''' <summary>
        ''' Returns the same collection PropertyInformation builds.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
