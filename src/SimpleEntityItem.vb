' Defines a small entity of two Long identifiers, a code and a description, plus a list type that
' fills itself from a data reader or a DataTable. Entities can come from a DataRow, the reader's
' current row, a dictionary or direct values, and each of the first three sources uses
' Long.MinValue for a missing identifier. Changed properties discard a cached name-to-value
' dictionary and raise notifications. The list can expose its items again as a base-entity list,
' or as a business-object reader built from the reflected property set.
Imports System.Reflection
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SimpleEntityItem
	Inherits Brinofen.Common.Domain.EntityBase

	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _entityID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemID As Long
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _itemCode As String
	<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
	Private _description As String
	Private _items As Dictionary(Of String, Object)

#Region ".   Properties   "

	Public Overridable Property EntityID() As Long
		Get
			Return _entityID
		End Get
		Set(ByVal value As Long)
			' CObj on a Long always boxes a value, so the Nothing tests never hold. The store
			' happens exactly when Equals reports a different number.
			If (CObj(_entityID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_entityID) IsNot Nothing)) Then
				_entityID = value
				_items = Nothing
				OnPropertyChanged("EntityID")
			End If
		End Set
	End Property

	Public Overridable Property ItemID() As Long
		Get
			Return _itemID
		End Get
		Set(ByVal value As Long)
			If (CObj(_itemID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_itemID) IsNot Nothing)) Then
				_itemID = value
				_items = Nothing
				OnPropertyChanged("ItemID")
			End If
		End Set
	End Property

	Public Overridable Property ItemCode() As String
		Get
			Return _itemCode
		End Get
		Set(ByVal value As String)
			' The first test catches the case where the old code is Nothing, so Equals is only
			' called on a non-Nothing field. Assigning Nothing over a value takes the last branch.
			If (_itemCode Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _itemCode.Equals(value)) OrElse (value Is Nothing AndAlso _itemCode IsNot Nothing)) Then
				_itemCode = value
				_items = Nothing
				OnPropertyChanged("ItemCode")
			End If
		End Set
	End Property

	Public Overridable Property Description() As String
		Get
			Return _description
		End Get
		Set(ByVal value As String)
			If (_description Is Nothing AndAlso value IsNot Nothing) OrElse ((value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso _description IsNot Nothing)) Then
				_description = value
				_items = Nothing
				OnPropertyChanged("Description")
			End If
		End Set
	End Property

#End Region

#Region ".   Constructors   "

	Sub New()

	End Sub

	Public Sub New(ByVal entityID As Long, ByVal itemID As Long, ByVal itemCode As String, ByVal description As String)
		_entityID = entityID
		_itemID = itemID
		_itemCode = itemCode
		_description = description
	End Sub

    ''' <summary>
    ''' Missing columns leave the identifiers at Long.MinValue and the texts at Nothing.
    ''' </summary>
    Public Sub New(ByVal row As DataRow)
        _entityID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "EntityID", Long.MinValue)
        _itemID = MxDataUtility.TryGetValueFromRow(Of Long)(row, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromRow(Of String)(row, "ItemCode", Nothing)
        _description = MxDataUtility.TryGetValueFromRow(Of String)(row, "Description", Nothing)
    End Sub

    ''' <summary>
    ''' Reads only the row the reader is already on and never calls Read. With the default
    ''' closeAfterRead the reader is closed after this one row, so loops must pass False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", Long.MinValue)
        _itemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemID", Long.MinValue)
        _itemCode = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemCode", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", Long.MinValue)
        _itemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ItemID", Long.MinValue)
        ' Unlike the row and reader constructors, missing text keys give String.Empty rather than
        ' Nothing.
        _itemCode = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ItemCode", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
    End Sub

#End Region

#Region ".   Shared Properties   "

	<Xml.Serialization.XmlIgnore> _
		Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
		Get
			' Snapshot of the four fields, rebuilt lazily after any setter has cleared it.
			If _items Is Nothing Then
				_items = New Dictionary(Of String, Object)
				_items.Add("EntityID", _entityID)
				_items.Add("ItemID", _itemID)
				_items.Add("ItemCode", _itemCode)
				_items.Add("Description", _description)
			End If
			Return _items
		End Get
	End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As SimpleEntityItem
    Public Shared ReadOnly Property Empty() As SimpleEntityItem
        Get
            ' Built once through the setters and then handed to every caller. Its properties stay
            ' writable, so changing them changes what Empty returns everywhere.
            If _empty Is Nothing Then
                Dim emptyInstance As New SimpleEntityItem
                With emptyInstance
                    .EntityID = Long.MinValue
                    .ItemID = Long.MinValue
                    .ItemCode = String.Empty
                    .Description = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property


#End Region

#Region ".   Shared Functions   "

	''' <summary>
	''' Properties appear in the order of the Add calls. GetProperty matches by name, so a renamed
	''' property yields Nothing in the collection.
	''' </summary>
	Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        With GetType(SimpleEntityItem)
            result.Add(.GetProperty("EntityID"))
            result.Add(.GetProperty("ItemID"))
            result.Add(.GetProperty("ItemCode"))
            result.Add(.GetProperty("Description"))
        End With
        Return result
    End Function

    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()

    End Function

#End Region

End Class '.   SimpleEntityItem   ################################################################

<Serializable()> _
Public Class SimpleEntityItemList
    Inherits List(Of SimpleEntityItem)

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the reader stays open for the next Read. The
    ''' Finally closes it afterwards only if asked to and still open, including when an item throws.
    ''' An empty result gives an empty list.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While reader.Read()
                Me.Add(New SimpleEntityItem(reader, closeAfterRead:=False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    Public Sub New(ByVal table As DataTable)
        ' One item per row, in row order.
        For Each row As DataRow In table.Rows
            Me.Add(New SimpleEntityItem(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

#Region ".   Create Data Reader   "

    ''' <summary>
    ''' The reader walks this list's items using the property set from ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of SimpleEntityItem)
        Return New MxBusinessObjectDataReader(Of SimpleEntityItem)(Me, SimpleEntityItem.ReaderPropertyInformation)

    End Function

#End Region

End Class '.   SimpleEntityItemList   ################################################################
