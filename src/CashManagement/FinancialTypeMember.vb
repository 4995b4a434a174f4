Imports Brinofen.Common.Configuration
Imports Brinofen.Common.Data
Imports Brinofen.Common.Data.DataHelper
Imports Brinofen.Common.Domain
Imports System.Collections.ObjectModel
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

Namespace CashManagement
    ''' <summary>
    ''' Represents a FinancialTypeMember object.
    ''' </summary>
    <Serializable()> _
    Public Class FinancialTypeMember
        Inherits EntityBase

#Region "Constructors"
        ''' <summary>
        ''' Leaves every field at its language default: 0 for the numeric fields, Nothing for
        ''' Description and False for Active. Empty builds on this, which is why its Byte and
        ''' Boolean assignments find nothing to change.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' FinancialTypeID is a Byte here but a Short on FinancialType, so a member cannot hold a
        ''' FinancialType ID below 0 or above 255.
        ''' </summary>
        Public Sub New(ByVal financialTypeMemberID As Short, _
                       ByVal financialTypeID As Byte, _
                       ByVal financialGroupID As Short, _
                       ByVal description As String, _
                       ByVal operationEnum As Byte, _
                       ByVal sortOrder As Short, _
                       ByVal active As Boolean, _
                       ByVal status As Byte, _
                       ByVal functionEnum As Byte, _
                       ByVal zoneID as integer)


            ' Fields are assigned directly rather than through the setters, so construction raises
            ' no change events. _items is still Nothing on a new object, so the first Items read
            ' reflects these values.
            _financialTypeMemberID = financialTypeMemberID
            _financialTypeID = financialTypeID
            _financialGroupID = financialGroupID
            _description = description
            _operationEnum = operationEnum
            _sortOrder = sortOrder
            _active = active
            _status = status
            _functionEnum = functionEnum
            _zoneID = zoneID

        End Sub

        ''' <summary>
        ''' Passes True, so the reader is closed as soon as this one object has been filled. A
        ''' caller that needs the same reader for further rows must use the two-argument overload
        ''' instead.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Missing columns take their fallbacks: -32768 for the Short fields, -2147483648 for
        ''' ZoneID, 0 for the Byte fields and False for Active. A missing Byte column therefore
        ''' reads the same as a stored zero.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            ' A stored FinancialTypeMemberID of -32768 cannot be told apart from a missing column,
            ' because both come back as Short.MinValue. The same holds for FinancialGroupID and
            ' SortOrder.
            _financialTypeMemberID = DataHelper.TryGetValueFromReader(Of Short)(reader, "FinancialTypeMemberID", Short.MinValue)
            _financialTypeID = DataHelper.TryGetValueFromReader(Of Byte)(reader, "FinancialTypeID", Byte.MinValue)
            _financialGroupID = DataHelper.TryGetValueFromReader(Of Short)(reader, "FinancialGroupID", Short.MinValue)
            ' Description stays Nothing when the column is absent. The dictionary constructor uses
            ' String.Empty instead.
            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            _operationEnum = DataHelper.TryGetValueFromReader(Of Byte)(reader, "OperationEnum", Byte.MinValue)
            _sortOrder = DataHelper.TryGetValueFromReader(Of Short)(reader, "SortOrder", Short.MinValue)
            _active = DataHelper.TryGetValueFromReader(Of Boolean)(reader, "Active", False)
            _status = DataHelper.TryGetValueFromReader(Of Byte)(reader, "Status", Byte.MinValue)
            _functionEnum = DataHelper.TryGetValueFromReader(Of Byte)(reader, "FunctionEnum", Byte.MinValue)
            ' ZoneID is the only Integer field, so its fallback is Integer.MinValue rather than
            ' Short.MinValue. A stored -2147483648 likewise reads the same as an absent column.
            _zoneID = DataHelper.TryGetValueFromReader(Of Integer)(reader, "ZoneID", Integer.MinValue)
            ' The list constructor passes False so that the reader stays open for the next row.
            If closeAfterRead Then
                ' Close is reached only after all ten reads have returned. If any read throws,
                ' control leaves before this point and the reader is not closed here.
                reader.Close()
            End If

        End Sub

        ''' <summary>
        ''' Same fallbacks as the reader constructor, except that Description becomes String.Empty.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)

            ' Keys are the same names Items writes. Because a generic Dictionary is also an
            ' IDictionary, another instance's Items can be passed here, and each field is looked
            ' up under the name it was stored with.
            _financialTypeMemberID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "FinancialTypeMemberID", Short.MinValue)
            _financialTypeID = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "FinancialTypeID", Byte.MinValue)
            _financialGroupID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "FinancialGroupID", Short.MinValue)
            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _operationEnum = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "OperationEnum", Byte.MinValue)
            _sortOrder = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "SortOrder", Short.MinValue)
            _active = DataHelper.TryGetValueFromDictionary(Of Boolean)(dictionary, "Active", False)
            _status = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "Status", Byte.MinValue)
            _functionEnum = DataHelper.TryGetValueFromDictionary(Of Byte)(dictionary, "FunctionEnum", Byte.MinValue)
            _zoneID = DataHelper.TryGetValueFromDictionary(Of Integer)(dictionary, "ZoneID", Integer.MinValue)
        End Sub
#End Region

#Region "Members"
        ''' <summary>
        ''' Hides the backing fields in the debugger, so only the public properties show when
        ''' inspecting an instance.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _financialTypeMemberID As Short

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _financialTypeID As Byte

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _financialGroupID As Short

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _operationEnum As Byte

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sortOrder As Short

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _active As Boolean

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _status As Byte

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _functionEnum As Byte

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _zoneID As Integer

        ''' <summary>
        ''' Being Shared, this single object is handed to every caller of Empty. The class is
        ''' mutable, so a setter called on that returned object changes what every later Empty read
        ''' returns.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As FinancialTypeMember

        ''' <summary>
        ''' Cache behind Items. It is Nothing until the first Items read and is reset to Nothing by
        ''' every setter that actually changes a value.
        ''' </summary>
        Private _items As System.Collections.Generic.Dictionary(Of String, Object)
