' Holds one refund record linked to a transaction summary: a nullable refund ID, summary ID,
' refund type, nullable authoriser ID, authoriser name and nullable parent POS transaction ID,
' plus a list type that loads many records from a data reader. Objects are filled from explicit
' values, the reader's current row or a dictionary; there is no DataRow constructor here. The
' nullable fields keep Nothing as a real state: Items stores Nothing for them, and their setters
' treat a move to or from Nothing as a change. As in the other entities, a real property change
' clears the Items cache and raises a notification, and CreateReader exposes the list through the
' six properties that PropertyInformation names.
Namespace Sales

    ''' <summary>
    ''' Represents a TransactionRefund business object.  
    ''' </summary>
    <Serializable()> _
    Public Class TransactionRefund

        Inherits Brinofen.Common.Domain.EntityBase

#Region "Data Elements"
        ''' <summary>
        ''' Nothing is a valid state here: it is the default both loading constructors pass for this
        ''' field and the value Empty holds.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionRefundID As Long?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionSummaryID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _refundTypeID As Int16
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _authoriserID As Integer?
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _authoriserName As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _parentPOSTransactionID As Long?
        Private _items As Generic.Dictionary(Of String, Object)
#End Region

#Region "Constructors"

        Public Sub New()

        End Sub

        ''' <summary>
        ''' Stores the arguments without going through the setters, so no notifications fire and
        ''' Nothing in a nullable argument is kept as is.
        ''' </summary>
        Public Sub New(ByVal transactionRefundID As Long?, ByVal transactionSummaryID As Long, ByVal refundTypeID As Int16, ByVal authoriserID As Integer?, ByVal authoriserName As String, ByVal parentPOSTransactionID As Long?)
            _transactionRefundID = transactionRefundID
            _transactionSummaryID = transactionSummaryID
            _refundTypeID = refundTypeID
            _authoriserID = authoriserID
            _authoriserName = authoriserName
            _parentPOSTransactionID = parentPOSTransactionID
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' CType(Nothing, Long?) gives a typed null, so the default stays null; a bare Nothing
            ' converted to Long would become 0. The non-nullable fields get MinValue defaults
            ' instead.
            _transactionRefundID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionRefundID", CType(Nothing, Long?))
            _transactionSummaryID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", Long.MinValue)
            _refundTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "RefundTypeID", Int16.MinValue)
            _authoriserID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "AuthoriserID", CType(Nothing, Integer?))
            _authoriserName = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "AuthoriserName", CStr(Nothing))
            _parentPOSTransactionID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ParentPOSTransactionID", CType(Nothing, Long?))

            ' Closes only on request; the list constructor passes False so it can keep calling
            ' Read.
            If closeAfterRead Then
                reader.Close()
            End If

        End Sub

        Public Sub New(ByVal dictionary As IDictionary)

            ' Nullable fields keep a null default, while AuthoriserName gets String.Empty rather
            ' than Nothing, matching Empty.
            _transactionRefundID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionRefundID", CType(Nothing, Long?))
            _transactionSummaryID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
            _refundTypeID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "RefundTypeID", Int16.MinValue)
            _authoriserID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AuthoriserID", CType(Nothing, Integer?))
            _authoriserName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "AuthoriserName", String.Empty)
            _parentPOSTransactionID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ParentPOSTransactionID", CType(Nothing, Long?))

        End Sub

#End Region

