' Characteristic holds one characteristic record and, optionally, its matching
' CharacteristicValueList. It can be built from explicit arguments, the current row of an
' IDataReader, an IDictionary or another Characteristic. Every property setter clears the cached
' Items dictionary, so the next read of Items rebuilds it from the current fields. Int32.MinValue
' marks an unset number, as the shared Empty instance shows. SalesItemCharacteristicList and
' CharacteristicList read whole result sets by calling the single-row constructors with
' closeAfterRead False and closing the reader themselves. They expose their contents again through
' MxBusinessObjectDataReader, using the ordered PropertyInfo list from ReaderPropertyInformation.
Imports System.Collections.ObjectModel
Imports System.Xml.Serialization
Imports Brinofen.Common
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports System.Reflection
Imports Brinofen.Common.Domain

Namespace BaseSystem.Characteristics
    ''' <summary>
    ''' A full characteristic implementation for all characteristics outside of the POS system
    ''' </summary>
    <Serializable()> _
    Public Class Characteristic
        Inherits MxBusinessObject

        ''' <summary>
        ''' No constructor here fills _values, so it stays Nothing until Values is assigned or
        ''' AddValues runs.
        ''' </summary>
        Private _values As CharacteristicValueList
        Public Property Values() As CharacteristicValueList
            Get
                Return Me._values
            End Get
            Set(ByVal value As CharacteristicValueList)
                Me._values = value
            End Set
        End Property


        ''' <summary>
        ''' Replaces Values with a fresh list holding only the candidates whose CharacteristicID
        ''' equals this characteristic's, so any earlier contents are dropped. Example: with
        ''' CharacteristicID 7 and candidates carrying IDs 7, 3 and 7, Values ends up with the two
        ''' ID-7 entries in their original order. Passing Nothing throws a NullReferenceException at
        ''' FindAll.
        ''' </summary>
        Public Sub AddValues(ByVal candidateValues As CharacteristicValueList)
            Me.Values = New CharacteristicValueList
            Me.Values.AddRange(candidateValues.FindAll(AddressOf Me.BelongsToMe))
        End Sub

        ''' <summary>
        ''' Predicate handed to FindAll by AddValues; a plain Integer comparison against this
        ''' instance's CharacteristicID.
        ''' </summary>
        Private Function BelongsToMe(ByVal val As CharacteristicValue) As Boolean
            Return val.CharacteristicID = Me.CharacteristicID
        End Function


        ''' <summary>
        ''' Sets only identity, name and usage. IsDefining stays False and SortOrder stays 0 from
        ''' the field defaults, unlike Empty, which puts Int32.MinValue in SortOrder.
        ''' </summary>
        Public Sub New(ByVal characteristicID As Integer, ByVal name As String, ByVal usage As CharacteristicUsage)
            Me._characteristicID = characteristicID
            Me._name = name
            Me._usage = usage

            ' Set other properties to empty value.
            Me._characteristicValueID = Int32.MinValue
            Me._characteristicTypeID = Int32.MinValue
        End Sub

        ''' <summary>
        ''' Leaves every field at its language default: 0, Nothing, False and Usage None, which is
        ''' 0. Empty starts from this and then sets its markers.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal characteristicID As Integer, ByVal characteristicTypeID As Integer, ByVal name As String, ByVal characteristicValueID As Integer, ByVal usage As CharacteristicUsage, ByVal isDefining As Boolean, ByVal sortOrder As Integer)
            Me._characteristicID = characteristicID
            Me._characteristicTypeID = characteristicTypeID
            Me._name = name
            Me._characteristicValueID = characteristicValueID
            Me._usage = usage
            Me._isDefining = isDefining
            Me._sortOrder = sortOrder
        End Sub

        ''' <summary>
        ''' Reads only the reader's current row and never calls Read, so the caller must have
        ''' positioned it first. CType(Nothing, String) gives the Name call a typed String default,
        ''' so Name can come out as Nothing here but String.Empty in the dictionary constructor.
        ''' closeAfterRead defaults to True and would close the reader after one row, which is why
        ''' CharacteristicList passes False while looping.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            _characteristicID = MxDataUtility.TryGetValueFromReader(reader, "CharacteristicID", Int32.MinValue)
            _characteristicTypeID = MxDataUtility.TryGetValueFromReader(reader, "CharacteristicTypeID", Int32.MinValue)
            _name = MxDataUtility.TryGetValueFromReader(reader, "Name", CType(Nothing, String))
            _characteristicValueID = MxDataUtility.TryGetValueFromReader(reader, "CharacteristicValueID", Int32.MinValue)
            _usage = MxDataUtility.TryGetValueFromReader(reader, "Usage", CharacteristicUsage.None)
            _isDefining = MxDataUtility.TryGetValueFromReader(reader, "IsDefining", False)
            _sortOrder = MxDataUtility.TryGetValueFromReader(reader, "SortOrder", Int32.MinValue)

            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' The keys match those Items produces, so passing another instance's Items maps the same
        ''' seven values back onto this one.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _characteristicID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CharacteristicID", Int32.MinValue)
            _characteristicTypeID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CharacteristicTypeID", Int32.MinValue)
            _name = MxDataUtility.TryGetValueFromDictionary(dictionary, "Name", String.Empty)
            _characteristicValueID = MxDataUtility.TryGetValueFromDictionary(dictionary, "CharacteristicValueID", Int32.MinValue)
            _usage = MxDataUtility.TryGetValueFromDictionary(dictionary, "Usage", CharacteristicUsage.None)
            _isDefining = MxDataUtility.TryGetValueFromDictionary(dictionary, "IsDefining", False)
            _sortOrder = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortOrder", Int32.MinValue)
        End Sub

        ''' <summary>
        ''' Copies the seven scalar properties through their setters, each of which also clears
        ''' _items. Values is not copied, so the new instance's Values is Nothing.
        ''' CharacteristicList.Copy relies on this constructor.
        ''' </summary>
        Public Sub New(ByVal source As Characteristic)
            With source
                Me.CharacteristicID = .CharacteristicID
                Me.CharacteristicTypeID = .CharacteristicTypeID
                Me.Name = .Name
                Me.CharacteristicValueID = .CharacteristicValueID
                Me.Usage = .Usage
                Me.IsDefining = .IsDefining
                Me.SortOrder = .SortOrder


            End With
        End Sub

        ''' <summary>
        ''' DebuggerBrowsable Never hides each backing field in debugger windows, leaving the
        ''' matching public property as the visible entry.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicTypeID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _name As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _characteristicValueID As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _usage As CharacteristicUsage
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _isDefining As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortOrder As Integer

        ''' <summary>
        ''' Lazily built snapshot backing Items; Nothing means it must be rebuilt, and every
        ''' property setter resets it to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Built on the first read after construction or after any setter, holding the seven values
        ''' as boxed at that moment. It is not updated in place, so a caller still holding an
        ''' earlier dictionary keeps stale values after a later setter call. XmlIgnore keeps it out
        ''' of XML serialization.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("CharacteristicID", _characteristicID)
                    _items.Add("CharacteristicTypeID", _characteristicTypeID)
                    _items.Add("Name", _name)
                    _items.Add("CharacteristicValueID", _characteristicValueID)
                    _items.Add("Usage", _usage)
                    _items.Add("IsDefining", _isDefining)
                    _items.Add("SortOrder", _sortOrder)
                End If
                Return _items
            End Get
        End Property


        Public Overridable Property CharacteristicID() As Integer
            Get
                Return _characteristicID
            End Get
            Set(ByVal value As Integer)
                ' Dropping the cache here forces Items to rebuild on its next read; each setter
                ' below does the same.
                _characteristicID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CharacteristicTypeID() As Integer
            Get
                Return _characteristicTypeID
            End Get
            Set(ByVal value As Integer)
                _characteristicTypeID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Name() As String
            Get
                Return _name
            End Get
            Set(ByVal value As String)
                _name = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property CharacteristicValueID() As Integer
            Get
                Return _characteristicValueID
            End Get
            Set(ByVal value As Integer)
                _characteristicValueID = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property Usage() As CharacteristicUsage
            Get
                Return _usage
            End Get
            Set(ByVal value As CharacteristicUsage)
                _usage = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property IsDefining() As Boolean
            Get
                Return _isDefining
            End Get
            Set(ByVal value As Boolean)
                _isDefining = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property SortOrder() As Integer
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Integer)
                _sortOrder = value
                _items = Nothing
            End Set
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As Characteristic
        ''' <summary>
        ''' Created on first access and cached in the shared _empty field, so later calls return
        ''' that same instance. Its numeric fields carry Int32.MinValue, Name is String.Empty and
        ''' Usage is None.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As Characteristic
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New Characteristic()
                    With emptyInstance
                        .CharacteristicID = Int32.MinValue
                        .CharacteristicTypeID = Int32.MinValue
                        .Name = String.Empty
                        .CharacteristicValueID = Int32.MinValue
                        .Usage = CharacteristicUsage.None
                        .IsDefining = False
                        .SortOrder = Int32.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds the PropertyInfo list by reflection in a fixed order, which
        ''' CharacteristicList.CreateReader passes on through ReaderPropertyInformation.
        ''' Type.GetProperty returns Nothing for a name it cannot find, so renaming a property also
        ''' means renaming it in these strings.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection
            With GetType(Characteristic)
                pic.Add(.GetProperty("CharacteristicID"))
                pic.Add(.GetProperty("CharacteristicTypeID"))
                pic.Add(.GetProperty("Name"))
                pic.Add(.GetProperty("CharacteristicValueID"))
                pic.Add(.GetProperty("Usage"))
                pic.Add(.GetProperty("IsDefining"))
                pic.Add(.GetProperty("SortOrder"))
            End With
            Return pic
        End Function

        ''' <summary>
        ''' Returns the same ordered list as PropertyInformation, built anew on every call.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

        ''' <summary>
        ''' None is 0, so an instance from the parameterless constructor already has Usage None.
        ''' </summary>
        Public Enum CharacteristicUsage
            None = 0
            Primary = 1
            Secondary = 2
            X = 3
            Y = 4
        End Enum

        Public Enum TableConstraints
            Disable = 0
            Enable = 1
        End Enum

        ''' <summary>
        ''' Values start at 1, and each carries an EnumDescription text for display.
        ''' </summary>
        Public Enum CharacteristicType
            <EnumDescription("Sales Item")> SalesItem = 1
            <EnumDescription("Inventory Item")> InventoryItem = 2
            <EnumDescription("Entity")> Entity = 3
        End Enum

    End Class


    <Serializable()> _
    Public Class SalesItemCharacteristicList
        Inherits List(Of SalesItemCharacteristic)

        ''' <summary>
        ''' Returns the first item whose IsTopLevel is True. When no item is marked top level, it
        ''' returns Nothing, because List.Find gives the type's default.
        ''' </summary>
        Public ReadOnly Property TopLevel() As SalesItemCharacteristic
            Get
                Return Find(AddressOf Me.IsTopLevel)
            End Get
        End Property

        Private Function IsTopLevel(ByVal sic As SalesItemCharacteristic) As Boolean
            Return sic.IsTopLevel
        End Function

        ''' <summary>
        ''' Linear scan that returns the first item with the given CharacteristicID. Later
        ''' duplicates are never reached, and Nothing comes back when nothing matches.
        ''' </summary>
        Public Function FindByCharacteristicID(ByVal characteristicID As Integer) As SalesItemCharacteristic
            For Each sic As SalesItemCharacteristic In Me
                If sic.CharacteristicID = characteristicID Then
                    Return sic
                End If
            Next
            Return Nothing
        End Function

        Public Sub New()
        End Sub

        ''' <summary>
        ''' List(Of T) copies the references, so the items are shared with the source sequence
        ''' rather than cloned.
        ''' </summary>
        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of SalesItemCharacteristic))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Advances the reader row by row, building each item with closeAfterRead False so the item
        ''' constructor does not close the reader mid-loop. The Finally block runs even if a row
        ''' fails, closing the reader only when asked and still open. Example: a reader with three
        ''' rows yields three items in row order.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    Me.Add(New SalesItemCharacteristic(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Upcasts into a new List(Of EntityBase) holding the same item references.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        ''' <summary>
        ''' Passes the ordered PropertyInfo list from
        ''' SalesItemCharacteristic.ReaderPropertyInformation, which fixes the reader's column set.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of SalesItemCharacteristic)
            Return New MxBusinessObjectDataReader(Of SalesItemCharacteristic)(Me, SalesItemCharacteristic.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Each entry goes through the copy constructor, so setting a property on an item in the
        ''' copy leaves the original item unchanged.
        ''' </summary>
        Public Function Copy() As SalesItemCharacteristicList
            Dim copiedList As New SalesItemCharacteristicList
            For Each item As SalesItemCharacteristic In Me
                copiedList.Add(New SalesItemCharacteristic(item))
            Next
            Return copiedList
        End Function

    End Class

    <Serializable()> _
    Public Class CharacteristicList
        Inherits List(Of Characteristic)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Same row loop as SalesItemCharacteristicList: each row becomes a Characteristic built
        ''' with closeAfterRead False, whose Values stays Nothing.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                While reader.Read
                    Me.Add(New Characteristic(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Shallow upcast: the new list shares the same Characteristic references.
        ''' </summary>
        Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
            Return New List(Of MxBusinessObject)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of Characteristic)
            Return New MxBusinessObjectDataReader(Of Characteristic)(Me, Characteristic.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' The copies get their own scalar fields through the copy constructor, but none carries a
        ''' Values list.
        ''' </summary>
        Public Function Copy() As CharacteristicList
            Dim copiedList As New CharacteristicList
            For Each item As Characteristic In Me
                copiedList.Add(New Characteristic(item))
            Next
            Return copiedList
        End Function

    End Class

End Namespace
