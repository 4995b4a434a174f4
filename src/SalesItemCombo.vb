' Defines two entity types, a combo component and a recipe line of a sales item, each paired with
' a List-based collection type. Each entity can be filled from a value list, from the current row
' of an IDataReader, or from an IDictionary, passing MinValue, Nothing, String.Empty or False as
' the fallback for each column or key. Setters clear a lazily built name-to-value dictionary
' exposed as Items, and the next read rebuilds it from the fields. The collection types read a
' whole result set row by row through one shared reader that only the collection may close, and
' can pass themselves to a business-object data reader along with the entity's reflected property
' list.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data

#Region "SalesItemCombo"

''' <summary>
''' One component of a combo sales item. Each setter drops the cached Items dictionary and
''' raises a change notice only when the value differs.
''' </summary>
<Serializable()> _
Public Class SalesItemCombo
	Inherits EntityBase
       Implements IIngredients

#Region "Private Member Variables"

       ''' <summary>
       ''' Every backing field except _items carries DebuggerBrowsableState.Never, so debugger
       ''' windows show the public properties instead of these fields, while _items stays visible.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _salesItemComboID As Int64
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _comboItemID As Int64
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _salesItemID As Int64
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _salesUnitAmount As Double
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _salesPrice As Decimal
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _itemCode As String
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _zoneID As Integer
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private _serviceTypeID As Integer
       ''' <summary>
       ''' Cache behind Items. It is Nothing until Items is first read. No constructor fills it, so
       ''' values set in a constructor reach the dictionary on that first read.
       ''' </summary>
       Private _items As Dictionary(Of String, Object)

#End Region


#Region "Constructors"

	''' <summary>
	''' Creates a new SalesItemCombo object.  
	''' </summary>
	Sub New()
	End Sub


	''' <summary>
	''' Creates a new SalesItemCombo object based on the given 
	''' Values.
	''' </summary>
	Sub New(ByVal salesItemComboID As Int64, _
			ByVal comboItemID As Int64, _
			ByVal salesItemID As Int64, _
			ByVal salesUnitAmount As Double, _
			ByVal salesPrice As Decimal, _
			ByVal itemCode As String, _
			ByVal zoneID As Integer, _
			ByVal serviceTypeID As Integer)

           ' Writes the fields directly rather than through the properties, so building the object
           ' this way raises no change notices and leaves the cache untouched.
           _salesItemComboID = salesItemComboID
           _comboItemID = comboItemID
           _salesItemID = salesItemID
           _salesUnitAmount = salesUnitAmount
           _salesPrice = salesPrice
           _itemCode = itemCode
           _zoneID = zoneID
           _serviceTypeID = serviceTypeID

	End Sub


	''' <summary>
	''' Creates a new SalesItemCombo object based on the given reader.
	''' </summary>
	''' <remarks>This constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader)

		' Reads only the row the reader is on now and then closes the reader. The caller must have
		' called Read beforehand, and this form cannot be used to take more than one row.
		Me.New(reader, True)

	End Sub


	''' <summary>
	''' Creates a new SalesItemCombo object based on the given reader.
	''' </summary>
	''' <remarks>If closeAfterRead is set to true then this 
	''' constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

           ' Each column is read through DataHelper with a type argument and a fallback. The ID
           ' columns pass Int64.MinValue, and the amount, price, zone and service type columns
           ' pass their own type's MinValue.
           _salesItemComboID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SalesItemComboID", Int64.MinValue)
           _comboItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "ComboItemID", Int64.MinValue)
           _salesItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", Int64.MinValue)
           _salesUnitAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesUnitAmount", Double.MinValue)
           _salesPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesPrice", Decimal.MinValue)
           ' The reader path passes Nothing for ItemCode, while the dictionary constructor and
           ' Empty use String.Empty. An ItemCode read from a row can therefore be Nothing, and
           ' string handling of it must allow for that.
           _itemCode = DataHelper.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
           _zoneID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)
           _serviceTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ServiceTypeID", Integer.MinValue)

		' With False the caller keeps ownership of the reader. SalesItemComboList passes False so
		' the reader stays open for its next Read.
		If (closeAfterRead = True) Then
			reader.Close()
		End If

	End Sub

       ''' <summary>
       ''' Fills the same fields from an IDictionary keyed by the property names, using the same
       ''' MinValue fallbacks as the reader path except for ItemCode. Unlike the reader
       ''' constructors, it has nothing to close.
       ''' </summary>
       Sub New(ByVal dictionary As IDictionary)

           _salesItemComboID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemComboID", Int64.MinValue)
           _comboItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "ComboItemID", Int64.MinValue)
           _salesItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Int64.MinValue)
           _salesUnitAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitAmount", Double.MinValue)
           _salesPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPrice", Decimal.MinValue)
           ' Passes String.Empty here, not Nothing as in the reader constructor, so an ItemCode
           ' that falls back matches Empty's ItemCode.
           _itemCode = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
           _zoneID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
           _serviceTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ServiceTypeID", Integer.MinValue)

       End Sub
