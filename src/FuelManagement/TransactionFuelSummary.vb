Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Reflection
Imports System.ComponentModel
Imports System.Collections
Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace FuelManagement
	''' <summary>
	''' Represents a TransactionFuelSummary in the TransactionFuelSummary table.
    ''' </summary>
    <Serializable()> Public Class TransactionFuelSummary
        Inherits EntityBase

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionFuelSummaryID As Long?
        ''' <summary>
        ''' A non-nullable Long, so an absent value is held as 0. The same applies to _operatorID
        ''' and _authorisedByUserID.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _type As String
        ''' <summary>
        ''' Date cannot be Nothing. An unset time is held as MxConstants.DATETIME_NULL, both here
        ''' and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _transactionTime As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _businessDay As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _comment As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operatorID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _authorisedByUserID As Long

#End Region

#Region "Constructors"

        ''' <summary>
        ''' Creates a new TransactionFuelSummary object.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Creates a new TransactionFuelSummary object from the specified field values.
        ''' </summary>
        Public Sub New(ByVal transactionFuelSummaryID As Long?, ByVal entityID As Long, ByVal type As String, ByVal transactionTime As Date, ByVal businessDay As Date, ByVal comment As String, ByVal operatorID As Long, ByVal authorisedByUserID As Long)
            _transactionFuelSummaryID = transactionFuelSummaryID
            _entityID = entityID
            _type = type
            _transactionTime = transactionTime
            _businessDay = businessDay
            _comment = comment
            _operatorID = operatorID
            _authorisedByUserID = authorisedByUserID
        End Sub

		#Region "Reader Constructors"
        ''' <summary>
        ''' Creates a new TransactionFuelSummary object by reading the first record of an IDataReader.
        ''' </summary>
        ''' <param name="reader">IDataReader to populate object from (the object is closed after the first record has been read).</param>
        Public Sub New(ByVal reader As IDataReader)
            ' This overload always closes the reader after one record. Use the two-argument
            ' overload when iterating rows.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Creates a new TransactionFuelSummary object by reading the first record of an IDataReader.
        ''' </summary>
        ''' <param name="reader">IDataReader to populate object from.</param>
        ''' <param name="closeAfterRead">Specifies whether the IDataReader should be closed after reading the first record.</param>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Populate fields from the IDataReader
            _transactionFuelSummaryID = MxDataUtility.TryGetValueFromReader(Of Long?)(reader, "TransactionFuelSummaryID", Nothing)
            ' The Nothing default becomes 0 for a Long, so a stored 0 and a missing EntityID look
            ' the same.
            _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Nothing)
            _type = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
            ' DATETIME_NULL is passed as the default so a missing date matches the value Empty
            ' uses.
            _transactionTime = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "TransactionTime", MxConstants.DATETIME_NULL)
            _businessDay = MxDataUtility.TryGetValueFromReader(Of Date)(reader, "BusinessDay", MxConstants.DATETIME_NULL)
            _comment = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Comment", Nothing)
            _operatorID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "OperatorID", Nothing)
            ' AuthorisedByUserID is 0 when no authorising user was read. Only transactions that
            ' needed manager authorisation are described as having one.
            _authorisedByUserID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "AuthorisedByUserID", Nothing)
            ' Close the IDataReader (if necessary)
            If closeAfterRead Then
                ' Closing here ends the whole result set, not just this record.
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Creates a new TransactionFuelSummary object by reading the current line of a dictionary.
        ''' </summary>
        ''' <param name="dictionary">Dictionary object to populate object from.</param>
        Public Sub New(ByVal dictionary As IDictionary)
            _transactionFuelSummaryID = MxDataUtility.TryGetValueFromDictionary(Of Long?)(dictionary, "TransactionFuelSummaryID", Nothing)
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Nothing)
            _type = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Type", Nothing)
            ' The dictionary path uses the same defaults as the reader path, so both produce equal
            ' objects for the same missing keys.
            _transactionTime = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "TransactionTime", MxConstants.DATETIME_NULL)
            _businessDay = MxDataUtility.TryGetValueFromDictionary(Of Date)(dictionary, "BusinessDay", MxConstants.DATETIME_NULL)
            _comment = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Comment", Nothing)
            _operatorID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "OperatorID", Nothing)
            _authorisedByUserID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "AuthorisedByUserID", Nothing)
        End Sub

        #End Region
#End Region

#Region "Virtual Properties"

        ''' <summary>
        ''' Gets or sets the TransactionFuelSummaryID value.
        ''' </summary>
        Public Overridable Property TransactionFuelSummaryID() As Long?
            Get
                Return _transactionFuelSummaryID
            End Get
            Set(ByVal value As Long?)
                ' A lifted <> with a Nothing operand is not True, so changes to or from Nothing are
                ' tested on their own first.
                If (_transactionFuelSummaryID Is Nothing AndAlso value IsNot Nothing) OrElse (value Is Nothing AndAlso _transactionFuelSummaryID IsNot Nothing) OrElse _transactionFuelSummaryID <> value Then
                    _transactionFuelSummaryID = value
                    _items = Nothing
                    OnPropertyChanged("TransactionFuelSummaryID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the EntityID value.
        ''' </summary>
        ''' <remarks>
        ''' The foreign entity to which this transaction pertains
        ''' </remarks>
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal value As Long)
                ' Clearing _items after a change keeps the Items snapshot in step with the field.
                If _entityID <> value Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Type value.
        ''' </summary>
        ''' <remarks>
        ''' The type indicates the table that holds the detail for the transaction
        ''' </remarks>
        Public Overridable Property Type() As String
            Get
                Return _type
            End Get
            Set(ByVal value As String)
                ' The order of the tests keeps _type.Equals from being called while _type is
                ' Nothing. The comparison is ordinal and case-sensitive.
                If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing) Then
                    _type = value
                    _items = Nothing
                    OnPropertyChanged("Type")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the TransactionTime value.
        ''' </summary>
        ''' <remarks>
        ''' This is the time at which the transaction took place.
        ''' </remarks>
        Public Overridable Property TransactionTime() As Date
            Get
                Return _transactionTime
            End Get
            Set(ByVal value As Date)
                ' Date equality compares ticks only, so a value that differs from the current one
                ' only in Kind raises no change.
                If _transactionTime <> value Then
                    _transactionTime = value
                    _items = Nothing
                    OnPropertyChanged("TransactionTime")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the BusinessDay value.
        ''' </summary>
        ''' <remarks>
        ''' The business day in which the transaction took place.  In most cases this is the same as the transaction time less the hours portion, however some scenarios may place transactions in a different business day than they occur.
        ''' </remarks>
        Public Overridable Property BusinessDay() As Date
            Get
                Return _businessDay
            End Get
            Set(ByVal value As Date)
                ' Nothing here derives BusinessDay from TransactionTime or checks them against
                ' each other. Each must be set on its own, since a transaction can belong to a
                ' different business day than its time.
                If _businessDay <> value Then
                    _businessDay = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDay")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Comment value.
        ''' </summary>
        ''' <remarks>
        ''' Comments added to specify the reason for the transaction
        ''' </remarks>
        Public Overridable Property Comment() As String
            Get
                Return _comment
            End Get
            Set(ByVal value As String)
                ' The order of the tests keeps _comment.Equals from being called while _comment is
                ' Nothing.
                If (_comment Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _comment.Equals(value)) OrElse (value Is Nothing AndAlso _comment IsNot Nothing) Then
                    _comment = value
                    _items = Nothing
                    OnPropertyChanged("Comment")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the OperatorID value.
        ''' </summary>
        ''' <remarks>
        ''' The operator who performed or added the transaction
        ''' </remarks>
        Public Overridable Property OperatorID() As Long
            Get
                Return _operatorID
            End Get
            Set(ByVal value As Long)
                If _operatorID <> value Then
                    _operatorID = value
                    _items = Nothing
                    OnPropertyChanged("OperatorID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the AuthorisedByUserID value.
        ''' </summary>
        ''' <remarks>
        ''' The manager who authorised the transaction wherein manager authorisation was required
        ''' </remarks>
        Public Overridable Property AuthorisedByUserID() As Long
            Get
                Return _authorisedByUserID
            End Get
            Set(ByVal value As Long)
                If _authorisedByUserID <> value Then
                    _authorisedByUserID = value
                    _items = Nothing
                    OnPropertyChanged("AuthorisedByUserID")
                End If
            End Set
        End Property

#End Region
		
		''' <summary>
		''' This is a cache for Items, built on first read. Every setter that changes a field must
		''' reset it to Nothing.
		''' </summary>
		Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' Gets the property field values as a Dictionary.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
            	If _items Is Nothing Then
	                _items = New Dictionary(Of String, Object)
	                ' The keys match the property names, so consumers can look values up by
	                ' property name.
	                _items.Add("TransactionFuelSummaryID", _transactionFuelSummaryID)
	                _items.Add("EntityID", _entityID)
	                _items.Add("Type", _type)
	                _items.Add("TransactionTime", _transactionTime)
	                _items.Add("BusinessDay", _businessDay)
	                _items.Add("Comment", _comment)
	                _items.Add("OperatorID", _operatorID)
	                _items.Add("AuthorisedByUserID", _authorisedByUserID)
	            End If
                Return _items
            End Get
        End Property

		''' <summary>
		''' A single shared instance. Changing a property on Empty changes it for every caller.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As TransactionFuelSummary
		''' <summary>
        ''' Gets an empty instance of TransactionFuelSummary.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As TransactionFuelSummary
            Get
            	If _empty Is Nothing Then
            		_empty = New TransactionFuelSummary()
                        With _empty
                        .TransactionFuelSummaryID = Nothing
                        .EntityID = Nothing
                        .Type = Nothing
                        ' The dates use DATETIME_NULL rather than the Date default, so Empty
                        ' matches a record read with null dates.
                        .TransactionTime = MxConstants.DATETIME_NULL
                        .BusinessDay = MxConstants.DATETIME_NULL
                        .Comment = Nothing
                        .OperatorID = Nothing
                        .AuthorisedByUserID = Nothing
                    End With
                End If
                Return _empty
            End Get
        End Property
        
        ''' <summary>
        ''' Gets a collection of PropertyInfo for each property of this object.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim tempPropertyList As New PropertyInfoCollection()
            Dim controlType As System.Type = GetType(TransactionFuelSummary)
            ' The order of these entries sets the column order exposed by readers built from this
            ' collection.
            tempPropertyList.Add(controlType.GetProperty("TransactionFuelSummaryID"))
            tempPropertyList.Add(controlType.GetProperty("EntityID"))
            tempPropertyList.Add(controlType.GetProperty("Type"))
            tempPropertyList.Add(controlType.GetProperty("TransactionTime"))
            tempPropertyList.Add(controlType.GetProperty("BusinessDay"))
            tempPropertyList.Add(controlType.GetProperty("Comment"))
            tempPropertyList.Add(controlType.GetProperty("OperatorID"))
            tempPropertyList.Add(controlType.GetProperty("AuthorisedByUserID"))
            Return tempPropertyList
        End Function

        ''' <summary>
        ''' Gets a collection of PropertyInfo for each field read by the ReaderConstructor.
        ''' </summary>
        ''' <remarks>
        ''' This method is implemented separately to <see cref="PropertyInformation"/> to keep both
        ''' lookup methods fast. If a property is added or removed add or remove from both methods as necessary.
        ''' </remarks>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Every property is loaded by the reader constructors, so the two sets are currently
            ' identical. Update both if one diverges.
            Return PropertyInformation()
        End Function

    End Class
End Namespace
