' Defines two entity classes that can be built from data rows, readers, dictionaries or explicit
' values: an importable transfer header with line items and validation, and a tax detail record.
' Each property setter stores a value only when it differs, drops the cached Items dictionary and
' raises a change notification, so Items is rebuilt from the backing fields on its next read.
' Constructors write the fields directly and raise no notifications. For the import record,
' IsValid runs Validate lazily once; Validate checks the header, pushes the record number and
' external validator into each line item, and consults the external validator last.
Imports RENVATEC.Utilities

''' <summary> 
''' Represents the transactiontransfer record imported
''' </summary> 
''' <remarks>
''' </remarks>
<Serializable()> _
Public Class TransactionTransferImport
	Inherits Common.Domain.EntityBase
	Implements IImportable
	#Region " Class Members "
	Private _isValid As Boolean
	Private _validationErrors As New MxEventList
	Private _validator As IValidator
	''' <summary>
	''' Set once Validate finishes. After that, IsValid returns the cached _isValid without running
	''' the checks again.
	''' </summary>
	Private _hasBeenValidated As Boolean = False
	Private _recordNumber As Integer
	''' <summary>
	''' Created with the instance, so LineItems is Nothing only if a caller assigns Nothing through
	''' the setter. Validate iterates it directly.
	''' </summary>
	Private _lineItems As New TransactionTransferDetailImportList
	Private _recordImported As Boolean = False
	''' <summary>
	''' Starts True and changes only through the FieldCountCorrect setter. Validate does not consult
	''' it.
	''' </summary>
	Private _fieldCountMatchesHeader As Boolean = True
	''' <summary>
	''' Lazily built snapshot of the seven data fields returned by Items. Every data-property setter
	''' resets it to Nothing so the next read rebuilds it.
	''' </summary>
	Private _items As Generic.Dictionary(Of String, Object)
	#End Region

	#Region " Public Properties "

	Public Property LineItems As TransactionTransferDetailImportList
		Get
			Return Me._lineItems
		End Get
		Set(ByVal value As TransactionTransferDetailImportList)
			Me._lineItems = value
		End Set
	End Property

	''' <summary>
	''' Always hands out a new empty dictionary and discards assignments, so translations set by
	''' callers are not kept.
	''' </summary>
	<Xml.Serialization.XmlIgnore()>
	Public Property Translations() As Generic.Dictionary(Of String, String) Implements IImportable.Translations
		Get
			Return New Generic.Dictionary(Of String, String)
		End Get
		Set(value As Generic.Dictionary(Of String, String))
			'ignore
		End Set
	End Property
	Public Property RecordNumber() As Integer Implements IImportable.RecordNumber
		Get
			Return Me._recordNumber
		End Get
		Set(ByVal value As Integer)
			Me._recordNumber = value
		End Set
	End Property

	''' <summary>
	''' Builds a readable key from the four header values. For example, FromStoreNumber 12 and
	''' ToStoreNumber 40 give "FromStoreNumber: 12 | ToStoreNumber: 40 | TransferDate: ... |
	''' ReceivedDate: ...", with the dates formatted by String.Format under the current culture.
	''' </summary>
	Public ReadOnly Property RecordIdentifier() As String Implements IImportable.RecordIdentifier
		Get
			Dim aSB As New Text.StringBuilder
			aSB.Append(String.Format("FromStoreNumber: {0} | ", Me.FromStoreNumber))
			aSB.Append(String.Format("ToStoreNumber: {0} | ", Me.ToStoreNumber))
			aSB.Append(String.Format("TransferDate: {0} | ", Me.TransferDate))
			aSB.Append(String.Format("ReceivedDate: {0}", Me.ReceivedDate))
			Return aSB.ToString
		End Get
	End Property

	Public Property RecordImported() As Boolean Implements IImportable.RecordImported
		Get
			Return _recordImported
		End Get
		Set(ByVal value As Boolean)
			_recordImported = value
		End Set
	End Property

	Public Property FieldCountCorrect() As Boolean Implements IImportable.FieldCountCorrect
		Get
			Return Me._fieldCountMatchesHeader
		End Get
		Set(ByVal value As Boolean)
			Me._fieldCountMatchesHeader = value
		End Set
	End Property

	''' <summary>
	''' Always returns a Nullable that has a value, so an unresolved store comes back as
	''' Long.MinValue rather than Nothing.
	''' </summary>
	Public Function GetEntityID() As Nullable(Of Long) Implements IImportable.GetEntityID
		Return New Nullable(Of Long)(Me.FromEntityID)
	End Function

	Public Property ExternalValidator() As IValidator Implements IValidatable.ExternalValidator
		Get
			Return Me._validator
		End Get
		Set(ByVal value As IValidator)
			Me._validator = value
		End Set
	End Property
	Public ReadOnly Property IsValid() As Boolean Implements IImportable.IsValid
		Get
			' Validation runs on the first read only. Values changed afterwards are not rechecked,
			' because nothing in this class clears _hasBeenValidated.
			If Not Me._hasBeenValidated Then
				Validate()
			End If
			Return Me._isValid
		End Get
	End Property

	''' <summary>
	''' Holds the messages Validate appends, including those copied from failing line items.
	''' Validate adds to it only on the first read of IsValid.
	''' </summary>
	Public ReadOnly Property ValidationErrors() As MxEventList Implements IImportable.ValidationErrors
		Get
			Return _validationErrors
		End Get
	End Property

	''' <summary>
	''' Starts from valid and lets each failed check turn _isValid off, so every problem is
	''' collected instead of stopping at the first one. For example, an unresolved ToEntityID plus a
	''' missing ReceivedDate adds two errors and leaves _isValid False.
	''' </summary>
	Private Sub Validate()
		Me._isValid = True

		' The row, reader and dictionary constructors pass Long.MinValue as the fallback for
		' FromEntityID, and Empty assigns it, so here it marks an unresolved store. The message
		' shows FromStoreNumber to say which store it was.
		If Me.FromEntityID = Long.MinValue Then
			Me._isValid = False
			Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Unrecognised Store Number {1}", Me.RecordNumber, Me.FromStoreNumber)))
		End If

		' Same check for the destination. The message text matches the one above and differs only
		' in showing ToStoreNumber.
		If Me.ToEntityID = Long.MinValue Then
			Me._isValid = False
			Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Unrecognised Store Number {1}", Me.RecordNumber, Me.ToStoreNumber)))
		End If

		If Me.TransferDate = MxConstants.DATE_NULL Then
			Me._isValid = False
			Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Transfer Date", Me.RecordNumber)))
		End If

		If Me.ReceivedDate = MxConstants.DATE_NULL Then
			Me._isValid = False
			Me._validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Missing Received Date", Me.RecordNumber)))
		End If

		' Line items are checked even when the header has already failed, so one pass reports
		' header and detail errors together.
		For Each aLineItem As TransactionTransferDetailImport In Me.LineItems
			' The record number and validator are assigned before IsValid is read, so they are in
			' place when the line item evaluates itself. Its errors are then copied into this
			' record's list.
			aLineItem.HeaderRecordNumber = Me.RecordNumber
			aLineItem.ExternalValidator = Me._validator
			If Not aLineItem.IsValid Then
				Me._isValid = False
				Me._validationErrors.AddRange(aLineItem.ValidationErrors)
			End If
		Next
		' The external validator runs only when every built-in and line-item check passed, and its
		' Boolean result replaces _isValid. With no validator, the built-in result stands.
		If Me._isValid AndAlso Me._validator IsNot Nothing Then
			Me._isValid = Me._validator.Validate(Me)
		End If
		' Set last, so an exception thrown part way through leaves the flag False, and the next
		' IsValid read runs Validate again from the start.
		Me._hasBeenValidated = True
	End Sub


	#End Region

	#Region " Public Instance Properties "

	''' <summary>
	''' Every data property follows the same pattern: assign only on a real change, discard the
	''' cached Items dictionary, then raise OnPropertyChanged with the property name.
	''' </summary>
	Public Overridable Property FromStoreNumber() As String
		Get
			Return _fromStoreNumber
		End Get
		Set(ByVal Value As String)
			' The three clauses cover Nothing to a value, a value to a different value, and a
			' value to Nothing. When both sides are Nothing, none of them is true.
			' _fromStoreNumber.Equals is reached only when neither side is Nothing, because OrElse
			' and AndAlso short-circuit.
			If (_fromStoreNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _fromStoreNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _fromStoreNumber Is Nothing) Then
				_fromStoreNumber = Value
				' Cleared so Items rebuilds from the new field values instead of returning the old
				' snapshot.
				_items = Nothing
					OnPropertyChanged("FromStoreNumber")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fromStoreNumber As String

	Public Overridable Property ToStoreNumber() As String
		Get
			Return _toStoreNumber
		End Get
		Set(ByVal Value As String)
			If (_toStoreNumber Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _toStoreNumber.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _toStoreNumber Is Nothing) Then
				_toStoreNumber = Value
				_items = Nothing
					OnPropertyChanged("ToStoreNumber")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _toStoreNumber As String

	Public Overridable Property TransferDate() As DateTime
		Get
			Return _transferDate
		End Get
		Set(ByVal Value As DateTime)
			' Value types are compared with Equals directly; DateTime and Long have no Nothing
			' case.
			If Not _transferDate.Equals(Value) Then
				_transferDate = Value
				_items = Nothing
					OnPropertyChanged("TransferDate")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _transferDate As DateTime

	Public Overridable Property ReceivedDate() As DateTime
		Get
			Return _receivedDate
		End Get
		Set(ByVal Value As DateTime)
			If Not _receivedDate.Equals(Value) Then
				_receivedDate = Value
				_items = Nothing
					OnPropertyChanged("ReceivedDate")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _receivedDate As DateTime

	''' <summary>
	''' Comment is carried into Items but left out of RecordIdentifier, and Validate does not check
	''' it.
	''' </summary>
	Public Overridable Property Comment() As String
		Get
			Return _comment
		End Get
		Set(ByVal Value As String)
			If (_comment Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _comment.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _comment Is Nothing) Then
				_comment = Value
				_items = Nothing
					OnPropertyChanged("Comment")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _comment As String

	''' <summary>
	''' Validate treats an ID of Long.MinValue as an unresolved store.
	''' </summary>
	Public Overridable Property FromEntityID() As Long
		Get
			Return _fromEntityID
		End Get
		Set(ByVal Value As Long)
			If Not _fromEntityID.Equals(Value) Then
				_fromEntityID = Value
				_items = Nothing
					OnPropertyChanged("FromEntityID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _fromEntityID As Long

	Public Overridable Property ToEntityID() As Long
		Get
			Return _toEntityID
		End Get
		Set(ByVal Value As Long)
			If Not _toEntityID.Equals(Value) Then
				_toEntityID = Value
				_items = Nothing
					OnPropertyChanged("ToEntityID")
			End If
		End Set
	End Property
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _toEntityID As Long

	#End Region

	#Region " Constructors "

	''' <summary>
	''' Leaves the strings Nothing, the dates at DateTime's default and the IDs at 0. Long.MinValue,
	''' which Validate flags, is not applied here.
	''' </summary>
	Public Sub New()

	End Sub
	''' <summary>
	''' Writes the backing fields directly, so no change notifications are raised, and LineItems and
	''' RecordNumber keep their defaults.
	''' </summary>
	Public Sub New(ByVal fromStoreNumber As String, toStoreNumber As String, transferDate As DateTime, receivedDate As DateTime, comment As String, fromEntityID As Long, toEntityID As Long)
		MyBase.New()

		Me._fromStoreNumber = fromStoreNumber
		Me._toStoreNumber = toStoreNumber
		Me._transferDate = transferDate
		Me._receivedDate = receivedDate
		Me._comment = comment
		Me._fromEntityID = fromEntityID
		Me._toEntityID = toEntityID

	End Sub

	''' <summary>
	''' Reads each column through DataHelper with a typed fallback: Nothing for strings,
	''' MxConstants.DATETIME_NULL for dates and Long.MinValue for IDs. Validate treats the last of
	''' these as unresolved.
	''' </summary>
	Public Sub New(ByVal row As Data.DataRow)
		MyBase.New()

           Me._fromStoreNumber = Common.Data.DataHelper.TryGetValueFromRow(row, "FromStoreNumber", CType(Nothing, String))
           Me._toStoreNumber = Common.Data.DataHelper.TryGetValueFromRow(row, "ToStoreNumber", CType(Nothing, String))
           Me._transferDate = Common.Data.DataHelper.TryGetValueFromRow(Of DateTime)(row, "TransferDate", MxConstants.DATETIME_NULL)
           Me._receivedDate = Common.Data.DataHelper.TryGetValueFromRow(Of DateTime)(row, "ReceivedDate", MxConstants.DATETIME_NULL)
           Me._comment = Common.Data.DataHelper.TryGetValueFromRow(row, "Comment", CType(Nothing, String))
           Me._fromEntityID = Common.Data.DataHelper.TryGetValueFromRow(row, "FromEntityID", CType(Long.MinValue, Long))
           Me._toEntityID = Common.Data.DataHelper.TryGetValueFromRow(row, "ToEntityID", CType(Long.MinValue, Long))
       End Sub


	''' <summary>
	''' Closes the reader after taking one record, so use the two-argument form when more rows
	''' follow.
	''' </summary>
	Public Sub New(ByVal reader As Data.IDataReader)
		Me.New(reader, True)
	End Sub

	''' <summary>
	''' Reads the current row only, so the caller must already have called Read. The reader is
	''' closed only after all seven fields are taken.
	''' </summary>
	Public Sub New(ByVal reader As Data.IDataReader, ByVal closeAfterRead As Boolean)
		MyBase.New()

           Me._fromStoreNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "FromStoreNumber", CType(Nothing, String))
           Me._toStoreNumber = Common.Data.DataHelper.TryGetValueFromReader(reader, "ToStoreNumber", CType(Nothing, String))
           Me._transferDate = Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "TransferDate", MxConstants.DATETIME_NULL)
           Me._receivedDate = Common.Data.DataHelper.TryGetValueFromReader(Of DateTime)(reader, "ReceivedDate", MxConstants.DATETIME_NULL)
           Me._comment = Common.Data.DataHelper.TryGetValueFromReader(reader, "Comment", CType(Nothing, String))
           Me._fromEntityID = Common.Data.DataHelper.TryGetValueFromReader(reader, "FromEntityID", CType(Long.MinValue, Long))
           Me._toEntityID = Common.Data.DataHelper.TryGetValueFromReader(reader, "ToEntityID", CType(Long.MinValue, Long))
           If closeAfterRead Then reader.Close()
       End Sub

       ''' <summary>
       ''' Differs from the row and reader forms by falling back to String.Empty, not Nothing, for
       ''' the string fields.
       ''' </summary>
       Public Sub New(ByVal dictionary As Collections.IDictionary)
           Me._fromStoreNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FromStoreNumber", String.Empty)
           Me._toStoreNumber = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ToStoreNumber", String.Empty)
           Me._transferDate = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransferDate", MxConstants.DATETIME_NULL)
           Me._receivedDate = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ReceivedDate", MxConstants.DATETIME_NULL)
           Me._comment = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Comment", String.Empty)
           Me._fromEntityID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FromEntityID", Long.MinValue)
           Me._toEntityID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ToEntityID", Long.MinValue)
       End Sub

       ''' <summary>
       ''' Copies through the property setters, so each value that differs from the fresh instance's
       ''' defaults raises a change event; a FromEntityID of 0 raises none. Line items, the record
       ''' number and the validation state are not copied.
       ''' </summary>
       Public Sub New(ByVal source As TransactionTransferImport)
           Me.New()

           FromStoreNumber = source.FromStoreNumber
           ToStoreNumber = source.ToStoreNumber
           TransferDate = source.TransferDate
           ReceivedDate = source.ReceivedDate
           Comment = source.Comment
           FromEntityID = source.FromEntityID
           ToEntityID = source.ToEntityID
       End Sub

	#End Region

       #Region " Public Overrides Properties "

       <Xml.Serialization.XmlIgnore()> _
       Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
           Get
               ' Built once from the backing fields and returned as the same instance until a
               ' setter clears it. The keys match the property names listed by
               ' PropertyInformation.
               If _items Is Nothing Then
                   _items = New Generic.Dictionary(Of String, Object)
                   _items.Add("FromStoreNumber", Me._fromStoreNumber)
                   _items.Add("ToStoreNumber", Me._toStoreNumber)
                   _items.Add("TransferDate", Me._transferDate)
                   _items.Add("ReceivedDate", Me._receivedDate)
                   _items.Add("Comment", Me._comment)
                   _items.Add("FromEntityID", Me._fromEntityID)
                   _items.Add("ToEntityID", Me._toEntityID)
               End If
               Return _items
           End Get
       End Property

       #End Region

       #Region " Public Shared Read Only Properties "

       ''' <summary>
       ''' Built lazily on first access and then shared by every caller. Because it is filled
       ''' through the setters, it holds empty strings, MxConstants.DATETIME_NULL dates and
       ''' Long.MinValue IDs, so Validate on it would report both stores as unresolved.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As TransactionTransferImport
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New TransactionTransferImport
                   With emptyInstance
                       .FromStoreNumber = String.Empty
                       .ToStoreNumber = String.Empty
                       .TransferDate = MxConstants.DATETIME_NULL
                       .ReceivedDate = MxConstants.DATETIME_NULL
                       .Comment = String.Empty
                       .FromEntityID = Long.MinValue
                       .ToEntityID = Long.MinValue
                   End With
                   _empty = emptyInstance
               End If
               Return _empty
           End Get
       End Property
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As TransactionTransferImport

       #End Region

       #Region " Public Shared Methods "

	''' <summary>
	''' Lists the seven data properties by reflection, in the same order as Items. Type.GetProperty
	''' returns Nothing for a name that does not exist, so a renamed property would yield Nothing
	''' here.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
           Dim aPropInfoColl As New RENVATEC.Utilities.PropertyInfoCollection

           Dim aType As Type = GetType(TransactionTransferImport)

           aPropInfoColl.Add(aType.GetProperty("FromStoreNumber"))
           aPropInfoColl.Add(aType.GetProperty("ToStoreNumber"))
           aPropInfoColl.Add(aType.GetProperty("TransferDate"))
           aPropInfoColl.Add(aType.GetProperty("ReceivedDate"))
           aPropInfoColl.Add(aType.GetProperty("Comment"))
           aPropInfoColl.Add(aType.GetProperty("FromEntityID"))
           aPropInfoColl.Add(aType.GetProperty("ToEntityID"))
           Return aPropInfoColl
       End Function

	''' <summary>
	''' The reader column names match the property names, so this returns the same list as
	''' PropertyInformation.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
           Return TransactionTransferImport.PropertyInformation()

       End Function

       #End Region

   End Class

Namespace Sales
	''' <summary> 
	''' Represents the Detail in the TransactionTaxDetail table
	''' </summary> 
	''' <remarks>
	''' </remarks>
	<Serializable()>
	Public Class TransactionTaxDetail
		Inherits Common.Domain.EntityBase
		Implements IFinancialDetail

		Private _items As Generic.Dictionary(Of String, Object)

		#Region " Public Properties "
		#Region " Double Record Values "

		''' <summary>
		''' Exposes the row's own TransactionTaxDetailID under the IFinancialDetail contract; there
		''' is no separate field for it.
		''' </summary>
		Public ReadOnly Property FinancialRecordID As Long Implements IFinancialDetail.FinancialRecordID
			Get
				Return _transactionTaxDetailID
			End Get
		End Property

		#End Region

		#End Region

		#Region " Public Instance Properties "

        Public Overridable Property TransactionTaxDetailID() As Long
            Get
                Return _transactionTaxDetailID
            End Get
            Set(ByVal Value As Long)
                If Not _transactionTaxDetailID.Equals(Value) Then
					_transactionTaxDetailID = Value
					_items = Nothing
						OnPropertyChanged("TransactionTaxDetailID")
				End If
			End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionTaxDetailID As Long

        Public Overridable Property TransactionSummaryID() As Long
            Get
                Return _transactionSummaryID
            End Get
            Set(ByVal Value As Long)
                If Not _transactionSummaryID.Equals(Value) Then
					_transactionSummaryID = Value
					_items = Nothing
						OnPropertyChanged("TransactionSummaryID")
				End If
			End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionSummaryID As Long

        ''' <summary>
        ''' The type is Short, so the fallback elsewhere is Short.MinValue, not Long.MinValue.
        ''' </summary>
        Public Overridable Property TaxDetailTypeID() As Short
            Get
                Return _taxDetailTypeID
            End Get
            Set(ByVal Value As Short)
                If Not _taxDetailTypeID.Equals(Value) Then
					_taxDetailTypeID = Value
					_items = Nothing
						OnPropertyChanged("TaxDetailTypeID")
				End If
			End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _taxDetailTypeID As Short

        Public Overridable Property Amount() As Decimal
            Get
                Return _amount
            End Get
            Set(ByVal Value As Decimal)
                If Not _amount.Equals(Value) Then
					_amount = Value
					_items = Nothing
						OnPropertyChanged("Amount")
				End If
			End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _amount As Decimal

        Public Overridable Property Code() As String
            Get
                Return _code
            End Get
            Set(ByVal Value As String)
                If (_code Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _code.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _code Is Nothing) Then
					_code = Value
					_items = Nothing
						OnPropertyChanged("Code")
				End If
			End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _code As String

        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal Value As String)
                If (_description Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _description.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _description Is Nothing) Then
					_description = Value
					_items = Nothing
						OnPropertyChanged("Description")
				End If
			End Set
        End Property
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String

        #End Region

		#Region " Constructors "

        Public Sub New()

        End Sub
        ''' <summary>
        ''' Assigns the six fields directly, so no change events are raised.
        ''' </summary>
        Public Sub New(ByVal transactionTaxDetailID As Long, ByVal transactionSummaryID As Long, ByVal taxDetailTypeID As Short, ByVal amount As Decimal, ByVal code As String, ByVal description As String)
            MyBase.New()

            Me._transactionTaxDetailID = transactionTaxDetailID
            Me._transactionSummaryID = transactionSummaryID
            Me._taxDetailTypeID = taxDetailTypeID
            Me._amount = amount
            Me._code = code
            Me._description = description

        End Sub
		''' <summary>
		''' Closes the reader after one record.
		''' </summary>
		Public Sub New(ByVal reader As Data.IDataReader)
			Me.New(reader, True)
		End Sub

		''' <summary>
		''' Falls back to the MinValue of each numeric type and to Nothing for strings.
		''' Decimal.MinValue for Amount keeps a fallback amount distinguishable from a real 0.
		''' </summary>
		Public Sub New(ByVal reader As Data.IDataReader, ByVal closeAfterRead As Boolean)
			MyBase.New()

            Me._transactionTaxDetailID = Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionTaxDetailID", CType(Long.MinValue, Long))
            Me._transactionSummaryID = Common.Data.DataHelper.TryGetValueFromReader(reader, "TransactionSummaryID", CType(Long.MinValue, Long))
            Me._taxDetailTypeID = Common.Data.DataHelper.TryGetValueFromReader(reader, "TaxDetailTypeID", CType(Short.MinValue, Short))
            Me._amount = Common.Data.DataHelper.TryGetValueFromReader(reader, "Amount", CType(Decimal.MinValue, Decimal))
            Me._code = Common.Data.DataHelper.TryGetValueFromReader(reader, "Code", CType(Nothing, String))
            Me._description = Common.Data.DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
            ' The reader is closed only after all six columns are read.
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses String.Empty rather than Nothing as the string fallback, and relies on the implicit
        ''' base constructor call.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._transactionTaxDetailID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionTaxDetailID", Long.MinValue)
            Me._transactionSummaryID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryID", Long.MinValue)
            Me._taxDetailTypeID = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "TaxDetailTypeID", Short.MinValue)
            Me._amount = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
            Me._code = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Code", String.Empty)
            Me._description = Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        End Sub

		#End Region

		#Region " Public Overrides Properties "

		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
			Get
				' Same lazy snapshot as the import class: six entries keyed by property name,
				' rebuilt after any setter sets _items to Nothing.
				If _items Is Nothing Then
					_items = New Generic.Dictionary(Of String, Object)
					_items.Add("TransactionTaxDetailID", Me._transactionTaxDetailID)
					_items.Add("TransactionSummaryID", Me._transactionSummaryID)
					_items.Add("TaxDetailTypeID", Me._taxDetailTypeID)
					_items.Add("Amount", Me._amount)
					_items.Add("Code", Me._code)
					_items.Add("Description", Me._description)
				End If
				Return _items
			End Get
		End Property

		#End Region

		#Region " Public Shared Read Only Properties "

		''' <summary>
		''' Shared instance, created on first access through the setters, with MinValue in every
		''' numeric field and empty strings.
		''' </summary>
		Public Shared ReadOnly Property Empty() As TransactionTaxDetail
			Get
				If _empty Is Nothing Then
					Dim emptyInstance As New TransactionTaxDetail
					With emptyInstance
						.TransactionTaxDetailID = Long.MinValue
						.TransactionSummaryID = Long.MinValue
						.TaxDetailTypeID = Short.MinValue
						.Amount = Decimal.MinValue
						.Code = String.Empty
						.Description = String.Empty

					End With
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As TransactionTaxDetail

		#End Region

		#Region " Public Shared Methods "

		''' <summary>
		''' Reflects the six data properties in the order Items uses.
		''' </summary>
		Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
			Dim propColl As New RENVATEC.Utilities.PropertyInfoCollection
			Dim type As Type = GetType(TransactionTaxDetail)

            propColl.Add(type.GetProperty("TransactionTaxDetailID"))
            propColl.Add(type.GetProperty("TransactionSummaryID"))
            propColl.Add(type.GetProperty("TaxDetailTypeID"))
            propColl.Add(type.GetProperty("Amount"))
            propColl.Add(type.GetProperty("Code"))
            propColl.Add(type.GetProperty("Description"))

            Return propColl
        End Function

        Public Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Return PropertyInformation() 'no diffence w/r domain
        End Function
		#End Region

	End Class
End Namespace