#End Region

#Region "Public Properties"


       ''' <summary>
       ''' Gets or sets the SalesItemComboID value.
       ''' </summary>
       Public Overridable Property SalesItemComboID() As Int64
           Get
               Return _salesItemComboID
           End Get
           Set(ByVal value As Int64)
               ' For value-type properties, CObj always boxes to a non-Nothing object, so the
               ' first and third clauses are never true and the test comes down to Not
               ' _salesItemComboID.Equals(value). The same holds for every Int64, Integer, Double,
               ' Decimal and Boolean setter in this file. Example: setting 42 over 42 does
               ' nothing, while setting 43 over 42 stores 43, clears the cache and raises
               ' SalesItemComboID.
               If (CObj(_salesItemComboID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemComboID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemComboID) IsNot Nothing) Then
                   _salesItemComboID = value
                   ' The cache is dropped before the notice is raised, so a handler that reads Items
                   ' during the notice gets the new value.
                   _items = Nothing
				OnPropertyChanged("SalesItemComboID")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the ComboItemID value.
       ''' </summary>
       Public Overridable Property ComboItemID() As Int64
           Get
               Return _comboItemID
           End Get
           Set(ByVal value As Int64)
               If (CObj(_comboItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _comboItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_comboItemID) IsNot Nothing) Then
                   _comboItemID = value
                   _items = Nothing
				OnPropertyChanged("ComboItemID")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the SalesItemID value.
       ''' </summary>
       Public Overridable Property SalesItemID() As Int64
           Get
               Return _salesItemID
           End Get
           Set(ByVal value As Int64)
               If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
                   _salesItemID = value
                   _items = Nothing
				OnPropertyChanged("SalesItemID")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the SalesUnitAmount value.
       ''' </summary>
       Public Overridable Property SalesUnitAmount() As Double
           Get
               Return _salesUnitAmount
           End Get
           Set(ByVal value As Double)
               ' Double.Equals treats 0.0 and -0.0 as equal and NaN as equal to NaN. Switching
               ' between the members of either pair keeps the old field value and raises no
               ' notice.
               If (CObj(_salesUnitAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesUnitAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitAmount) IsNot Nothing) Then
                   _salesUnitAmount = value
                   _items = Nothing
				OnPropertyChanged("SalesUnitAmount")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the SalesPrice value.
       ''' </summary>
       Public Overridable Property SalesPrice() As Decimal
           Get
               Return _salesPrice
           End Get
           Set(ByVal value As Decimal)
               ' Decimal.Equals compares numeric value only. Setting 1.00 over 1.0 counts as no
               ' change, so the field keeps the old scale of 1.0.
               If (CObj(_salesPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPrice) IsNot Nothing) Then
                   _salesPrice = value
                   _items = Nothing
				OnPropertyChanged("SalesPrice")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the ItemCode value.
       ''' </summary>
       Public Overridable Property ItemCode() As String
           Get
               Return _itemCode
           End Get
           Set(ByVal value As String)
               ' For strings all three clauses matter: Nothing to a value, a value to Nothing, or
               ' a case-sensitive ordinal mismatch through String.Equals counts as a change, while
               ' Nothing over Nothing does not. The first clause catches a Nothing field before
               ' the middle clause would call Equals on it.
               If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing) Then
                   _itemCode = value
                   _items = Nothing
				OnPropertyChanged("ItemCode")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the ZoneID value.
       ''' </summary>
       Public Overridable Property ZoneID() As Integer
           Get
               Return _zoneID
           End Get
           Set(ByVal value As Integer)
               If (CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing) Then
                   _zoneID = value
                   _items = Nothing
				OnPropertyChanged("ZoneID")
               End If
           End Set
       End Property

       ''' <summary>
       ''' Gets or sets the ServiceTypeID value.
       ''' </summary>
       Public Overridable Property ServiceTypeID() As Integer
           Get
               Return _serviceTypeID
           End Get
           Set(ByVal value As Integer)
               If (CObj(_serviceTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _serviceTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceTypeID) IsNot Nothing) Then
                   _serviceTypeID = value
                   _items = Nothing
				OnPropertyChanged("ServiceTypeID")
               End If
           End Set
       End Property

#End Region


