' Models one sort key as an EntityBase: the id of a column, a direction flag and a sequence
' position. It can be filled from constructor arguments, from the current row of an IDataReader,
' or from a dictionary. Each setter raises PropertyChanged only when the value really changes, and
' it clears the cached Items dictionary so that the dictionary is rebuilt from the fields on its
' next read. PropertyInformation gives the reflected metadata for the four stored values. It
' leaves out ColumnName, which is only an enum view of ColumnNameId.
#Region "Using directives"
Imports System
Imports System.Data
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports System.Collections
Imports System.Collections.Generic
Imports Brinofen.Configuration
Imports Brinofen.Common.Configuration
Imports RENVATEC.Utilities
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities.PropertyInfoCollection
#End Region

Namespace Inventory.Ordering

    <Serializable()> _
    Public Class SortOrder
        Inherits EntityBase

#Region "Enums"


#End Region

#Region "Private Fields"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _id As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _columnNameId As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortAsc As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sequence As Integer

#End Region

#Region "Properties"

        ''' <summary>
        '''  ColumnName 
        ''' </summary>
        <XmlIgnore()> _
        Public Property ColumnName() As SortOrderList.SortColumn
            Get
                ' A VB enum conversion does not check that the value is defined. A sentinel such
                ' as Integer.MinValue from the reader constructor comes back as an undefined
                ' SortColumn value, without an exception.
                Return CType(_columnNameId, SortOrderList.SortColumn)
            End Get
            Set(ByVal value As SortOrderList.SortColumn)
                ' Shares its backing field with ColumnNameId and goes through that setter, so
                ' PropertyChanged is raised and any cached Items are cleared.
                ColumnNameId = CInt(value)
            End Set
        End Property

        '=====================================================================

        ''' <summary>
        '''  Id 
        ''' </summary>
        Public Overridable Property Id() As String
            Get
                Return _id
            End Get
            Set(ByVal value As String)

                ' The clauses are tested in order, so Equals is never called on a Nothing _id.
                ' Take _id "A" and value "A": nothing happens. Take _id "A" and value Nothing: the
                ' third clause matches, the field is cleared and "Id" is raised.
                If (_id Is Nothing _
                        AndAlso value IsNot Nothing) _
                        OrElse (value IsNot Nothing _
                        AndAlso Not _id.Equals(value)) _
                        OrElse (value Is Nothing _
                        AndAlso _id IsNot Nothing) _
                Then
                    _id = value
                    _items = Nothing
                    OnPropertyChanged("Id")
                End If
            End Set
        End Property

        '=====================================================================

        ''' <summary>
        '''  ColumnNameId 
        ''' </summary>
        Public Overridable Property ColumnNameId() As Integer
            Get
                Return _columnNameId
            End Get
            Set(ByVal value As Integer)

                ' Boxing an Integer never gives Nothing, so only the middle clause can decide. The
                ' field updates, and the cache resets, exactly when Equals reports a different
                ' number. The SortAsc and Sequence setters below follow the same rule.
                If (CObj(_columnNameId) Is Nothing _
                        AndAlso CObj(value) IsNot Nothing) _
                        OrElse (CObj(value) IsNot Nothing _
                        AndAlso Not _columnNameId.Equals(value)) _
                        OrElse (CObj(value) Is Nothing _
                        AndAlso CObj(_columnNameId) IsNot Nothing) _
                Then
                    _columnNameId = value
                    _items = Nothing
                    OnPropertyChanged("ColumnNameId")
                End If
            End Set
        End Property

        '=====================================================================

        ''' <summary>
        '''  SortAsc 
        ''' </summary>
        Public Overridable Property SortAsc() As Boolean
            Get
                Return _sortAsc
            End Get
            Set(ByVal value As Boolean)

                If (CObj(_sortAsc) Is Nothing _
                        AndAlso CObj(value) IsNot Nothing) _
                        OrElse (CObj(value) IsNot Nothing _
                        AndAlso Not _sortAsc.Equals(value)) _
                        OrElse (CObj(value) Is Nothing _
                        AndAlso CObj(_sortAsc) IsNot Nothing) _
                Then
                    _sortAsc = value
                    _items = Nothing
                    OnPropertyChanged("SortAsc")
                End If
            End Set
        End Property

        '=====================================================================

        ''' <summary>
        '''  Sequence 
        ''' </summary>
        Public Overridable Property Sequence() As Integer
            Get
                Return _sequence
            End Get
            Set(ByVal value As Integer)

                If (CObj(_sequence) Is Nothing _
                        AndAlso CObj(value) IsNot Nothing) _
                        OrElse (CObj(value) IsNot Nothing _
                        AndAlso Not _sequence.Equals(value)) _
                        OrElse (CObj(value) Is Nothing _
                        AndAlso CObj(_sequence) IsNot Nothing) _
                Then
                    _sequence = value
                    _items = Nothing
                    OnPropertyChanged("Sequence")
                End If
            End Set
        End Property

        '=====================================================================

#End Region

#Region "Constructors"

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Assigns the fields directly, so building an object this way raises no PropertyChanged.
        ''' </summary>
        Public Sub New(ByVal id As String, ByVal columnNameId As Integer, ByVal sortAsc As Boolean, ByVal sequence As Integer)
            _id = id
            _columnNameId = columnNameId
            _sortAsc = sortAsc
            _sequence = sequence
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' The default passed with each name is the value the field takes from the helper when it
        ''' gets nothing back: Nothing for Id, Integer.MinValue for the numbers and False for
        ''' SortAsc. With True the reader is closed after this single row, so list builders pass
        ''' False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _id = MxDataUtility.TryGetValueFromReader(reader, "Id", CType(Nothing, String))
            _columnNameId = MxDataUtility.TryGetValueFromReader(reader, "ColumnNameId", Integer.MinValue)
            _sortAsc = MxDataUtility.TryGetValueFromReader(reader, "SortAsc", CType(False, Boolean))
            _sequence = MxDataUtility.TryGetValueFromReader(reader, "Sequence", Integer.MinValue)
            If (closeAfterRead) Then
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' For Id the dictionary path falls back to String.Empty, not to Nothing as on the reader
        ''' path. The two sources can therefore give different Id values for the same missing key.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            _id = MxDataUtility.TryGetValueFromDictionary(dictionary, "Id", String.Empty)
            _columnNameId = MxDataUtility.TryGetValueFromDictionary(dictionary, "ColumnNameId", Integer.MinValue)
            _sortAsc = MxDataUtility.TryGetValueFromDictionary(dictionary, "SortAsc", CType(False, Boolean))
            _sequence = MxDataUtility.TryGetValueFromDictionary(dictionary, "Sequence", Integer.MinValue)

        End Sub

