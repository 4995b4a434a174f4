' Holds one combo-to-sales-item relationship (combo ID, sales item ID, a quantity and a unit) as a
' business object, and a list type that loads many of them from a data reader, copies them and
' exposes them again through a data reader. Each property setter clears the cached Items
' dictionary, and Items rebuilds it from the fields on its next read, so the dictionary follows
' values set through the properties. PropertyInformation names the four properties in a fixed
' order, and the list's CreateReader passes that set to MxBusinessObjectDataReader. Empty hands
' out one shared instance whose IDs and quantity are set to MinValue.
Imports System.Xml.Serialization
Imports Brinofen.BusinessObjects.Projections
Imports RENVATEC.Utilities

Namespace Projections
    <Serializable()> _
    Public Class ComboSalesItemRelationship
        Inherits MxBusinessObject

#Region "Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _comboID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesItemID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesUnitQty As Double
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _salesUnit As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ComboSalesItemRelationship
        ''' <summary>
        ''' Cache for Items, where Nothing means it must be rebuilt. Every setter resets it, while
        ''' the constructors write fields directly and rely on it starting as Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region "Properties"

        Public Overridable Property ComboID() As Long
            Get
                Return _comboID
            End Get
            Set(ByVal value As Long)
                _comboID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesItemID() As Long
            Get
                Return _salesItemID
            End Get
            Set(ByVal value As Long)
                _salesItemID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesUnitQty() As Double
            Get
                Return _salesUnitQty
            End Get
            Set(ByVal value As Double)
                _salesUnitQty = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SalesUnit() As String
            Get
                Return _salesUnit
            End Get
            Set(ByVal value As String)
                _salesUnit = value
                _items = Nothing
            End Set
        End Property

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        Public Sub New(ByVal comboID As Long, ByVal salesItemID As Long, ByVal salesUnitQty As Double, ByVal salesUnit As String)
            _comboID = comboID
            _salesItemID = salesItemID
            _salesUnitQty = salesUnitQty
            _salesUnit = salesUnit
        End Sub

        ''' <summary>
        ''' Reads only the current row and never calls Read, so the caller must already have
        ''' advanced the reader. closeAfterRead defaults to True, which closes the reader after this
        ''' one row, so list loaders pass False to keep reading.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            ' The Long.MinValue and Double.MinValue passed here are the same values Empty assigns
            ' to the IDs and quantity.
            _comboID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ComboID", Long.MinValue)
            _salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", Long.MinValue)
            _salesUnitQty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "SalesUnitQty", Double.MinValue)
            _salesUnit = MxDataUtility.TryGetValueFromReader(Of String)(reader, "SalesUnit", Nothing)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _comboID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "ComboID", Long.MinValue)
            _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", Long.MinValue)
            _salesUnitQty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "SalesUnitQty", Double.MinValue)
            _salesUnit = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "SalesUnit", String.Empty)
        End Sub

        ''' <summary>
        ''' Copies through the setters, so the new object starts with its own empty cache and shares
        ''' no Items dictionary with source. A Nothing source throws NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal source As ComboSalesItemRelationship)
            ComboID = source.ComboID
            SalesItemID = source.SalesItemID
            SalesUnitQty = source.SalesUnitQty
            SalesUnit = source.SalesUnit
        End Sub

#End Region

#Region "Items"

        ''' <summary>
        ''' Built on first read from the fields, in the same order as PropertyInformation, and the
        ''' same instance is returned until a setter clears it. Numeric fields are boxed into the
        ''' dictionary, so editing the returned dictionary does not change the object.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("ComboID", _comboID)
                    _items.Add("SalesItemID", _salesItemID)
                    _items.Add("SalesUnitQty", _salesUnitQty)
                    _items.Add("SalesUnit", _salesUnit)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region "Empty"

        ''' <summary>
        ''' Created on first use and then shared by every caller. The setters are public, so a
        ''' change made to a property of Empty is seen by all later callers.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As ComboSalesItemRelationship
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New ComboSalesItemRelationship()
                    With emptyInstance
                        .ComboID = Long.MinValue
                        .SalesItemID = Long.MinValue
                        .SalesUnitQty = Double.MinValue
                        .SalesUnit = String.Empty
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "Property Information"

        ''' <summary>
        ''' Looks properties up by name through reflection, so if a property is renamed without
        ''' updating its string here, Type.GetProperty returns Nothing and Nothing is added to the
        ''' collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim properties As New PropertyInfoCollection()
            Dim objectType As Type = GetType(ComboSalesItemRelationship)
            properties.Add(objectType.GetProperty("ComboID"))
            properties.Add(objectType.GetProperty("SalesItemID"))
            properties.Add(objectType.GetProperty("SalesUnitQty"))
            properties.Add(objectType.GetProperty("SalesUnit"))
            Return properties
        End Function

        ''' <summary>
        ''' Returns the same set as PropertyInformation, and the list's CreateReader passes it to
        ''' MxBusinessObjectDataReader.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

    <Serializable()> _
    Public Class ComboSalesItemRelationshipList
        Inherits List(Of ComboSalesItemRelationship)

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Each row is built with closeAfterRead False so the element constructor does not close
        ''' the reader in the middle of the loop. The Finally block then closes it only when asked
        ''' and not already closed, even if a row throws.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                While reader.Read()
                    Me.Add(New ComboSalesItemRelationship(reader, False))
                End While
            Finally
                If Not reader.IsClosed AndAlso closeAfterRead Then
                    reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region "ToBusinessObjectList"
        ''' <summary>
        '''  Converts from a typed ComboSalesItemRelationshipList to a untyped List(Of MxBusinessObject).  Provided primarily for testing purposes
        ''' </summary>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            ' ToArray copies element references, so the new list holds the same objects, not
            ' copies.
            Return New List(Of MxBusinessObject)(Me.ToArray())
        End Function
#End Region

#Region "Reader"

        Public Function CreateReader() As MxBusinessObjectDataReader(Of ComboSalesItemRelationship)

            Return New MxBusinessObjectDataReader(Of ComboSalesItemRelationship)(Me, ComboSalesItemRelationship.ReaderPropertyInformation())

        End Function

#End Region

#Region "Copy"

        ''' <summary>
        ''' Unlike ToBusinessObjectList, each element is a new object made by the copy constructor,
        ''' so changes to the copy leave this list's elements untouched.
        ''' </summary>
        Public Function Copy() As ComboSalesItemRelationshipList

            Dim newList As New ComboSalesItemRelationshipList
            For Each _item As ComboSalesItemRelationship In Me
                newList.Add(New ComboSalesItemRelationship(_item))
            Next
            Return newList

        End Function

#End Region

    End Class

End Namespace