#Region "Items Property"

	''' <summary>
	''' XmlIgnore keeps this computed dictionary out of XML serialization. The named properties
	''' already carry the same values.
	''' </summary>
	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get

			' Built once and reused until a setter clears _items, so reads between changes get the
			' same dictionary instance. Entries a caller edits in it stay until the next change
			' but never flow back into the fields.
			If (_items Is Nothing) Then

				_items = New Dictionary(Of String, Object)

				' Values are boxed copies of the fields at build time, keyed by property name.
				' Dictionary.Add throws on a repeated key, so a new field needs its own key here.
				' Example: after ZoneID goes from 3 to 5, the next read builds a fresh dictionary
				' whose ZoneID entry is 5.
				_items.Add("SalesItemComboID", _salesItemComboID)
				_items.Add("ComboItemID", _comboItemID)
				_items.Add("SalesItemID", _salesItemID)
				_items.Add("SalesUnitAmount", _salesUnitAmount)
				_items.Add("SalesPrice", _salesPrice)
				_items.Add("ItemCode", _itemCode)
				_items.Add("ZoneID", _zoneID)
				_items.Add("ServiceTypeID", _serviceTypeID)

			End If

			Return _items
		End Get
	End Property
#End Region

#Region "Empty Instance"

       ''' <summary>
       ''' Holds the shared marker instance once it is built. Nothing here ever resets it.
       ''' </summary>
       <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
       Private Shared _empty As SalesItemCombo

       ''' <summary>
       ''' Builds the marker instance on first use through the public setters, moving each property
       ''' from its field default to its marker value. Every caller gets the one shared object, so
       ''' setting a property on Empty changes it for every later caller of Empty.
       ''' </summary>
       Public Shared ReadOnly Property Empty() As SalesItemCombo
           Get
               If _empty Is Nothing Then
                   Dim emptyInstance As New SalesItemCombo

                   With emptyInstance
                       ' Each assignment here differs from a new object's defaults (0, 0.0 and
                       ' Nothing), so each one passes the setter's equality test, raises a change
                       ' notice on the fresh instance and clears its cache.
                       .SalesItemComboID = Int64.MinValue
                       .ComboItemID = Int64.MinValue
                       .SalesItemID = Int64.MinValue
                       .SalesUnitAmount = Double.MinValue
                       .SalesPrice = Decimal.MinValue
                       .ItemCode = String.Empty
                       .ZoneID = Integer.MinValue
                       .ServiceTypeID = Integer.MinValue
                   End With
                   ' Assigned only after all markers are set. If a setter throws partway through,
                   ' _empty stays Nothing and the next call builds it again.
                   _empty = emptyInstance
               End If

               Return _empty
           End Get
       End Property

#End Region

#Region "PropertyInformation"
       ''' <summary>
       ''' Builds a new collection on every call by reflecting over this type, in the same order as
       ''' the Items keys. GetProperty returns Nothing for a name with no matching public property,
       ''' so renaming a property without updating its string here passes Nothing to Add.
       ''' </summary>
       Public Shared Function PropertyInformation() As PropertyInfoCollection
           Dim _propertyInformation As New PropertyInfoCollection()
           Dim t As System.Type = GetType(SalesItemCombo)
           _propertyInformation.Add(t.GetProperty("SalesItemComboID"))
           _propertyInformation.Add(t.GetProperty("ComboItemID"))
           _propertyInformation.Add(t.GetProperty("SalesItemID"))
           _propertyInformation.Add(t.GetProperty("SalesUnitAmount"))
           _propertyInformation.Add(t.GetProperty("SalesPrice"))
           _propertyInformation.Add(t.GetProperty("ItemCode"))
           _propertyInformation.Add(t.GetProperty("ZoneID"))
           _propertyInformation.Add(t.GetProperty("ServiceTypeID"))
           Return _propertyInformation
       End Function

       ''' <summary>
       ''' Returns the full property list unchanged. CreateReader on the list type takes its
       ''' property set from here, so changing what that reader receives means changing this method
       ''' or PropertyInformation.
       ''' </summary>
       Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
           Return SalesItemCombo.PropertyInformation()
       End Function
#End Region

       ''' <summary>
       ''' Private explicit implementation of IIngredients.ServiceTypeId. Code holding the object as
       ''' IIngredients still goes through the public ServiceTypeID setter, so the equality check,
       ''' cache drop and ServiceTypeID notice all apply.
       ''' </summary>
       Private Property IngredientsServiceTypeId() As Integer Implements IIngredients.ServiceTypeId
           Get
               Return Me.ServiceTypeID
           End Get
           Set(ByVal value As Integer)
               Me.ServiceTypeID = value
           End Set
       End Property

       ''' <summary>
       ''' Same routing for IIngredients.ZoneId onto the public ZoneID property, so interface writes
       ''' also clear the cache and raise ZoneID.
       ''' </summary>
       Private Property IngredientsZoneId() As Integer Implements IIngredients.ZoneId
           Get
               Return Me.ZoneID
           End Get
           Set(ByVal value As Integer)
               Me.ZoneID = value
           End Set
       End Property

   End Class

#End Region

#Region "SalesItemComboList"
   ''' <summary>
   ''' List of SalesItemCombo entities that can be filled from a whole result set and passed on
   ''' again as a reader or as a base-type list.
   ''' </summary>
   <Serializable()> _
Public Class SalesItemComboList
	Inherits List(Of SalesItemCombo)

#Region "Constructors"

	''' <summary>
	''' Creates a new SalesItemCombo Collection.  
	''' </summary>
	Sub New()
	End Sub


	''' <summary>
	''' Creates a new SalesItemCombo based on the given reader.
	''' </summary>
	'''<remarks>This constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader)

		Me.New(reader, True)

	End Sub

	''' <summary>
	''' Creates a new SalesItemCombo Collection.  
	''' </summary>
	''' <remarks>If closeAfterRead is set to true then this 
	''' constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Each row becomes one SalesItemCombo built from the reader's current row. An empty result
		' set leaves the list empty.
		Try
			While (reader.Read())
				' False keeps the entity constructor from closing the shared reader, which the
				' next Read call still needs open.
				Me.Add(New SalesItemCombo(reader, False))
			End While
		Finally
			' Runs even when a row fails to convert, so a reader the caller asked to close is also
			' closed on errors. The IsClosed check skips a reader that is already closed.
			If (reader.IsClosed = False) Then
				If (closeAfterRead = True) Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

#End Region

#Region "ToBaseList()"

	''' <summary>
	''' Converts the collection into a List(Of EntityBase)
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)

		' ToArray takes a snapshot of the current references. The new list holds the same entity
		' objects, so adding or removing items in it leaves this list alone, while edits to an
		' entity show in both.
		Return New List(Of EntityBase)(Me.ToArray)

	End Function

#End Region

#Region "CreateReader"

	''' <summary>
	''' Passes this list itself, not a copy, together with the full property list from
	''' SalesItemCombo.ReaderPropertyInformation.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemCombo)
		Return New MxBusinessObjectDataReader(Of SalesItemCombo)(Me, SalesItemCombo.ReaderPropertyInformation)
	End Function