#End Region

#Region "Public Properties"
        ''' <summary>
        ''' Every setter here follows one pattern: compare, assign, clear the Items cache, then
        ''' raise the change event with the property's own name. For example, setting
        ''' FinancialTypeMemberID from 5 to 5 does nothing, while setting it from 5 to 7 assigns,
        ''' clears and raises.
        ''' </summary>
        Public Overridable Property FinancialTypeMemberID() As Short
            Get
                Return _financialTypeMemberID
            End Get
            Set(ByVal value As Short)
                ' Boxing a value type never yields Nothing, so in these setters only Equals
                ' decides. An unchanged value raises no event and leaves the Items cache intact.
                If (CObj(_financialTypeMemberID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _financialTypeMemberID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_financialTypeMemberID) IsNot Nothing) Then
                    _financialTypeMemberID = value
                    ' The cache is cleared before the event is raised. A change handler that reads
                    ' Items therefore gets a rebuilt dictionary holding the new value, not the
                    ' stale one.
                    _items = Nothing
                    ' The string must match the property name exactly, since it is the only thing
                    ' identifying which property changed.
                    OnPropertyChanged("FinancialTypeMemberID")
                End If
            End Set
        End Property

        Public Overridable Property FinancialTypeID() As Byte
            Get
                Return _financialTypeID
            End Get
            Set(ByVal value As Byte)
                ' Byte comparison works by value, so assigning 0 to a field already holding 0
                ' raises nothing. This is why building Empty raises no FinancialTypeID event.
                If (CObj(_financialTypeID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _financialTypeID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_financialTypeID) IsNot Nothing) Then
                    _financialTypeID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialTypeID")
                End If
            End Set
        End Property

        Public Overridable Property FinancialGroupID() As Short
            Get
                Return _financialGroupID
            End Get
            Set(ByVal value As Short)
                If (CObj(_financialGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _financialGroupID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_financialGroupID) IsNot Nothing) Then
                    _financialGroupID = value
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Description is the only reference-typed property, so its setter is the only one where
        ''' the Nothing clauses actually take part.
        ''' </summary>
        Public Overridable Property Description() As String
            Get
                Return _description
            End Get
            Set(ByVal value As String)
                ' The leading clause catches a Nothing field, so _description.Equals is reached
                ' only when the field holds a string.
                If (_description Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _description.Equals(value) OrElse value Is Nothing AndAlso _description IsNot Nothing) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property OperationEnum() As Byte
            Get
                Return _operationEnum
            End Get
            Set(ByVal value As Byte)
                If (CObj(_operationEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _operationEnum.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_operationEnum) IsNot Nothing) Then
                    _operationEnum = value
                    _items = Nothing
                    OnPropertyChanged("OperationEnum")
                End If
            End Set
        End Property

        Public Overridable Property SortOrder() As Short
            Get
                Return _sortOrder
            End Get
            Set(ByVal value As Short)
                If (CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_sortOrder) IsNot Nothing) Then
                    _sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        Public Overridable Property Active() As Boolean
            Get
                Return _active
            End Get
            Set(ByVal value As Boolean)
                ' For a Boolean the check reduces to value inequality. Setting True over False
                ' raises "Active", while setting False over False raises nothing.
                If (CObj(_active) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _active.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_active) IsNot Nothing) Then
                    _active = value
                    _items = Nothing
                    OnPropertyChanged("Active")
                End If
            End Set
        End Property

        Public Overridable Property Status() As Byte
            Get
                Return _status
            End Get
            Set(ByVal value As Byte)
                If (CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _status.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_status) IsNot Nothing) Then
                    _status = value
                    _items = Nothing
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property

        Public Overridable Property FunctionEnum() As Byte
            Get
                Return _functionEnum
            End Get
            Set(ByVal value As Byte)
                If (CObj(_functionEnum) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _functionEnum.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_functionEnum) IsNot Nothing) Then
                    _functionEnum = value
                    _items = Nothing
                    OnPropertyChanged("FunctionEnum")
                End If
            End Set
        End Property

        Public Overridable Property ZoneID() As Integer
            Get
                Return _zoneID
            End Get
            Set(ByVal value As Integer)
                If (CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value) OrElse CObj(value) Is Nothing AndAlso CObj(_zoneID) IsNot Nothing) Then
                    _zoneID = value
                    _items = Nothing
                    OnPropertyChanged("ZoneID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Keys mirror the property names. Every setter clears the cache, so the next read rebuilds
        ''' it with current values. Edits to the returned dictionary do not reach the fields.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The rebuild happens lazily on the first read after construction or after any
                ' changing setter. Reads in between return the same cached dictionary.
                If _items Is Nothing Then
                    _items = New System.Collections.Generic.Dictionary(Of String, Object)
                    ' Dictionary.Add throws on a duplicate key, so each name must appear exactly
                    ' once in this block. Keys are added in the same order PropertyInformation
                    ' lists the properties.
                    _items.Add("FinancialTypeMemberID", _financialTypeMemberID)
                    _items.Add("FinancialTypeID", _financialTypeID)
                    _items.Add("FinancialGroupID", _financialGroupID)
                    ' Stored as-is, so this entry holds Nothing for an object built by the reader
                    ' constructor without a Description column.
                    _items.Add("Description", _description)
                    _items.Add("OperationEnum", _operationEnum)
                    _items.Add("SortOrder", _sortOrder)
                    _items.Add("Active", _active)
                    _items.Add("Status", _status)
                    _items.Add("FunctionEnum", _functionEnum)
                    _items.Add("ZoneID", _zoneID)
                End If
                ' The cached dictionary itself is returned, not a copy. Any entry a caller adds or
                ' changes stays visible to later Items readers until a setter clears the cache.
                Return _items
            End Get
        End Property

        ''' <summary>
        ''' One instance is shared across all callers. Its values match the reader fallbacks, except
        ''' Description, which is String.Empty rather than Nothing.
        ''' </summary>
        Public Overloads Shared ReadOnly Property Empty() As FinancialTypeMember
            Get
                ' The instance is built on the first read of Empty. Every later read returns that
                ' same object.
                If _empty Is Nothing Then
                    ' Starts from the parameterless constructor's defaults, and then the
                    ' properties are overwritten to the sentinel values below.
                    Dim emptyInstance As New FinancialTypeMember
                    ' Assignments go through the setters, so building Empty raises change events
                    ' for FinancialTypeMemberID, FinancialGroupID, Description, SortOrder and
                    ' ZoneID. The Byte fields and Active already hold their defaults and raise
                    ' none.
                    With emptyInstance
                        .FinancialTypeMemberID = Short.MinValue
                        .FinancialTypeID = Byte.MinValue
                        .FinancialGroupID = Short.MinValue
                        .Description = String.Empty
                        .OperationEnum = Byte.MinValue
                        .SortOrder = Short.MinValue
                        .Active = False
                        .Status = Byte.MinValue
                        .FunctionEnum = Byte.MinValue
                        .ZoneID = Integer.MinValue
                    End With
                    ' _empty is assigned only after all ten properties are set, so a later read on
                    ' this thread never sees a partly filled instance.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
#End Region

#Region "Create Property information collection methods"

      ''' <summary>
      ''' Names must match the property names exactly, because GetProperty returns Nothing for a
      ''' misspelt or renamed one. A new field needs an entry here, in Items, in both data
      ''' constructors and in Empty.
      ''' </summary>
      Public Shared Function PropertyInformation() As PropertyInfoCollection

         Dim collection As New PropertyInfoCollection()
         ' Because the method is Shared, it reflects over this class itself. Properties added by a
         ' derived class are therefore not part of the collection.
         Dim t As Type = GetType(FinancialTypeMember)
         ' Entries are added in the same order as the Items keys and the constructor reads, so all
         ' four lists can be compared line by line when a field is added.
         collection.Add(t.GetProperty("FinancialTypeMemberID"))
         collection.Add(t.GetProperty("FinancialTypeID"))
         collection.Add(t.GetProperty("FinancialGroupID"))
         collection.Add(t.GetProperty("Description"))
         collection.Add(t.GetProperty("OperationEnum"))
         collection.Add(t.GetProperty("SortOrder"))
         collection.Add(t.GetProperty("Active"))
         collection.Add(t.GetProperty("Status"))
         collection.Add(t.GetProperty("FunctionEnum"))
         collection.Add(t.GetProperty("ZoneID"))

         ' A new collection is built and returned on every call; nothing is cached between calls.
         Return collection

      End Function

      ''' <summary>
      ''' The list's CreateReader uses this set to choose its columns.
      ''' </summary>
      Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
         ' Returns exactly the same property set as PropertyInformation. Reading and describing an
         ' object therefore use one column list, and that list is rebuilt each time.
         Return PropertyInformation()

      End Function

#End Region

    End Class
End Namespace
