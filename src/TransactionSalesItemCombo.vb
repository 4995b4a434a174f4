' Holds one record made of two Long identifiers and four Decimal amounts, each stored in a private
' field behind an overridable property. Instances are filled from the current row of an
' IDataReader, from an IDictionary, from explicit arguments, or through the setters. Each setter
' that changes a value clears the cached Items dictionary and calls OnPropertyChanged, so Items is
' rebuilt from the current fields the next time it is read. Empty gives a shared instance with
' every field at MinValue, which is the same value the reader and dictionary constructors pass to
' their lookup helpers.
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Collections
Imports System.Xml.Serialization

<Serializable()>
Public Class TransactionSalesItemCombo
    Inherits EntityBase

	''' <summary>
	''' Cached name-to-value snapshot returned by Items. Nothing means it must be rebuilt, and each
	''' setter resets it when the value changes.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _transactionSalesItemID As Long
	Public Overridable Property TransactionSalesItemID() As Long 
        Get 
            return _transactionSalesItemID
        End Get
        Set(ByVal value as Long) 
            ' Boxing a Long never gives Nothing, so the null tests are always false and only the
            ' Equals check decides. Assigning the current value again does nothing. A different
            ' value updates the field, drops the cached Items and then raises the notification, in
            ' that order, so a listener that reads Items sees the new value.
            If CObj(_transactionSalesItemID) Is Nothing AndAlso Not CObj(value) Is Nothing  _
                OrElse (Not CObj(value) Is Nothing AndAlso Not _transactionSalesItemID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_transactionSalesItemID) IsNot Nothing) Then
                _transactionSalesItemID = value
                _items = Nothing
                OnPropertyChanged("TransactionSalesItemID")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _parentId As Long
	Public Overridable Property ParentId() As Long 
        Get 
            return _parentId
        End Get
        Set(ByVal value as Long) 
            If CObj(_parentId) Is Nothing AndAlso Not CObj(value) Is Nothing  _
                OrElse (Not CObj(value) Is Nothing AndAlso Not _parentId.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_parentId) IsNot Nothing) Then
                _parentId = value
                _items = Nothing
                OnPropertyChanged("ParentId")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _notionalPrice As Decimal
	Public Overridable Property NotionalPrice() As Decimal 
        Get 
            return _notionalPrice
        End Get
        Set(ByVal value as Decimal) 
            ' The Decimal setters follow the same rule, and Decimal.Equals compares numeric value.
            ' If 10.00 is stored, setting 10.0 changes nothing and keeps 10.00, while setting
            ' 10.50 clears _items and notifies.
            If CObj(_notionalPrice) Is Nothing AndAlso Not CObj(value) Is Nothing  _
                OrElse (Not CObj(value) Is Nothing AndAlso Not _notionalPrice.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_notionalPrice) IsNot Nothing) Then
                _notionalPrice = value
                _items = Nothing
                OnPropertyChanged("NotionalPrice")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _notionalCost As Decimal
	Public Overridable Property NotionalCost() As Decimal 
        Get 
            return _notionalCost
        End Get
        Set(ByVal value as Decimal) 
            If CObj(_notionalCost) Is Nothing AndAlso Not CObj(value) Is Nothing  _
                OrElse (Not CObj(value) Is Nothing AndAlso Not _notionalCost.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_notionalCost) IsNot Nothing) Then
                _notionalCost = value
                _items = Nothing
                OnPropertyChanged("NotionalCost")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _combinedChildPrice As Decimal
	Public Overridable Property CombinedChildPrice() As Decimal 
        Get 
            return _combinedChildPrice
        End Get
        Set(ByVal value as Decimal) 
            If CObj(_combinedChildPrice) Is Nothing AndAlso Not CObj(value) Is Nothing  _
                OrElse (Not CObj(value) Is Nothing AndAlso Not _combinedChildPrice.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_combinedChildPrice) IsNot Nothing) Then
                _combinedChildPrice = value
                _items = Nothing
                OnPropertyChanged("CombinedChildPrice")
            End If
        End Set
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private _childPrice As Decimal
	Public Overridable Property ChildPrice() As Decimal 
        Get 
            return _childPrice
        End Get
        Set(ByVal value as Decimal) 
            If CObj(_childPrice) Is Nothing AndAlso Not CObj(value) Is Nothing  _
                OrElse (Not CObj(value) Is Nothing AndAlso Not _childPrice.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_childPrice) IsNot Nothing) Then
                _childPrice = value
                _items = Nothing
                OnPropertyChanged("ChildPrice")
            End If
        End Set
    End Property

	Public Sub New()
	End Sub

	''' <summary>
	''' Assigns the fields directly, not through the setters, so no notification is raised and Items
	''' is built later from these values.
	''' </summary>
	Public Sub New(ByVal transactionSalesItemID As Long, ByVal parentId As Long, ByVal notionalPrice As Decimal, ByVal notionalCost As Decimal, ByVal combinedChildPrice As Decimal, ByVal childPrice As Decimal)
		_transactionSalesItemID = transactionSalesItemID
		_parentId = parentId
		_notionalPrice = notionalPrice
		_notionalCost = notionalCost
		_combinedChildPrice = combinedChildPrice
		_childPrice = childPrice
	End Sub

	''' <summary>
	''' Closes the reader after taking this single row. Use the two-argument form while more rows
	''' remain to be read.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

	''' <summary>
	''' Takes the reader's current row without calling Read, so the caller must position the reader
	''' first. Each column is looked up by property name with MinValue as the third argument.
	''' </summary>
	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		_transactionSalesItemID = TryGetValueFromReader(reader, "TransactionSalesItemID", Int64.MinValue)
		_parentId = TryGetValueFromReader(reader, "ParentId", Int64.MinValue)
		_notionalPrice = TryGetValueFromReader(reader, "NotionalPrice", Decimal.MinValue)
		_notionalCost = TryGetValueFromReader(reader, "NotionalCost", Decimal.MinValue)
		_combinedChildPrice = TryGetValueFromReader(reader, "CombinedChildPrice", Decimal.MinValue)
		_childPrice = TryGetValueFromReader(reader, "ChildPrice", Decimal.MinValue)
		If closeAfterRead Then reader.Close()
	End Sub

	''' <summary>
	''' Uses the same keys and MinValue arguments as the reader constructor but reads them from a
	''' dictionary. No notification is raised.
	''' </summary>
	Public Sub New(ByVal dictionary As IDictionary)
		_transactionSalesItemID = TryGetValueFromDictionary(dictionary, "TransactionSalesItemID", Int64.MinValue)
		_parentId = TryGetValueFromDictionary(dictionary, "ParentId", Int64.MinValue)
		_notionalPrice = TryGetValueFromDictionary(dictionary, "NotionalPrice", Decimal.MinValue)
		_notionalCost = TryGetValueFromDictionary(dictionary, "NotionalCost", Decimal.MinValue)
		_combinedChildPrice = TryGetValueFromDictionary(dictionary, "CombinedChildPrice", Decimal.MinValue)
		_childPrice = TryGetValueFromDictionary(dictionary, "ChildPrice", Decimal.MinValue)
	End Sub

	''' <summary>
	''' Kept out of XML serialization because it only mirrors the fields.
	''' </summary>
	<XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Built once and reused until a setter clears it. It holds boxed copies taken at build
			' time, so editing the dictionary does not change the fields.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)()
				_items.Add("TransactionSalesItemID", _transactionSalesItemID)
				_items.Add("ParentId", _parentId)
				_items.Add("NotionalPrice", _notionalPrice)
				_items.Add("NotionalCost", _notionalCost)
				_items.Add("CombinedChildPrice", _combinedChildPrice)
				_items.Add("ChildPrice", _childPrice)
			End If
			Return _items
		End Get
    End Property

	<DebuggerBrowsable(DebuggerBrowsableState.Never)>
	Private Shared _empty As TransactionSalesItemCombo
	Public Shared ReadOnly Property Empty() As TransactionSalesItemCombo
		Get
			' Created on first use and then shared, so each caller gets the same instance and sees
			' any change made through it. The values pass through the setters, and each differs
			' from the initial zero.
			If _empty Is Nothing Then
				Dim emptyInstance As New TransactionSalesItemCombo()
				With emptyInstance
					.TransactionSalesItemID = Int64.MinValue
					.ParentId = Int64.MinValue
					.NotionalPrice = Decimal.MinValue
					.NotionalCost = Decimal.MinValue
					.CombinedChildPrice = Decimal.MinValue
					.ChildPrice = Decimal.MinValue
				End With
				_empty = emptyInstance
			End If
			Return _empty
		End Get
	End Property

	''' <summary>
	''' Collects the six properties by reflection in a fixed order. GetProperty returns Nothing for
	''' a name that no longer matches, so these strings must follow any rename.
	''' </summary>
	Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
		Dim list As New RENVATEC.Utilities.PropertyInfoCollection
		Dim type As Type = GetType(TransactionSalesItemCombo)
		list.Add(type.GetProperty("TransactionSalesItemID"))
		list.Add(type.GetProperty("ParentId"))
		list.Add(type.GetProperty("NotionalPrice"))
		list.Add(type.GetProperty("NotionalCost"))
		list.Add(type.GetProperty("CombinedChildPrice"))
		list.Add(type.GetProperty("ChildPrice"))

		Return list
	End Function

	' This is used by the new ObjectDataReader structure.  If it is the same as the regular PropertyInfomation then just remove it.
	Public Shared Function ReaderPropertyInformation() As  RENVATEC.Utilities.PropertyInfoCollection
		Return PropertyInformation()
	End Function
End Class