#End Region

       ''' <summary>
       ''' Copies the references from the given sequence through List(Of T)'s own constructor, so
       ''' the entities are shared with the source.
       ''' </summary>
       Public Sub New(ByVal SalesItemComboList As IEnumerable(Of SalesItemCombo))
           MyBase.New(SalesItemComboList)
       End Sub

End Class

#End Region

#Region "SalesItemRecipe"

''' <summary>
''' One recipe line of a sales item, built like SalesItemCombo: three ways to fill the fields,
''' change-checked setters that clear the Items cache, a shared Empty marker and reflected property
''' information. It adds an IsTopping flag whose fallback is False rather than a MinValue marker.
''' </summary>
<Serializable()> _
Public Class SalesItemRecipe
	Inherits EntityBase
       Implements IIngredients

#Region "Private Member Variables"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemRecipeID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesItemID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _type As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _typeID As Int64
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _typeDescription As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesUnit As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesUnitAmount As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesUnitCost As Double
	''' <summary>
	''' Stored as an Integer, not a Boolean, and given Integer.MinValue as its marker like the other
	''' integer fields.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _performVarianceAnalysis As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _salesPrice As Decimal
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _wastePercent As Double
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _classification As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _zoneID As Integer
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _serviceTypeID As Integer
	''' <summary>
	''' The only field whose fallback and Empty value, False, is also its type's default. A recipe
	''' with no IsTopping value therefore cannot be told apart from one that read False.
	''' </summary>
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _isTopping As Boolean
	''' <summary>
	''' Same lazy cache as in SalesItemCombo: it is Nothing until Items is read and is cleared by
	''' each setter that stores a new value.
	''' </summary>
	Private _items As Dictionary(Of String, Object)

#End Region