#Region "Public Properties"

        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
            Get
                ' A nullable field with no value boxes to Nothing, so its entry exists with a
                ' Nothing value; with a value it boxes to a plain Long or Integer.
                If _items Is Nothing Then
                    _items = New Generic.Dictionary(Of String, Object)
                    _items.Add("TransactionRefundID", _transactionRefundID)
                    _items.Add("TransactionSummaryID", _transactionSummaryID)
                    _items.Add("RefundTypeID", _refundTypeID)
                    _items.Add("AuthoriserID", _authoriserID)
                    _items.Add("AuthoriserName", _authoriserName)
                    _items.Add("ParentPOSTransactionID", _parentPOSTransactionID)
                End If
                Return _items
            End Get
        End Property

        Public Overridable Property TransactionRefundID() As Long?
            Get
                Return _transactionRefundID
            End Get
            Set(ByVal value As Long?)
                ' Short-circuiting means .Value is read only when both sides have values. Traces:
                ' 7 over 7 is ignored; Nothing to 7 passes the first clause; 7 to Nothing passes
                ' the third; Nothing over Nothing is ignored. AuthoriserID and
                ' ParentPOSTransactionID use the same test.
                If _transactionRefundID Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  _transactionRefundID.Value <> value) OrElse _
                 (value Is Nothing AndAlso _transactionRefundID IsNot Nothing) Then
                    _transactionRefundID = value
                    _items = Nothing
                    OnPropertyChanged("TransactionRefundID")
                End If
            End Set
        End Property

        Public Overridable Property TransactionSummaryID() As Long
            Get
                Return _transactionSummaryID
            End Get
            Set(ByVal value As Long)
                ' CObj boxing never yields Nothing for a Long, so only the Not Equals clause
                ' decides. RefundTypeID's Int16 test works the same way.
                If CObj(_transactionSummaryID) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _transactionSummaryID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_transactionSummaryID) IsNot Nothing) Then
                    _transactionSummaryID = value
                    _items = Nothing
                    OnPropertyChanged("TransactionSummaryID")
                End If
            End Set
        End Property

        Public Overridable Property RefundTypeID() As Int16
            Get
                Return _refundTypeID
            End Get
            Set(ByVal value As Int16)
                If CObj(_refundTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing _
                 OrElse (CObj(value) IsNot Nothing AndAlso _
                  Not _refundTypeID.Equals(value)) OrElse _
                 (CObj(value) Is Nothing AndAlso CObj(_refundTypeID) IsNot Nothing) Then
                    _refundTypeID = value
                    _items = Nothing
                    OnPropertyChanged("RefundTypeID")
                End If
            End Set
        End Property

        Public Overridable Property AuthoriserID() As Integer?
            Get
                Return _authoriserID
            End Get
            Set(ByVal value As Integer?)
                If _authoriserID Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  _authoriserID.Value <> value) OrElse _
                 (value Is Nothing AndAlso _authoriserID IsNot Nothing) Then
                    _authoriserID = value
                    _items = Nothing
                    OnPropertyChanged("AuthoriserID")
                End If
            End Set
        End Property

        Public Overridable Property AuthoriserName() As String
            Get
                Return _authoriserName
            End Get
            Set(ByVal value As String)
                If _authoriserName Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  Not _authoriserName.Equals(value)) OrElse _
                 (value Is Nothing AndAlso _authoriserName IsNot Nothing) Then
                    _authoriserName = value
                    _items = Nothing
                    OnPropertyChanged("AuthoriserName")
                End If
            End Set
        End Property

        Public Overridable Property ParentPOSTransactionID() As Long?
            Get
                Return _parentPOSTransactionID
            End Get
            Set(ByVal value As Long?)
                If _parentPOSTransactionID Is Nothing AndAlso value IsNot Nothing _
                 OrElse (value IsNot Nothing AndAlso _
                  _parentPOSTransactionID.Value <> value) OrElse _
                 (value Is Nothing AndAlso _parentPOSTransactionID IsNot Nothing) Then
                    _parentPOSTransactionID = value
                    _items = Nothing
                    OnPropertyChanged("ParentPOSTransactionID")
                End If
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As TransactionRefund
        Public Shared ReadOnly Property [Empty]() As TransactionRefund
            Get
                ' Stored in the shared field first, then filled through the setters. Setting the
                ' three nullable properties to Nothing over fields that are already Nothing
                ' changes nothing and raises no notification; the MinValue and String.Empty
                ' assignments do raise one.
                If _empty Is Nothing Then
                    _empty = New TransactionRefund
                    With _empty
                        .TransactionRefundID = Nothing
                        .TransactionSummaryID = Long.MinValue
                        .RefundTypeID = Int16.MinValue
                        .AuthoriserID = Nothing
                        .AuthoriserName = String.Empty
                        .ParentPOSTransactionID = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Reflects the six properties by name in a fixed order and returns a fresh collection on
        ''' each call.
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim col As New RENVATEC.Utilities.PropertyInfoCollection
            With GetType(TransactionRefund)
                col.Add(.GetProperty("TransactionRefundID"))
                col.Add(.GetProperty("TransactionSummaryID"))
                col.Add(.GetProperty("RefundTypeID"))
                col.Add(.GetProperty("AuthoriserID"))
                col.Add(.GetProperty("AuthoriserName"))
                col.Add(.GetProperty("ParentPOSTransactionID"))
            End With
            Return col
        End Function

        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Represents a TransactionRefund collection.  
    ''' </summary>
    <Serializable()> _
    Public Class TransactionRefundList
        Inherits Generic.List(Of Brinofen.BusinessObjects.Sales.TransactionRefund)


#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of Brinofen.BusinessObjects.Sales.TransactionRefund))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Builds one object per row, passing False so the reader survives to the next Read. There
        ''' is no Try/Finally here: if Read or an entity constructor throws, control leaves before
        ''' the close step and this constructor does not close the reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()

            Do While reader.Read
                MyBase.Add(New Brinofen.BusinessObjects.Sales.TransactionRefund(reader, False))
            Loop
            ' Skips Close when the reader is already closed; when closeAfterRead is False, the
            ' caller keeps responsibility for closing it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Sub

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Returns a new list typed as the base entity that holds the same objects; changes to its
        ''' membership don't affect this list.
        ''' </summary>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            Return New List(Of Brinofen.Common.Domain.EntityBase)(ToArray())
        End Function

        ''' <summary>
        ''' Hands this list and ReaderPropertyInformation to the reader, so it uses the six
        ''' properties in the order PropertyInformation lists them.
        ''' </summary>
        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of Brinofen.BusinessObjects.Sales.TransactionRefund)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader( _
                      Of Brinofen.BusinessObjects.Sales.TransactionRefund)(Me, Brinofen.BusinessObjects.Sales.TransactionRefund.ReaderPropertyInformation)
        End Function

#End Region

    End Class


End Namespace