#End Region

#Region "Items"

        ''' <summary>
        ''' Cleared by the Id, ColumnNameId, SortAsc and Sequence setters, and by the ColumnName
        ''' setter through ColumnNameId.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
        ''' <summary>
        ''' The dictionary is built lazily and holds a boxed copy of each field as it was when
        ''' built. It is cached until one of the setters sets _items back to Nothing.
        ''' </summary>
        <XmlIgnore()>
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Id", _id)
                    _items.Add("ColumnNameId", _columnNameId)
                    _items.Add("SortAsc", _sortAsc)
                    _items.Add("Sequence", _sequence)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region "Empty"

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SortOrder
        Public Shared ReadOnly Property Empty() As SortOrder
            Get
                ' The shared instance is made once and then reused by every caller. It is filled
                ' through the setters, so it starts with an empty Id and MinValue numbers.
                ' Anything that changes it changes the value that later reads of Empty return.
                If _empty Is Nothing Then
                    _empty = New SortOrder
                    With _empty
                        .Id = String.Empty
                        .ColumnNameId = Integer.MinValue
                        .SortAsc = False
                        .Sequence = Integer.MinValue
                    End With
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region "PropertyInformations"

        ''' <summary>
        ''' Builds a new collection on every call, in a fixed order: Id, ColumnNameId, SortAsc,
        ''' Sequence. GetProperty looks each member up by its string name, so renaming a property
        ''' without changing this string puts Nothing into the collection.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim result As New PropertyInfoCollection()
            Dim type = GetType(SortOrder)
            result.Add(type.GetProperty("Id"))
            result.Add(type.GetProperty("ColumnNameId"))
            result.Add(type.GetProperty("SortAsc"))
            result.Add(type.GetProperty("Sequence"))
            Return result
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Readers use the same four properties as PropertyInformation.
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