#Region "Constructors"

	''' <summary>
	''' Creates a new SalesItemRecipe object.  
	''' </summary>
	Sub New()
	End Sub


	''' <summary>
	''' Creates a new SalesItemRecipe object based on the given 
	''' Values.
	''' </summary>
	Sub New(ByVal salesItemRecipeID As Int64, _
			ByVal salesItemID As Int64, _
			ByVal type As String, _
			ByVal typeID As Int64, _
			ByVal typeDescription As String, _
			ByVal salesUnit As String, _
			ByVal salesUnitAmount As Double, _
			ByVal salesUnitCost As Double, _
			ByVal performVarianceAnalysis As Integer, _
			ByVal salesPrice As Decimal, _
			ByVal wastePercent As Double, _
			ByVal classification As String, _
			ByVal zoneID As Integer, _
			ByVal serviceTypeID As Integer, _
			ByVal isTopping As Boolean)

		' Writes the fields directly here as well, so building from values raises no notices and
		' leaves the cache Nothing.
		_salesItemRecipeID = salesItemRecipeID
		_salesItemID = salesItemID
		_type = type
		_typeID = typeID
		_typeDescription = typeDescription
		_salesUnit = salesUnit
		_salesUnitAmount = salesUnitAmount
		_salesUnitCost = salesUnitCost
		_performVarianceAnalysis = performVarianceAnalysis
		_salesPrice = salesPrice
		_wastePercent = wastePercent
		_classification = classification
		_zoneID = zoneID
		_serviceTypeID = serviceTypeID
		_isTopping = isTopping

	End Sub


	''' <summary>
	''' Creates a new SalesItemRecipe object based on the given reader.
	''' </summary>
	''' <remarks>This constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader)

		' Takes just the current row and then closes the reader. SalesItemRecipeList uses the
		' two-argument form so it can keep reading.
		Me.New(reader, True)

	End Sub


	''' <summary>
	''' Creates a new SalesItemRecipe object based on the given reader.
	''' </summary>
	''' <remarks>If closeAfterRead is set to true then this 
	''' constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

           ' String columns fall back to Nothing, numeric columns to their type's MinValue, and
           ' IsTopping to False. The dictionary constructor below differs only in using
           ' String.Empty for the four string fields.
           _salesItemRecipeID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SalesItemRecipeID", Int64.MinValue)
           _salesItemID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "SalesItemID", Int64.MinValue)
           _type = DataHelper.TryGetValueFromReader(Of String)(reader, "Type", Nothing)
           _typeID = DataHelper.TryGetValueFromReader(Of Int64)(reader, "TypeID", Int64.MinValue)
           _typeDescription = DataHelper.TryGetValueFromReader(Of String)(reader, "TypeDescription", Nothing)
           _salesUnit = DataHelper.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
           _salesUnitAmount = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesUnitAmount", Double.MinValue)
           _salesUnitCost = DataHelper.TryGetValueFromReader(Of Double)(reader, "SalesUnitCost", Double.MinValue)
           _performVarianceAnalysis = DataHelper.TryGetValueFromReader(Of Integer)(reader, "PerformVarianceAnalysis", Integer.MinValue)
           _salesPrice = DataHelper.TryGetValueFromReader(Of Decimal)(reader, "SalesPrice", Decimal.MinValue)
           _wastePercent = DataHelper.TryGetValueFromReader(Of Double)(reader, "WastePercent", Double.MinValue)
           _classification = DataHelper.TryGetValueFromReader(Of String)(reader, "Classification", Nothing)
           _zoneID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)
           _serviceTypeID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ServiceTypeID", Integer.MinValue)
           _isTopping = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "IsTopping", False)

		' False leaves the reader open and owned by the caller, which SalesItemRecipeList needs
		' for its row loop.
		If (closeAfterRead = True) Then
			reader.Close()
		End If

	End Sub

       ''' <summary>
       ''' Fills the fields from a dictionary keyed by property names. Type, TypeDescription,
       ''' SalesUnit and Classification fall back to String.Empty, which matches Empty rather than
       ''' the reader path.
       ''' </summary>
       Sub New(ByVal dictionary As IDictionary)

           _salesItemRecipeID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemRecipeID", Int64.MinValue)
           _salesItemID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "SalesItemID", Int64.MinValue)
           _type = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Type", String.Empty)
           _typeID = DataHelper.TryGetValueFromDictionary(Of Int64)(dictionary, "TypeID", Int64.MinValue)
           _typeDescription = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "TypeDescription", String.Empty)
           _salesUnit = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
           _salesUnitAmount = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitAmount", Double.MinValue)
           _salesUnitCost = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitCost", Double.MinValue)
           _performVarianceAnalysis = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "PerformVarianceAnalysis", Integer.MinValue)
           _salesPrice = DataHelper.TryGetValueFromDictionary(Of Decimal)(dictionary, "SalesPrice", Decimal.MinValue)
           _wastePercent = DataHelper.TryGetValueFromDictionary(Of Double)(dictionary, "WastePercent", Double.MinValue)
           _classification = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Classification", String.Empty)
           _zoneID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
           _serviceTypeID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ServiceTypeID", Integer.MinValue)
           _isTopping = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "IsTopping", False)

       End Sub
#End Region

#Region "Public Properties"

	''' <summary>
	''' Gets or sets the SalesItemRecipeID value.
	''' </summary>
	Public Overridable Property SalesItemRecipeID() As Int64
		Get
			Return _salesItemRecipeID
		End Get
		Set(ByVal value As Int64)
			' Same value-type test as in SalesItemCombo: boxing never yields Nothing, so only Not
			' _salesItemRecipeID.Equals(value) decides whether to store the value, clear the cache
			' and notify.
			If (CObj(_salesItemRecipeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemRecipeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemRecipeID) IsNot Nothing) Then
				_salesItemRecipeID = value
				' The cache is dropped before the notice is raised, so a handler reading Items
				' during the notice sees the new value.
				_items = Nothing
				OnPropertyChanged("SalesItemRecipeID")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the SalesItemID value.
	''' </summary>
	Public Overridable Property SalesItemID() As Int64
		Get
			Return _salesItemID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_salesItemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesItemID) IsNot Nothing) Then
				_salesItemID = value
				_items = Nothing
				OnPropertyChanged("SalesItemID")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Type value.
	''' </summary>
	Public Overridable Property Type() As String
		Get
			Return _type
		End Get
		Set(ByVal value As String)
			' A Nothing field is caught by the first clause before Equals is called on it. Nothing
			' over Nothing raises nothing, but Nothing over String.Empty counts as a change, so
			' the reader's Nothing and Empty's String.Empty are different values here.
			If (_type Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _type.Equals(value)) OrElse (value Is Nothing AndAlso _type IsNot Nothing) Then
				_type = value
				_items = Nothing
				OnPropertyChanged("Type")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the TypeID value.
	''' </summary>
	Public Overridable Property TypeID() As Int64
		Get
			Return _typeID
		End Get
		Set(ByVal value As Int64)
			If (CObj(_typeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _typeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_typeID) IsNot Nothing) Then
				_typeID = value
				_items = Nothing
				OnPropertyChanged("TypeID")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the TypeDescription value.
	''' </summary>
	Public Overridable Property TypeDescription() As String
		Get
			Return _typeDescription
		End Get
		Set(ByVal value As String)
			If (_typeDescription Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _typeDescription.Equals(value)) OrElse (value Is Nothing AndAlso _typeDescription IsNot Nothing) Then
				_typeDescription = value
				_items = Nothing
				OnPropertyChanged("TypeDescription")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the SalesUnit value.
	''' </summary>
	Public Overridable Property SalesUnit() As String
		Get
			Return _salesUnit
		End Get
		Set(ByVal value As String)
			If (_salesUnit Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _salesUnit.Equals(value)) OrElse (value Is Nothing AndAlso _salesUnit IsNot Nothing) Then
				_salesUnit = value
				_items = Nothing
				OnPropertyChanged("SalesUnit")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the SalesUnitAmount value.
	''' </summary>
	Public Overridable Property SalesUnitAmount() As Double
		Get
			Return _salesUnitAmount
		End Get
		Set(ByVal value As Double)
			' SalesUnitAmount, SalesUnitCost and WastePercent follow Double.Equals: 0.0 over -0.0
			' and NaN over NaN count as no change and keep the old value.
			If (CObj(_salesUnitAmount) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesUnitAmount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitAmount) IsNot Nothing) Then
				_salesUnitAmount = value
				_items = Nothing
				OnPropertyChanged("SalesUnitAmount")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the SalesUnitCost value.
	''' </summary>
	Public Overridable Property SalesUnitCost() As Double
		Get
			Return _salesUnitCost
		End Get
		Set(ByVal value As Double)
			If (CObj(_salesUnitCost) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesUnitCost.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesUnitCost) IsNot Nothing) Then
				_salesUnitCost = value
				_items = Nothing
				OnPropertyChanged("SalesUnitCost")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the PerformVarianceAnalysis value.
	''' </summary>
	Public Overridable Property PerformVarianceAnalysis() As Integer
		Get
			Return _performVarianceAnalysis
		End Get
		Set(ByVal value As Integer)
			If (CObj(_performVarianceAnalysis) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _performVarianceAnalysis.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_performVarianceAnalysis) IsNot Nothing) Then
				_performVarianceAnalysis = value
				_items = Nothing
				OnPropertyChanged("PerformVarianceAnalysis")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the SalesPrice value.
	''' </summary>
	Public Overridable Property SalesPrice() As Decimal
		Get
			Return _salesPrice
		End Get
		Set(ByVal value As Decimal)
			' Decimal value equality applies here: 2.50 over 2.5 is no change, and the stored
			' scale stays 2.5.
			If (CObj(_salesPrice) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _salesPrice.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_salesPrice) IsNot Nothing) Then
				_salesPrice = value
				_items = Nothing
				OnPropertyChanged("SalesPrice")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the WastePercent value.
	''' </summary>
	Public Overridable Property WastePercent() As Double
		Get
			Return _wastePercent
		End Get
		Set(ByVal value As Double)
			If (CObj(_wastePercent) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _wastePercent.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_wastePercent) IsNot Nothing) Then
				_wastePercent = value
				_items = Nothing
				OnPropertyChanged("WastePercent")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the Classification value.
	''' </summary>
	Public Overridable Property Classification() As String
		Get
			Return _classification
		End Get
		Set(ByVal value As String)
			If (_classification Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _classification.Equals(value)) OrElse (value Is Nothing AndAlso _classification IsNot Nothing) Then
				_classification = value
				_items = Nothing
				OnPropertyChanged("Classification")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the ZoneID value.
	''' </summary>
	Public Overridable Property ZoneID() As Integer
		Get
			Return _zoneID
		End Get
		Set(ByVal value As Integer)
			If (CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing) Then
				_zoneID = value
				_items = Nothing
				OnPropertyChanged("ZoneID")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the ServiceTypeID value.
	''' </summary>
	Public Overridable Property ServiceTypeID() As Integer
		Get
			Return _serviceTypeID
		End Get
		Set(ByVal value As Integer)
			If (CObj(_serviceTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _serviceTypeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_serviceTypeID) IsNot Nothing) Then
				_serviceTypeID = value
				_items = Nothing
				OnPropertyChanged("ServiceTypeID")
			End If
		End Set
	End Property

	''' <summary>
	''' Gets or sets the IsTopping value.
	''' </summary>
	Public Overridable Property IsTopping() As Boolean
		Get
			Return _isTopping
		End Get
		Set(ByVal value As Boolean)
			' A Boolean has only two values, so a notice fires exactly when the flag flips between
			' True and False.
			If (CObj(_isTopping) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _isTopping.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_isTopping) IsNot Nothing) Then
				_isTopping = value
				_items = Nothing
				OnPropertyChanged("IsTopping")
			End If
		End Set
	End Property

