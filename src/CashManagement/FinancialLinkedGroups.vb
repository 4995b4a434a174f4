' Holds one row that pairs a financial group with an optional linked child group, plus an Amount
' and a Quantity. Whether the row counts as a child depends only on ChildDescription being
' non-empty, and the Fg-prefixed read-only properties use that test to return either the parent or
' the child value of each pair. Each writable property assigns and raises OnPropertyChanged only
' when the value really changes, and it also discards the cached Items dictionary, so the next
' read of Items rebuilds it from the fields. Instances come from a full-argument constructor, from
' the current record of an IDataReader, or from an IDictionary; all of these write the fields
' directly and raise no notifications. A shared Empty instance and a reflection-built property
' list complete the type.
Imports System
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports System.Data

Namespace CashManagement
    ''' <summary>
    ''' The primary object repesenting the FinancialLinkedGroups table in the application domain.  
    ''' </summary>
    <Serializable()> _
    Public Class FinancialLinkedGroups
        Inherits EntityBase

#Region " Class Member Declarations "
        ''' <summary>
        ''' Backing field for FinancialGroupID. It is a Short, so IDs are limited to -32768..32767.
        ''' Both the reader and dictionary constructors pass 0 as its default.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _financialGroupID As Short
        ''' <summary>
        ''' Backing fields for the two descriptions. _childDescription also drives IsChild, so
        ''' setting it to Nothing or an empty string switches every Fg property back to the parent
        ''' values.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _description, _childDescription As String
        ''' <summary>
        ''' Shared cache behind the Empty property, common to every instance of the class and filled
        ''' on the first read of Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As FinancialLinkedGroups
        ''' <summary>
        ''' Lazily built snapshot of all sixteen fields, exposed through Items; Nothing means not
        ''' yet built or stale. Each setter resets it on a real change, and no constructor fills it,
        ''' so the first read of Items builds it.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

        ''' <summary>
        ''' An empty string and Nothing both count as not a child, but a description of only spaces
        ''' counts as a child because String.IsNullOrEmpty does not trim. Example: ChildDescription
        ''' = "Sub" gives True, so FgID returns ChildFinancialGroupID.
        ''' </summary>
        Public ReadOnly Property IsChild As Boolean
            Get
                Return Not String.IsNullOrEmpty(ChildDescription)
            End Get
        End Property

        ''' <summary>
        ''' The child branch is taken only when ChildDescription is non-empty, so it never returns
        ''' Nothing or an empty string; the parent branch returns Description as stored, which can
        ''' be Nothing.
        ''' </summary>
        Public Function GetDescription() As String
            If Not IsChild Then
                Return Description
            Else
                Return ChildDescription
            End If
        End Function

        ''' <summary>
        ''' Holds no field of its own, so each read recomputes GetDescription and reflects the
        ''' current ChildDescription.
        ''' </summary>
        Public ReadOnly Property FgDescription As String
            Get
                Return GetDescription()
            End Get
        End Property

        ''' <summary>
        ''' Uses the same IsChild switch. For a child row the parent FinancialGroupID is ignored
        ''' here, even when ChildFinancialGroupID still holds 0.
        ''' </summary>
        Public ReadOnly Property FgID As Short
            Get
                If Not IsChild Then
                    Return FinancialGroupID
                Else
                    Return ChildFinancialGroupID
                End If
            End Get
        End Property

        ''' <summary>
        ''' Parent and child status live in separate fields, so a child row reports ChildStatus even
        ''' when Status holds a different value.
        ''' </summary>
        Public ReadOnly Property FgStatus As Integer
            Get
                If Not IsChild Then
                    Return Status
                Else
                    Return ChildStatus
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the operation code of whichever side IsChild selects; both sources are plain
        ''' Integers, so no enum range is checked here.
        ''' </summary>
        Public ReadOnly Property FgOperation As Integer
            Get
                If Not IsChild Then
                    Return OperationEnum
                Else
                    Return ChildOperationEnum
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same parent/child switch, returning FunctionEnum or ChildFunctionEnum.
        ''' </summary>
        Public ReadOnly Property FgFunctionEnum As Integer
            Get
                If Not IsChild Then
                    Return FunctionEnum
                Else
                    Return ChildFunctionEnum
                End If
            End Get
        End Property

        ''' <summary>
        ''' Same parent/child switch, returning ZoneID or ChildZoneID.
        ''' </summary>
        Public ReadOnly Property FgZoneID As Integer
            Get
                If Not IsChild Then
                    Return ZoneID
                Else
                    Return ChildZoneID
                End If
            End Get
        End Property

#Region " Public Properties "

        ''' <summary>
        ''' Gets or sets the FinancialGroupID property value.
        ''' </summary>
        Public Overridable Property FinancialGroupID As Short
            Get
                Return _financialGroupID
            End Get
            Set(value As Short)
                ' For a value type, CObj boxes the value into an object that is never Nothing, so
                ' both Nothing branches are always False and the test reduces to Not
                ' _financialGroupID.Equals(value). Assigning the same ID again therefore does
                ' nothing, and the Items cache survives.
                If CObj(_financialGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _financialGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_financialGroupID) Is Nothing) Then
                    _financialGroupID = value
                    ' The cache is cleared before OnPropertyChanged runs. A handler that reads
                    ' Items during the notification sees the new value.
                    _items = Nothing
                    OnPropertyChanged("FinancialGroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the Description property value.
        ''' </summary>
        Public Overridable Property Description As String
            Get
                Return _description
            End Get
            Set(value As String)
                ' AndAlso binds tighter than OrElse, which gives three cases: Nothing to text,
                ' text to different text, and text to Nothing. When _description is Nothing and
                ' value is not, the first case is True and OrElse skips the Equals call on
                ' Nothing; when both are Nothing, no case holds. String.Equals is ordinal and
                ' case-sensitive, so changing "Cash" to "cash" counts as a change.
                If _description Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse (value Is Nothing AndAlso Not _description Is Nothing) Then
                    _description = value
                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both constructors pass 0 as the default and Empty sets 0, unlike ChildOperationEnum,
        ''' which uses Integer.MinValue in all three places.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _operationEnum As Integer
        ''' <summary>
        ''' Gets or sets the OperationEnum property value.
        ''' </summary>
        Public Overridable Property OperationEnum As Integer
            Get
                Return _operationEnum
            End Get
            Set(value As Integer)
                ' Same boxed comparison as FinancialGroupID: only a different Integer assigns the
                ' value, clears the Items cache and notifies.
                If CObj(_operationEnum) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _operationEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_operationEnum) Is Nothing) Then
                    _operationEnum = value
                    _items = Nothing
                    OnPropertyChanged("OperationEnum")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Stored and notified like the other fields; nothing in this class orders instances by it.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _sortOrder As Integer
        ''' <summary>
        ''' Gets or sets the SortOrder property value.
        ''' </summary>
        Public Overridable Property SortOrder As Integer
            Get
                Return _sortOrder
            End Get
            Set(value As Integer)
                If CObj(_sortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _sortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_sortOrder) Is Nothing) Then
                    _sortOrder = value
                    _items = Nothing
                    OnPropertyChanged("SortOrder")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read by FgStatus for parent rows. Both constructors pass 0 as its default.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _status As Integer
        ''' <summary>
        ''' Gets or sets the Status property value.
        ''' </summary>
        Public Overridable Property Status As Integer
            Get
                Return _status
            End Get
            Set(value As Integer)
                If CObj(_status) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _status.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_status) Is Nothing) Then
                    _status = value
                    _items = Nothing
                    OnPropertyChanged("Status")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both constructors pass Integer.MinValue as its default and Empty sets Integer.MinValue.
        ''' The parent OperationEnum and Status use 0 instead.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _functionEnum As Integer
        ''' <summary>
        ''' Gets or sets the FunctionEnum property value.
        ''' </summary>
        Public Overridable Property FunctionEnum As Integer
            Get
                Return _functionEnum
            End Get
            Set(value As Integer)
                If CObj(_functionEnum) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _functionEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_functionEnum) Is Nothing) Then
                    _functionEnum = value
                    _items = Nothing
                    OnPropertyChanged("FunctionEnum")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Read by FgZoneID for parent rows; its default follows FunctionEnum and uses
        ''' Integer.MinValue.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _zoneID As Integer
        ''' <summary>
        ''' Gets or sets the ZoneID property value.
        ''' </summary>
        Public Overridable Property ZoneID As Integer
            Get
                Return _zoneID
            End Get
            Set(value As Integer)
                If CObj(_zoneID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _zoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_zoneID) Is Nothing) Then
                    _zoneID = value
                    _items = Nothing
                    OnPropertyChanged("ZoneID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Like the parent ID, 0 is passed as its default. FgID returns it whenever IsChild is
        ''' True, even when it is 0.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _childFinancialGroupID As Short
        ''' <summary>
        ''' Gets or sets the ChildFinancialGroupID property value.
        ''' </summary>
        Public Overridable Property ChildFinancialGroupID As Short
            Get
                Return _childFinancialGroupID
            End Get
            Set(value As Short)
                If CObj(_childFinancialGroupID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _childFinancialGroupID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_childFinancialGroupID) Is Nothing) Then
                    _childFinancialGroupID = value
                    _items = Nothing
                    OnPropertyChanged("ChildFinancialGroupID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Gets or sets the ChildDescription property value.
        ''' </summary>
        Public Overridable Property ChildDescription As String
            Get
                Return _childDescription
            End Get
            Set(value As String)
                ' Uses the same Nothing-guarded three-case test as Description. A change here can
                ' flip IsChild and so alter every Fg property, yet the only notification raised is
                ' for the name ChildDescription, not for IsChild or any Fg property.
                If _childDescription Is Nothing AndAlso value IsNot Nothing OrElse (value IsNot Nothing AndAlso Not _childDescription.Equals(value)) OrElse (value Is Nothing AndAlso Not _childDescription Is Nothing) Then
                    _childDescription = value
                    _items = Nothing
                    OnPropertyChanged("ChildDescription")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returned by FgOperation for child rows; Integer.MinValue is its default in both
        ''' constructors and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _childOperationEnum As Integer
        ''' <summary>
        ''' Gets or sets the ChildOperationEnum property value.
        ''' </summary>
        Public Overridable Property ChildOperationEnum As Integer
            Get
                Return _childOperationEnum
            End Get
            Set(value As Integer)
                If CObj(_childOperationEnum) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _childOperationEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_childOperationEnum) Is Nothing) Then
                    _childOperationEnum = value
                    _items = Nothing
                    OnPropertyChanged("ChildOperationEnum")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Not reached through IsChild: no Fg property chooses between SortOrder and
        ''' ChildSortOrder.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _childSortOrder As Integer
        ''' <summary>
        ''' Gets or sets the ChildSortOrder property value.
        ''' </summary>
        Public Overridable Property ChildSortOrder As Integer
            Get
                Return _childSortOrder
            End Get
            Set(value As Integer)
                If CObj(_childSortOrder) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _childSortOrder.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_childSortOrder) Is Nothing) Then
                    _childSortOrder = value
                    _items = Nothing
                    OnPropertyChanged("ChildSortOrder")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returned by FgStatus for child rows; Integer.MinValue is its default in both
        ''' constructors and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _childStatus As Integer
        ''' <summary>
        ''' Gets or sets the ChildStatus property value.
        ''' </summary>
        Public Overridable Property ChildStatus As Integer
            Get
                Return _childStatus
            End Get
            Set(value As Integer)
                If CObj(_childStatus) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _childStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_childStatus) Is Nothing) Then
                    _childStatus = value
                    _items = Nothing
                    OnPropertyChanged("ChildStatus")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returned by FgFunctionEnum for child rows.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _childFunctionEnum As Integer
        ''' <summary>
        ''' Gets or sets the ChildFunctionEnum property value.
        ''' </summary>
        Public Overridable Property ChildFunctionEnum As Integer
            Get
                Return _childFunctionEnum
            End Get
            Set(value As Integer)
                If CObj(_childFunctionEnum) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _childFunctionEnum.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_childFunctionEnum) Is Nothing) Then
                    _childFunctionEnum = value
                    _items = Nothing
                    OnPropertyChanged("ChildFunctionEnum")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Returned by FgZoneID for child rows.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _childZoneID As Integer
        ''' <summary>
        ''' Gets or sets the ChildZoneID property value.
        ''' </summary>
        Public Overridable Property ChildZoneID As Integer
            Get
                Return _childZoneID
            End Get
            Set(value As Integer)
                If CObj(_childZoneID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _childZoneID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_childZoneID) Is Nothing) Then
                    _childZoneID = value
                    _items = Nothing
                    OnPropertyChanged("ChildZoneID")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Both constructors pass Decimal.MinValue as the default and Empty sets it, so a caller
        ''' that totals Amount must tell that value apart from a real amount.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _amount As Decimal
        ''' <summary>
        ''' Gets or sets the Amount property value.
        ''' </summary>
        Public Overridable Property Amount As Decimal
            Get
                Return _amount
            End Get
            Set(value As Decimal)
                ' Decimal.Equals compares numeric value, so 1.0 and 1.00 are equal; setting one
                ' over the other changes nothing and raises no notification.
                If CObj(_amount) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _amount.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_amount) Is Nothing) Then
                    _amount = value
                    _items = Nothing
                    OnPropertyChanged("Amount")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Integer.MinValue is its default in both constructors and in Empty.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _quantity As Integer
        ''' <summary>
        ''' Gets or sets the Quantity property value.
        ''' </summary>
        Public Overridable Property Quantity As Integer
            Get
                Return _quantity
            End Get
            Set(value As Integer)
                ' Same boxed comparison as the other Integer setters.
                If CObj(_quantity) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse (CObj(value) IsNot Nothing AndAlso Not _quantity.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_quantity) Is Nothing) Then
                    _quantity = value
                    _items = Nothing
                    OnPropertyChanged("Quantity")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Creates a new instance of the <see cref="FinancialLinkedGroups"/> class.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="FinancialLinkedGroups"/> class.
        ''' </summary>
        Public Sub New(ByVal financialGroupID As Short, ByVal description As String, ByVal operationEnum As Integer, ByVal sortOrder As Integer, ByVal status As Integer, ByVal functionEnum As Integer, ByVal zoneID As Integer, ByVal childFinancialGroupID As Short, ByVal childDescription As String, ByVal childOperationEnum As Integer, ByVal childSortOrder As Integer, ByVal childStatus As Integer, ByVal childFunctionEnum As Integer, ByVal childZoneID As Integer, amount As Decimal, quantity As Integer)
            ' Assigns the backing fields directly rather than through the setters, so no
            ' OnPropertyChanged fires and _items stays Nothing until Items is first read. An empty
            ' childDescription argument makes the instance a parent row, whatever the other child
            ' arguments are.
            _financialGroupID = financialGroupID
            _description = description
            _operationEnum = operationEnum
            _sortOrder = sortOrder
            _status = status
            _functionEnum = functionEnum
            _zoneID = zoneID
            _childFinancialGroupID = childFinancialGroupID
            _childDescription = childDescription
            _childOperationEnum = childOperationEnum
            _childSortOrder = childSortOrder
            _childStatus = childStatus
            _childFunctionEnum = childFunctionEnum
            _childZoneID = childZoneID
            _amount = amount
            _quantity = quantity

        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="FinancialLinkedGroups"/> class.
        ''' </summary>
        Public Sub New(reader As IDataReader)
            ' Passes True, so the reader is closed once this single record has been read; use the
            ' two-argument form with False when the same reader must supply more rows.
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="FinancialLinkedGroups"/> class.
        ''' </summary>
        Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
            ' Columns are read by name from the reader's current record, and Read is never called
            ' here, so the caller must already have moved the reader onto a row. The third
            ' argument is a typed default: CType(Nothing, Short) is 0 and CType(Nothing, String)
            ' is Nothing.
            _financialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "FinancialGroupID", CType(Nothing, Short))
            ' The default passed for Description is Nothing here, while the dictionary constructor
            ' and Empty use String.Empty.
            _description = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Description", CType(Nothing, String))
            ' OperationEnum, SortOrder and Status pass CType(Nothing, Integer), which is 0, as
            ' their default.
            _operationEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "OperationEnum", CType(Nothing, Integer))
            _sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "SortOrder", CType(Nothing, Integer))
            _status = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Status", CType(Nothing, Integer))
            ' From FunctionEnum onward, every Integer and Decimal column passes its type's
            ' MinValue as the default.
            _functionEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "FunctionEnum", Integer.MinValue)
            _zoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ZoneID", Integer.MinValue)
            ' The child ID passes 0, the same default as the parent ID.
            _childFinancialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildFinancialGroupID", CType(Nothing, Short))
            ' Passing Nothing as the ChildDescription default matters because IsChild treats
            ' Nothing as a parent row.
            _childDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildDescription", CType(Nothing, String))
            _childOperationEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildOperationEnum", Integer.MinValue)
            _childSortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildSortOrder", Integer.MinValue)
            _childStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildStatus", Integer.MinValue)
            _childFunctionEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildFunctionEnum", Integer.MinValue)
            _childZoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "ChildZoneID", Integer.MinValue)
            ' Decimal.MinValue is the default passed for Amount, matching the dictionary
            ' constructor and Empty.
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Amount", Decimal.MinValue)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "Quantity", Integer.MinValue)
            ' Closing comes only after all sixteen fields are read, because reading columns from a
            ' closed IDataReader fails.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Creates a new instance of the <see cref="FinancialLinkedGroups"/> class.
        ''' </summary>
        Public Sub New(dictionary As IDictionary)
            ' The defaults passed here are the same values that Empty assigns, field for field.
            _financialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FinancialGroupID", CType(0, Short))
            ' String.Empty is the default for Description here, unlike the Nothing passed in the
            ' reader constructor.
            _description = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
            _operationEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "OperationEnum", 0)
            _sortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SortOrder", 0)
            _status = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Status", 0)
            _functionEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "FunctionEnum", Integer.MinValue)
            _zoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ZoneID", Integer.MinValue)
            _childFinancialGroupID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildFinancialGroupID", CType(0, Short))
            ' A Nothing ChildDescription makes IsChild False, so the Fg properties then return the
            ' parent values.
            _childDescription = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildDescription", CType(Nothing, String))
            _childOperationEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildOperationEnum", Integer.MinValue)
            _childSortOrder = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildSortOrder", Integer.MinValue)
            _childStatus = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildStatus", Integer.MinValue)
            _childFunctionEnum = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildFunctionEnum", Integer.MinValue)
            _childZoneID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "ChildZoneID", Integer.MinValue)
            ' Decimal.MinValue is again the default for Amount.
            _amount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Amount", Decimal.MinValue)
            _quantity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "Quantity", Integer.MinValue)
        End Sub

#End Region

#Region " Public & Overridable Functions "

        ''' <summary>
        ''' Gets a collection of key/value pairs that represents the current state of the object.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
            Get
                ' The dictionary is built only while the cache is Nothing. Keys are added in
                ' declaration order and spelled exactly like the property names. Value-type fields
                ' are boxed when it is built, so the dictionary is a snapshot that a later setter
                ' replaces rather than updates. Until then, the same dictionary object is
                ' returned, so a caller that edits it changes what others read from Items but not
                ' the fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    ' Dictionary.Add throws ArgumentException on a repeated key, so each key in
                    ' this list must appear only once.
                    _items.Add("FinancialGroupID", _financialGroupID)
                    _items.Add("Description", _description)
                    _items.Add("OperationEnum", _operationEnum)
                    _items.Add("SortOrder", _sortOrder)
                    _items.Add("Status", _status)
                    _items.Add("FunctionEnum", _functionEnum)
                    _items.Add("ZoneID", _zoneID)
                    _items.Add("ChildFinancialGroupID", _childFinancialGroupID)
                    _items.Add("ChildDescription", _childDescription)
                    _items.Add("ChildOperationEnum", _childOperationEnum)
                    _items.Add("ChildSortOrder", _childSortOrder)
                    _items.Add("ChildStatus", _childStatus)
                    _items.Add("ChildFunctionEnum", _childFunctionEnum)
                    _items.Add("ChildZoneID", _childZoneID)
                    _items.Add("Amount", _amount)
                    _items.Add("Quantity", _quantity)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Shared Members "

        ''' <summary>
        ''' Gets an empty <see cref="FinancialLinkedGroups"/> object.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As FinancialLinkedGroups
            Get
                ' Built once on the first read, then returned as the same object to every caller,
                ' so a change made through its writable properties is seen by every later user of
                ' Empty.
                If _empty Is Nothing Then
                    ' Values go through the setters, so each one that differs from the type
                    ' default raises OnPropertyChanged on this new object. FinancialGroupID = 0
                    ' leaves the field unchanged and raises nothing, while Description =
                    ' String.Empty replaces Nothing and does raise.
                    Dim emptyInstance As New FinancialLinkedGroups()
                    With emptyInstance
                        .FinancialGroupID = 0
                        .Description = String.Empty
                        .OperationEnum = 0
                        .SortOrder = 0
                        .Status = 0
                        .FunctionEnum = Integer.MinValue
                        .ZoneID = Integer.MinValue
                        .ChildFinancialGroupID = 0
                        ' Keeps IsChild False, so Empty's FgID is 0 and its FgDescription is
                        ' String.Empty.
                        .ChildDescription = Nothing
                        .ChildOperationEnum = Integer.MinValue
                        .ChildSortOrder = Integer.MinValue
                        .ChildStatus = Integer.MinValue
                        .ChildFunctionEnum = Integer.MinValue
                        .ChildZoneID = Integer.MinValue
                        ' Matches the Decimal.MinValue default used by both constructors.
                        .Amount = Decimal.MinValue
                        .Quantity = Integer.MinValue
                    End With
                    ' Stored only after every property is set, so a reader on this thread never
                    ' receives a partly filled instance from _empty.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Gets property information for the <see cref="FinancialLinkedGroups"/> class.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            ' Each call builds a new collection and looks up sixteen properties by name through
            ' reflection, in the same order as the Items keys.
            Dim coll As New PropertyInfoCollection()
            Dim objType As Type = GetType(FinancialLinkedGroups)

            ' Type.GetProperty returns Nothing for a name the type does not have, so a renamed
            ' property whose string here is not updated adds Nothing to the collection.
            coll.Add(objType.GetProperty("FinancialGroupID"))
            coll.Add(objType.GetProperty("Description"))
            coll.Add(objType.GetProperty("OperationEnum"))
            coll.Add(objType.GetProperty("SortOrder"))
            coll.Add(objType.GetProperty("Status"))
            coll.Add(objType.GetProperty("FunctionEnum"))
            coll.Add(objType.GetProperty("ZoneID"))
            coll.Add(objType.GetProperty("ChildFinancialGroupID"))
            coll.Add(objType.GetProperty("ChildDescription"))
            coll.Add(objType.GetProperty("ChildOperationEnum"))
            coll.Add(objType.GetProperty("ChildSortOrder"))
            coll.Add(objType.GetProperty("ChildStatus"))
            coll.Add(objType.GetProperty("ChildFunctionEnum"))
            coll.Add(objType.GetProperty("ChildZoneID"))
            coll.Add(objType.GetProperty("Amount"))
            coll.Add(objType.GetProperty("Quantity"))

            Return coll

        End Function

        ''' <summary>
        ''' Reader columns use the same property list, so this returns exactly what
        ''' PropertyInformation returns, as a new collection on each call.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection

            Return PropertyInformation()

        End Function

#End Region

    End Class
End Namespace
