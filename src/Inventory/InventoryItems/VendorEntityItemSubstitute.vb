' Holds one substitute-item record made of five nullable Long identifiers plus an item code and a
' description. An instance can be built from explicit values, from the current row of an
' IDataReader, or from an IDictionary. Property setters raise OnPropertyChanged only when a value
' really changes, and they drop the cached name-to-value dictionary so that Items rebuilds it from
' the current fields. VendorEntityItemSubstituteList reads every row of a reader into instances.
' It can also expose itself again as a reader, using the property set from PropertyInformation.
Imports System.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.Messaging
Imports RENVATEC.Utilities.modStrings
Imports System.Configuration
Imports System.Xml.Serialization
Imports System.Security.Permissions


Namespace Inventory.InventoryItems
    <Serializable()> Public Class VendorEntityItemSubstitute
        Inherits EntityBase
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorEntityItemSubstituteID As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _vendorID As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _substituteItemID As Nullable(Of Long)
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String
        ''' <summary>
        ''' Lazy cache behind Items. It starts as Nothing and is reset to Nothing by every setter
        ''' that detects a change, so the next read of Items reflects the new field values.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#Region "         Properties "
        Public Overridable ReadOnly Property ItemCodeDescription() As String
            Get
                ' With ItemCode "A100" and Description "Bolt" this returns "A100 - Bolt". A
                ' Nothing part formats as an empty string, so a missing description gives "A100 -
                ' ".
                Return String.Format("{0} - {1}", ItemCode, Description)
            End Get
        End Property
        Public Overridable Property VendorEntityItemSubstituteID() As Nullable(Of Long)
            Get
                Return _vendorEntityItemSubstituteID
            End Get
            Set(ByVal Value As Nullable(Of Long))
                ' When both the old and new values are Nothing, nothing has changed and the inner
                ' test is skipped. The inner test catches three cases: null to value, value to
                ' null, and two different values. GetValueOrDefault is only reached when both
                ' sides have values.
                If _vendorEntityItemSubstituteID.HasValue OrElse Value.HasValue Then
                    ' An equal non-null value raises no change event.
                    If Not _vendorEntityItemSubstituteID.HasValue OrElse Not Value.HasValue OrElse _vendorEntityItemSubstituteID.Value <> Value.GetValueOrDefault() Then
                        _vendorEntityItemSubstituteID = Value
                        ' Invalidates the Items snapshot, which still holds the old value.
                        _items = Nothing
                        OnPropertyChanged("VendorEntityItemSubstituteID")
                    End If
                End If
            End Set

        End Property
        Public Overridable Property VendorID() As Nullable(Of Long)
            Get
                Return _vendorID
            End Get
            Set(ByVal Value As Nullable(Of Long))
                ' Same null-aware change test as VendorEntityItemSubstituteID. For example, going
                ' from 7 to 7 raises nothing, while going from 7 to Nothing raises "VendorID".
                If _vendorID.HasValue OrElse Value.HasValue Then
                    If Not _vendorID.HasValue OrElse Not Value.HasValue OrElse _vendorID.Value <> Value.GetValueOrDefault() Then
                        _vendorID = Value
                        _items = Nothing
                        OnPropertyChanged("VendorID")
                    End If
                End If
            End Set

        End Property
        Public Overridable Property EntityID() As Nullable(Of Long)
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Nullable(Of Long))
                If _entityID.HasValue OrElse Value.HasValue Then
                    If Not _entityID.HasValue OrElse Not Value.HasValue OrElse _entityID.Value <> Value.GetValueOrDefault() Then
                        _entityID = Value
                        _items = Nothing
                        OnPropertyChanged("EntityID")
                    End If
                End If
            End Set

        End Property
        Public Overridable Property ItemID() As Nullable(Of Long)
            Get
                Return _itemID
            End Get
            Set(ByVal Value As Nullable(Of Long))
                If _itemID.HasValue OrElse Value.HasValue Then
                    If Not _itemID.HasValue OrElse Not Value.HasValue OrElse _itemID.Value <> Value.GetValueOrDefault() Then
                        _itemID = Value
                        _items = Nothing
                        OnPropertyChanged("ItemID")
                    End If
                End If
            End Set

        End Property
        Public Overridable Property SubstituteItemID() As Nullable(Of Long)
            Get
                Return _substituteItemID
            End Get
            Set(ByVal Value As Nullable(Of Long))
                ' Same change test again. The SubstituteItemID value is what the Items dictionary
                ' and PropertyInformation expose under the "SubstituteItemID" name.
                If _substituteItemID.HasValue OrElse Value.HasValue Then
                    If Not _substituteItemID.HasValue OrElse Not Value.HasValue OrElse _substituteItemID.Value <> Value.GetValueOrDefault() Then
                        _substituteItemID = Value
                        _items = Nothing
                        OnPropertyChanged("SubstituteItemID")
                    End If
                End If
            End Set

        End Property
        Public Overridable Property ItemCode() As String
            Get
                ' VB names are case-insensitive, so _ItemCode here and _itemCode in the
                ' declaration are the same field.
                Return _ItemCode
            End Get
            Set(ByVal Value As String)
                ' A change is detected when going from Nothing to a string, from one string to a
                ' different one, or from a string to Nothing. String.Equals is ordinal and
                ' case-sensitive, so "abc" to "ABC" raises "ItemCode".
                If _ItemCode Is Nothing And Value IsNot Nothing OrElse Value IsNot Nothing AndAlso Not _ItemCode.Equals(Value) OrElse Value Is Nothing AndAlso _ItemCode IsNot Nothing Then
                    _ItemCode = Value
                    _items = Nothing
					OnPropertyChanged("ItemCode")
				End If
			End Set
		End Property
		Public Overridable Property Description() As String
			Get
				Return _Description
			End Get
			Set(ByVal Value As String)
				' Uses the same three-way string test as ItemCode. Setting the same Description
				' twice raises one event, not two.
				If _Description Is Nothing And Value IsNot Nothing OrElse Value IsNot Nothing AndAlso Not _Description.Equals(Value) OrElse Value Is Nothing AndAlso _Description IsNot Nothing Then
					_Description = Value
                    _items = Nothing
					OnPropertyChanged("Description")
				End If
			End Set
		End Property

#End Region

#Region "         Constructors "
		Public Sub New()
		End Sub
        ''' <summary>
        ''' Assigns fields directly rather than through the setters. No change events fire and Items
        ''' stays Nothing until it is first read.
        ''' </summary>
        Public Sub New(ByVal vendorEntityItemSubstituteID As Nullable(Of Long), ByVal vendorID As Nullable(Of Long), ByVal entityID As Nullable(Of Long), ByVal itemID As Nullable(Of Long), ByVal substituteItemID As Nullable(Of Long), ByVal itemCode As String, ByVal description As String)
            _vendorEntityItemSubstituteID = vendorEntityItemSubstituteID
            _vendorID = vendorID
            _entityID = entityID
            _itemID = itemID
            _substituteItemID = substituteItemID
            _itemCode = itemCode
            _description = description
		End Sub
		Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
		End Sub
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' Reads only the row the reader is currently on. The caller must already have called
            ' Read, as VendorEntityItemSubstituteList does. Each column is looked up by name with
            ' Nothing given as the fallback.
            _VendorEntityItemSubstituteID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "VendorEntityItemSubstituteID", Nothing)
            _VendorID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "VendorID", Nothing)
            _EntityID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "EntityID", Nothing)
            _ItemID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "ItemID", Nothing)
            _SubstituteItemID = MxDataUtility.TryGetValueFromReader(Of Nullable(Of Long))(reader, "SubstituteItemID", Nothing)
            _ItemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
            _Description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            ' The single-argument reader constructor passes True, so building one instance that
            ' way closes the reader after its first row.
            If closeAfterRead Then reader.Close()
		End Sub
		Public Sub New(ByVal dictionary As IDictionary)
            _VendorEntityItemSubstituteID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "VendorEntityItemSubstituteID", Nothing)
            _VendorID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "VendorID", Nothing)
            _EntityID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "EntityID", Nothing)
            _ItemID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "ItemID", Nothing)
            _SubstituteItemID = MxDataUtility.TryGetValueFromDictionary(Of Nullable(Of Long))(dictionary, "SubstituteItemID", Nothing)
            ' Unlike the reader path, missing string keys here fall back to String.Empty instead
            ' of Nothing.
            _ItemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
            _Description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
		End Sub
#End Region

#Region "         Methods "
		<System.Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
			Get
				' Builds the dictionary on first access, with keys matching the property names. A
				' Nullable field without a value boxes to Nothing. The same instance is returned
				' on each later call until a setter clears it.
				If _items Is Nothing Then
					_items = New Dictionary(Of String, Object)
                    _items.Add("VendorEntityItemSubstituteID", _vendorEntityItemSubstituteID)
                    _items.Add("VendorID", _vendorID)
                    _items.Add("EntityID", _entityID)
                    _items.Add("ItemID", _itemID)
                    _items.Add("SubstituteItemID", _substituteItemID)
                    _items.Add("ItemCode", _itemCode)
                    _items.Add("Description", _description)
				End If
				Return _items
			End Get
		End Property
		''' <summary>
		''' One shared instance for the whole process, created on first use of Empty.
		''' </summary>
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private Shared _empty As VendorEntityItemSubstitute
		Public Shared ReadOnly Property Empty() As VendorEntityItemSubstitute
			Get
				' Assigning Nothing to the ID setters raises no events because the fields are
				' already Nothing. Setting ItemCode and Description from Nothing to String.Empty
				' does raise change events. Every caller receives this same object, so a change
				' made by one caller is seen by all later callers.
				If _empty Is Nothing Then
                    _empty = New VendorEntityItemSubstitute()
                    With _empty
                        .VendorEntityItemSubstituteID = Nothing
                        .VendorID = Nothing
                        .EntityID = Nothing
                        .ItemID = Nothing
                        .SubstituteItemID = Nothing
                        .ItemCode = String.Empty
                        .Description = String.Empty
                    End With
				End If
				Return _empty
			End Get
		End Property
		''' <summary>
		''' The properties are listed in the same order as the Items keys. Type.GetProperty returns
		''' Nothing for a name that does not match, so renaming a property requires renaming its
		''' string here too.
		''' </summary>
		Public Shared Function PropertyInformation() As PropertyInfoCollection
			Dim ret As New PropertyInfoCollection
            Dim t As Type = GetType(VendorEntityItemSubstitute)
            ret.Add(t.GetProperty("VendorEntityItemSubstituteID"))
            ret.Add(t.GetProperty("VendorID"))
            ret.Add(t.GetProperty("EntityID"))
            ret.Add(t.GetProperty("ItemID"))
            ret.Add(t.GetProperty("SubstituteItemID"))
            ret.Add(t.GetProperty("ItemCode"))
            ret.Add(t.GetProperty("Description"))
			Return ret
		End Function
		''' <summary>
		''' Currently the reader column set is identical to the full property set.
		''' </summary>
		Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
			Return PropertyInformation()
		End Function
#End Region
    End Class
    <Serializable()> Public Class VendorEntityItemSubstituteList
        Inherits List(Of VendorEntityItemSubstitute)
		Public Sub New()
		End Sub
		Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
		End Sub
		''' <summary>
		''' Calls Read until it returns False, adding one instance per row. False is passed so that
		''' the per-row constructor does not close the reader partway through.
		''' </summary>
		Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
			Do While reader.Read()
				Me.Add(New VendorEntityItemSubstitute(reader, False))
			Loop
			' The reader is closed only when it is still open and the caller asked for it to be
			' closed.
			If Not reader.IsClosed Then
				If closeAfterRead Then reader.Close()
			End If
		End Sub
		''' <summary>
		''' ToArray copies the element references into a new List of the base type. Changes to that
		''' list do not affect this one, but the entity objects themselves are shared.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray)
		End Function
		''' <summary>
		''' Passes this list and the ReaderPropertyInformation column set to
		''' MxBusinessObjectDataReader.
		''' </summary>
		Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorEntityItemSubstitute)
			Return New MxBusinessObjectDataReader(Of VendorEntityItemSubstitute)(Me, VendorEntityItemSubstitute.ReaderPropertyInformation)
		End Function

    End Class
End Namespace