#End Region


#Region "Items Property"

	''' <summary>
	''' Excluded from XML serialization, like the combo's Items.
	''' </summary>
	<Xml.Serialization.XmlIgnore()> _
	Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get

			' Rebuilt lazily from the fields after any change, in the same key order as
			' PropertyInformation. Each key is added once, so Add's duplicate-key exception can
			' only come from a repeated key added here later.
			If (_items Is Nothing) Then

				_items = New Dictionary(Of String, Object)

				_items.Add("SalesItemRecipeID", _salesItemRecipeID)
				_items.Add("SalesItemID", _salesItemID)
				_items.Add("Type", _type)
				_items.Add("TypeID", _typeID)
				_items.Add("TypeDescription", _typeDescription)
				_items.Add("SalesUnit", _salesUnit)
				_items.Add("SalesUnitAmount", _salesUnitAmount)
				_items.Add("SalesUnitCost", _salesUnitCost)
				_items.Add("PerformVarianceAnalysis", _performVarianceAnalysis)
				_items.Add("SalesPrice", _salesPrice)
				_items.Add("WastePercent", _wastePercent)
				_items.Add("Classification", _classification)
				_items.Add("ZoneID", _zoneID)
				_items.Add("ServiceTypeID", _serviceTypeID)
				_items.Add("IsTopping", _isTopping)

			End If

			Return _items
		End Get
	End Property
#End Region

#Region "Empty Instance"

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private Shared _empty As SalesItemRecipe

	''' <summary>
	''' Lazily built shared marker with the same rules as SalesItemCombo.Empty: one instance for all
	''' callers, filled through the setters, and stored only after every marker is set.
	''' </summary>
	Public Shared ReadOnly Property Empty() As SalesItemRecipe
		Get
			If _empty Is Nothing Then
				Dim emptyInstance As New SalesItemRecipe

				With emptyInstance
					.SalesItemRecipeID = Int64.MinValue
					.SalesItemID = Int64.MinValue
					.Type = String.Empty
					.TypeID = Int64.MinValue
					.TypeDescription = String.Empty
					.SalesUnit = String.Empty
					.SalesUnitAmount = Double.MinValue
					.SalesUnitCost = Double.MinValue
					.PerformVarianceAnalysis = Integer.MinValue
					.SalesPrice = Decimal.MinValue
					.WastePercent = Double.MinValue
					.Classification = String.Empty
					.ZoneID = Integer.MinValue
					.ServiceTypeID = Integer.MinValue
					' IsTopping already holds False on a new instance, so this assignment stores
					' nothing and raises no notice.
					.IsTopping = False
				End With
				_empty = emptyInstance
			End If

			Return _empty
		End Get
	End Property

#End Region

#Region "PropertyInformation"

	''' <summary>
	''' Reflects the fifteen properties into a new collection on each call, in Items order. A
	''' misspelt or renamed name here yields Nothing from GetProperty.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
		Dim _propertyInformation As New PropertyInfoCollection()
		Dim t As System.Type = GetType(SalesItemRecipe)
		_propertyInformation.Add(t.GetProperty("SalesItemRecipeID"))
		_propertyInformation.Add(t.GetProperty("SalesItemID"))
		_propertyInformation.Add(t.GetProperty("Type"))
		_propertyInformation.Add(t.GetProperty("TypeID"))
		_propertyInformation.Add(t.GetProperty("TypeDescription"))
		_propertyInformation.Add(t.GetProperty("SalesUnit"))
		_propertyInformation.Add(t.GetProperty("SalesUnitAmount"))
		_propertyInformation.Add(t.GetProperty("SalesUnitCost"))
		_propertyInformation.Add(t.GetProperty("PerformVarianceAnalysis"))
		_propertyInformation.Add(t.GetProperty("SalesPrice"))
		_propertyInformation.Add(t.GetProperty("WastePercent"))
		_propertyInformation.Add(t.GetProperty("Classification"))
		_propertyInformation.Add(t.GetProperty("ZoneID"))
		_propertyInformation.Add(t.GetProperty("ServiceTypeID"))
		_propertyInformation.Add(t.GetProperty("IsTopping"))
		Return _propertyInformation
	End Function

	''' <summary>
	''' Returns the full property list that CreateReader passes on.
	''' </summary>
	Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
		Return SalesItemRecipe.PropertyInformation()
	End Function

#End Region

       ''' <summary>
       ''' IIngredients.ServiceTypeId is routed through the public ServiceTypeID property, so
       ''' interface callers get the same change check, cache drop and notice.
       ''' </summary>
       Private Property IngredientsServiceTypeId() As Integer Implements IIngredients.ServiceTypeId
           Get
               Return Me.ServiceTypeID
           End Get
           Set(ByVal value As Integer)
               Me.ServiceTypeID = value
           End Set
       End Property

       ''' <summary>
       ''' IIngredients.ZoneId is routed through ZoneID in the same way.
       ''' </summary>
       Private Property IngredientsZoneId() As Integer Implements IIngredients.ZoneId
           Get
               Return Me.ZoneID
           End Get
           Set(ByVal value As Integer)
               Me.ZoneID = value
           End Set
       End Property

   End Class

''' <summary>
''' Collection class for SalesItemRecipe
''' </summary>
<Serializable()> _
Public Class SalesItemRecipeList
	Inherits List(Of SalesItemRecipe)

#Region "Constructors"

	''' <summary>Creates a new SalesItemRecipe Collection.</summary>
	Sub New()
	End Sub

       ''' <summary>
       ''' Copies references from any sequence, so the entities are shared with the source.
       ''' </summary>
       Public Sub New(ByVal collection As IEnumerable(Of SalesItemRecipe))
           MyBase.New(collection)
       End Sub

	''' <summary>Creates a new SalesItemRecipe based on the given reader.</summary>
	'''<remarks>This constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader)

		' Delegates with closeAfterRead True, so the reader is closed once the loop ends or fails.
		Me.New(reader, True)

	End Sub

	''' <summary>
	''' Creates a new SalesItemRecipe Collection.  
	''' </summary>
	''' <remarks>If closeAfterRead is set to true then this 
	''' constructor will close the given reader.</remarks>
	Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

		' Reads rows until Read returns False. Each SalesItemRecipe takes the current row and
		' leaves the reader open.
		Try
			While (reader.Read())
				Me.Add(New SalesItemRecipe(reader, False))
			End While
		Finally
			' The Finally block closes the reader on success or failure, but only when asked to
			' and only when it is not already closed.
			If (reader.IsClosed = False) Then
				If (closeAfterRead = True) Then
					reader.Close()
				End If
			End If
		End Try

	End Sub

#End Region

#Region "ToBaseList()"

	''' <summary>
	''' Converts the collection into a List(Of EntityBase)
	''' </summary>
	Public Function ToBaseList() As List(Of EntityBase)

		' Snapshot copy of the references, typed as EntityBase. The entities are shared between
		' the lists, but the lists are not.
		Return New List(Of EntityBase)(Me.ToArray)

	End Function

#End Region

#Region "CreateReader"

	''' <summary>
	''' Passes this list itself, not a copy, with SalesItemRecipe's full property list from
	''' ReaderPropertyInformation.
	''' </summary>
	Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemRecipe)
		Return New MxBusinessObjectDataReader(Of SalesItemRecipe)(Me, SalesItemRecipe.ReaderPropertyInformation)
	End Function

#End Region

End Class

#End Region
