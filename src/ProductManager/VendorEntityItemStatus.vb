' Defines a data entity that holds one vendor, entity and item status record as fourteen typed
' fields, plus a list type for sets of those records. An instance can be built directly, from a
' DataRow, from the current record of an IDataReader, or from an IDictionary; missing values come
' in as the sentinels that Empty also uses. Each property setter stores a new value only when it
' differs, clears the cached Items dictionary and raises a change notification. Items lazily
' rebuilds a name-to-value snapshot from the fields. The list type fills itself from a reader or
' table and can be exposed again as a data reader through the reflected property set from
' PropertyInformation.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports System.Reflection


Namespace ProductManager

    ''' <summary>
    ''' Inherits EntityBase, which supplies OnPropertyChanged and the overridable Items property
    ''' that this class fills in.
    ''' </summary>
    <Serializable()> _
    Public Class VendorEntityItemStatus
        Inherits EntityBase


#Region " Fields "


        ''' <summary>
        ''' The constructors write these fields directly, so building an object raises no change
        ''' notifications; only the property setters raise them.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemGroup As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorCode As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorDescription As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityID As Int64
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _itemID As Int64

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _inUse As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newITem As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _newVendorItemComment As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _entityItemStatus As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _vendorEntityItemStatus As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDate As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDateOverrideEnabled As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private _discontinueDateOverridden As Int16


#End Region

#Region " Properties "

        Public Overridable Property ItemGroup() As String
            Get
                Return _itemGroup
            End Get
            Set(ByVal value As String)
                ' AndAlso binds tighter than OrElse, so the test is (old Nothing and new set) or
                ' (new set and not equal to old) or (new Nothing and old set), and the left-side
                ' null checks keep the Equals call off a Nothing reference. String Equals is
                ' ordinal and case-sensitive, so changing "abc" to "ABC" counts as a change, while
                ' setting the same text again leaves the cache and listeners alone.
                If _itemGroup Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _itemGroup.Equals(value)) OrElse (value Is Nothing AndAlso Not _itemGroup Is Nothing) Then
                    _itemGroup = value
                    ' Clearing the cached dictionary makes the next read of Items rebuild it from
                    ' the fields. Without this, Items would keep returning the old value after the
                    ' change.
                    _items = Nothing
                    OnPropertyChanged("ItemGroup")
                End If
            End Set
        End Property

        Public Overridable Property VendorCode() As String
            Get
                Return _vendorCode
            End Get
            Set(ByVal value As String)
                If _vendorCode Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _vendorCode.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorCode Is Nothing) Then
                    _vendorCode = value
                    _items = Nothing
                    OnPropertyChanged("VendorCode")
                End If
            End Set
        End Property

        Public Overridable Property VendorDescription() As String
            Get
                Return _vendorDescription
            End Get
            Set(ByVal value As String)
                If _vendorDescription Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _vendorDescription.Equals(value)) OrElse (value Is Nothing AndAlso Not _vendorDescription Is Nothing) Then
                    _vendorDescription = value
                    _items = Nothing
                    OnPropertyChanged("VendorDescription")
                End If
            End Set
        End Property

        Public Overridable Property VendorID() As Int64
            Get
                Return _vendorID
            End Get
            Set(ByVal value As Int64)
                ' A boxed Int64 is never Nothing, so only the middle clause can be true and the
                ' test comes down to Not _vendorID.Equals(value). For example, setting 5 over 5
                ' does nothing, while setting 6 over 5 stores it, drops the cache and raises
                ' "VendorID". The other value-type setters below follow the same pattern.
                If CObj(_vendorID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _vendorID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_vendorID) Is Nothing) Then
                    _vendorID = value
                    _items = Nothing
                    OnPropertyChanged("VendorID")
                End If
            End Set
        End Property

        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal value As Int64)
                If CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing) Then
                    _entityID = value
                    _items = Nothing
                    OnPropertyChanged("EntityID")
                End If
            End Set
        End Property

        Public Overridable Property ItemID() As Int64
            Get
                Return _itemID
            End Get
            Set(ByVal value As Int64)
                If CObj(_itemID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _itemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_itemID) Is Nothing) Then
                    _itemID = value
                    _items = Nothing
                    OnPropertyChanged("ItemID")
                End If
            End Set
        End Property

        Public Overridable Property InUse() As Int32
            Get
                Return _inUse
            End Get
            Set(ByVal value As Int32)
                If CObj(_inUse) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _inUse.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_inUse) Is Nothing) Then
                    _inUse = value
                    _items = Nothing
                    OnPropertyChanged("InUse")
                End If
            End Set
        End Property


        Public Overridable Property NewITem() As Boolean
            Get
                Return _newITem
            End Get
            Set(ByVal value As Boolean)
                ' A Boolean follows the same rule: only a real flip between True and False passes
                ' the Equals test and raises "NewITem".
                If CObj(_newITem) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _newITem.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_newITem) Is Nothing) Then
                    _newITem = value
                    _items = Nothing
                    OnPropertyChanged("NewITem")
                End If
            End Set
        End Property

        Public Overridable Property NewVendorItemComment() As String
            Get
                Return _newVendorItemComment
            End Get
            Set(ByVal value As String)
                If _newVendorItemComment Is Nothing AndAlso Not value Is Nothing OrElse (Not value Is Nothing AndAlso Not _newVendorItemComment.Equals(value)) OrElse (value Is Nothing AndAlso Not _newVendorItemComment Is Nothing) Then
                    _newVendorItemComment = value
                    _items = Nothing
                    OnPropertyChanged("NewVendorItemComment")
                End If
            End Set
        End Property

        Public Overridable Property EntityItemStatus() As Int32
            Get
                Return _entityItemStatus
            End Get
            Set(ByVal value As Int32)
                If CObj(_entityItemStatus) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _entityItemStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityItemStatus) Is Nothing) Then
                    _entityItemStatus = value
                    _items = Nothing
                    OnPropertyChanged("EntityItemStatus")
                End If
            End Set
        End Property

        Public Overridable Property VendorEntityItemStatus() As Int32
            Get
                Return _vendorEntityItemStatus
            End Get
            Set(ByVal value As Int32)
                If CObj(_vendorEntityItemStatus) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _vendorEntityItemStatus.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_vendorEntityItemStatus) Is Nothing) Then
                    _vendorEntityItemStatus = value
                    _items = Nothing
                    OnPropertyChanged("VendorEntityItemStatus")
                End If
            End Set
        End Property

        Public Overridable Property DiscontinueDate() As Date
            Get
                Return _discontinueDate
            End Get
            Set(ByVal value As Date)
                ' Date.Equals compares the full tick value, so two dates on the same day but with
                ' different times count as different and raise the notification.
                If CObj(_discontinueDate) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _discontinueDate.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_discontinueDate) Is Nothing) Then
                    _discontinueDate = value
                    _items = Nothing
                    OnPropertyChanged("DiscontinueDate")
                End If
            End Set
        End Property

        Public Overridable Property DiscontinueDateOverrideEnabled() As Boolean
            Get
                Return _discontinueDateOverrideEnabled
            End Get
            Set(ByVal value As Boolean)
                If CObj(_discontinueDateOverrideEnabled) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _discontinueDateOverrideEnabled.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_discontinueDateOverrideEnabled) Is Nothing) Then
                    _discontinueDateOverrideEnabled = value
                    _items = Nothing
                    OnPropertyChanged("DiscontinueDateOverrideEnabled")
                End If
            End Set
        End Property

        Public Overridable Property DiscontinueDateOverridden() As Int16
            Get
                Return _discontinueDateOverridden
            End Get
            Set(ByVal value As Int16)
                If CObj(_discontinueDateOverridden) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse (Not CObj(value) Is Nothing AndAlso Not _discontinueDateOverridden.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_discontinueDateOverridden) Is Nothing) Then
                    _discontinueDateOverridden = value
                    _items = Nothing
                    OnPropertyChanged("DiscontinueDateOverridden")
                End If
            End Set
        End Property

#End Region

#Region " Initialization "


#Region " New Object "

        ''' <summary>
        ''' Leaves every field at its .NET default: Nothing for strings, zero for numbers, False for
        ''' flags and the minimum Date. Those are not the sentinels that Empty and the data
        ''' constructors use.
        ''' </summary>
        Public Sub New()

        End Sub

        ''' <summary>
        ''' Takes the fields in the same order as Items and PropertyInformation and assigns each one
        ''' without change checks or notifications. The Items cache starts as Nothing, so its first
        ''' read reflects these values.
        ''' </summary>
        Public Sub New(ByVal itemGroup As String, ByVal vendorCode As String, ByVal vendorDescription As String, ByVal vendorID As Int64, ByVal entityID As Int64, ByVal itemID As Int64, ByVal inUse As Int32, ByVal newITem As Boolean, ByVal newVendorItemComment As String, ByVal entityItemStatus As Int32, ByVal vendorEntityItemStatus As Int32, ByVal discontinueDate As Date, ByVal discontinueDateOverrideEnabled As Boolean, ByVal discontinueDateOverridden As Int16)


            Me._itemGroup = itemGroup
            Me._vendorCode = vendorCode
            Me._vendorDescription = vendorDescription
            Me._vendorID = vendorID
            Me._entityID = entityID
            Me._itemID = itemID
            Me._inUse = inUse
            Me._newITem = newITem
            Me._newVendorItemComment = newVendorItemComment
            Me._entityItemStatus = entityItemStatus
            Me._vendorEntityItemStatus = vendorEntityItemStatus
            Me._discontinueDate = discontinueDate
            Me._discontinueDateOverrideEnabled = discontinueDateOverrideEnabled
            Me._discontinueDateOverridden = discontinueDateOverridden
        End Sub

#End Region

#Region " New object from DataRow "

        ''' <summary>
        ''' The third argument of each call is the same sentinel that Empty assigns: Nothing for
        ''' strings, MinValue for the integer fields, a Nothing-cast Boolean (False) for flags and
        ''' MxConstants.DATETIME_NULL for the date. A field read from a row can therefore be
        ''' compared with Empty's value for that field.
        ''' </summary>
        Public Sub New(ByVal row As DataRow)
            Me._itemGroup = DataHelper.TryGetValueFromRow(row, "ItemGroup", CType(Nothing, String))
            Me._vendorCode = DataHelper.TryGetValueFromRow(row, "VendorCode", CType(Nothing, String))
            Me._vendorDescription = DataHelper.TryGetValueFromRow(row, "VendorDescription", CType(Nothing, String))
            ' Int64.MinValue stands for "no id" rather than zero, so code that checks for a
            ' missing id has to compare against MinValue. A zero test would not catch it.
            Me._vendorID = DataHelper.TryGetValueFromRow(row, "VendorID", Int64.MinValue)
            Me._entityID = DataHelper.TryGetValueFromRow(row, "EntityID", Int64.MinValue)
            Me._itemID = DataHelper.TryGetValueFromRow(row, "ItemID", Int64.MinValue)
            Me._inUse = DataHelper.TryGetValueFromRow(row, "InUse", Int32.MinValue)
            ' CType(Nothing, Boolean) is False, so a missing flag and a stored False end up the
            ' same here.
            Me._newITem = DataHelper.TryGetValueFromRow(row, "NewITem", CType(Nothing, Boolean))
            Me._newVendorItemComment = DataHelper.TryGetValueFromRow(row, "NewVendorItemComment", CType(Nothing, String))
            Me._entityItemStatus = DataHelper.TryGetValueFromRow(row, "EntityItemStatus", Int32.MinValue)
            Me._vendorEntityItemStatus = DataHelper.TryGetValueFromRow(row, "VendorEntityItemStatus", Int32.MinValue)
            Me._discontinueDate = DataHelper.TryGetValueFromRow(row, "DiscontinueDate", MxConstants.DATETIME_NULL)
            Me._discontinueDateOverrideEnabled = DataHelper.TryGetValueFromRow(row, "DiscontinueDateOverrideEnabled", CType(Nothing, Boolean))
            Me._discontinueDateOverridden = DataHelper.TryGetValueFromRow(row, "DiscontinueDateOverridden", Int16.MinValue)
        End Sub

#End Region

#Region " New object from DataReader "

        ''' <summary>
        ''' Closes the reader after taking this single record. It suits only a reader already
        ''' positioned on its one wanted row; for several rows, use the list constructor, which
        ''' passes False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads columns from whatever record the reader is on now and never calls Read itself. The
        ''' caller must already have advanced the reader to a valid row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Me._itemGroup = DataHelper.TryGetValueFromReader(reader, "ItemGroup", CType(Nothing, String))
            Me._vendorCode = DataHelper.TryGetValueFromReader(reader, "VendorCode", CType(Nothing, String))
            Me._vendorDescription = DataHelper.TryGetValueFromReader(reader, "VendorDescription", CType(Nothing, String))
            Me._vendorID = DataHelper.TryGetValueFromReader(reader, "VendorID", Int64.MinValue)
            Me._entityID = DataHelper.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
            Me._itemID = DataHelper.TryGetValueFromReader(reader, "ItemID", Int64.MinValue)
            Me._inUse = DataHelper.TryGetValueFromReader(reader, "InUse", Int32.MinValue)
            Me._newITem = DataHelper.TryGetValueFromReader(reader, "NewITem", CType(Nothing, Boolean))
            Me._newVendorItemComment = DataHelper.TryGetValueFromReader(reader, "NewVendorItemComment", CType(Nothing, String))
            Me._entityItemStatus = DataHelper.TryGetValueFromReader(reader, "EntityItemStatus", Int32.MinValue)
            Me._vendorEntityItemStatus = DataHelper.TryGetValueFromReader(reader, "VendorEntityItemStatus", Int32.MinValue)
            Me._discontinueDate = DataHelper.TryGetValueFromReader(reader, "DiscontinueDate", MxConstants.DATETIME_NULL)
            Me._discontinueDateOverrideEnabled = DataHelper.TryGetValueFromReader(reader, "DiscontinueDateOverrideEnabled", CType(Nothing, Boolean))
            Me._discontinueDateOverridden = DataHelper.TryGetValueFromReader(reader, "DiscontinueDateOverridden", Int16.MinValue)

            ' The reader is closed only when asked. The list constructor passes False so it can
            ' keep calling Read over the remaining rows.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

#End Region

#Region " New object from IDictionary "

        ''' <summary>
        ''' Unlike the row and reader constructors, this one falls back to String.Empty for the
        ''' string fields instead of Nothing. A missing key can therefore give "" here but Nothing
        ''' there, which matters to any check that uses Is Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._itemGroup = DataHelper.TryGetValueFromDictionary(dictionary, "ItemGroup", String.Empty)
            Me._vendorCode = DataHelper.TryGetValueFromDictionary(dictionary, "VendorCode", String.Empty)
            Me._vendorDescription = DataHelper.TryGetValueFromDictionary(dictionary, "VendorDescription", String.Empty)
            Me._vendorID = DataHelper.TryGetValueFromDictionary(dictionary, "VendorID", Int64.MinValue)
            Me._entityID = DataHelper.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
            Me._itemID = DataHelper.TryGetValueFromDictionary(dictionary, "ItemID", Int64.MinValue)
            Me._inUse = DataHelper.TryGetValueFromDictionary(dictionary, "InUse", Int32.MinValue)
            Me._newITem = DataHelper.TryGetValueFromDictionary(dictionary, "NewITem", CType(Nothing, Boolean))
            Me._newVendorItemComment = DataHelper.TryGetValueFromDictionary(dictionary, "NewVendorItemComment", String.Empty)
            Me._entityItemStatus = DataHelper.TryGetValueFromDictionary(dictionary, "EntityItemStatus", Int32.MinValue)
            Me._vendorEntityItemStatus = DataHelper.TryGetValueFromDictionary(dictionary, "VendorEntityItemStatus", Int32.MinValue)
            Me._discontinueDate = DataHelper.TryGetValueFromDictionary(dictionary, "DiscontinueDate", MxConstants.DATETIME_NULL)
            Me._discontinueDateOverrideEnabled = DataHelper.TryGetValueFromDictionary(dictionary, "DiscontinueDateOverrideEnabled", CType(Nothing, Boolean))
            Me._discontinueDateOverridden = DataHelper.TryGetValueFromDictionary(dictionary, "DiscontinueDateOverridden", Int16.MinValue)
        End Sub

#End Region

#End Region

#Region " EntityBase Implementation "

#Region " Items Property Override "


        ''' <summary>
        ''' XmlIgnore keeps this derived dictionary out of XML serialization, because the same data
        ''' already goes out through the individual properties.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' The dictionary is built once and reused until a setter clears _items. Value
                ' fields are boxed copies made at build time, so editing an entry in the returned
                ' dictionary does not write back to the fields.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("ItemGroup", Me._itemGroup)
                    _items.Add("VendorCode", Me._vendorCode)
                    _items.Add("VendorDescription", Me._vendorDescription)
                    _items.Add("VendorID", Me._vendorID)
                    _items.Add("EntityID", Me._entityID)
                    _items.Add("ItemID", Me._itemID)
                    _items.Add("InUse", Me._inUse)
                    _items.Add("NewITem", Me._newITem)
                    _items.Add("NewVendorItemComment", Me._newVendorItemComment)
                    _items.Add("EntityItemStatus", Me._entityItemStatus)
                    _items.Add("VendorEntityItemStatus", Me._vendorEntityItemStatus)
                    _items.Add("DiscontinueDate", Me._discontinueDate)
                    _items.Add("DiscontinueDateOverrideEnabled", Me._discontinueDateOverrideEnabled)
                    _items.Add("DiscontinueDateOverridden", Me._discontinueDateOverridden)
                End If
                Return _items
            End Get
        End Property
        ''' <summary>
        ''' Cache shared by the Items getter and every property setter; Nothing means "rebuild on
        ''' next read".
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#End Region

#Region " Empty Object "

        ''' <summary>
        ''' Returns one shared instance whose fields hold the sentinels used throughout the class.
        ''' Because the instance is shared, any change made through its setters is seen by every
        ''' later caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As VendorEntityItemStatus
            Get
                ' Built on first use through the property setters. The strings change from Nothing
                ' to String.Empty and raise notifications, but the Nothing-assigned Booleans stay
                ' False and raise none.
                If _empty Is Nothing Then
                    Dim emptyInstance As New VendorEntityItemStatus()
                    With emptyInstance
                        .ItemGroup = String.Empty
                        .VendorCode = String.Empty
                        .VendorDescription = String.Empty
                        .VendorID = Int64.MinValue
                        .EntityID = Int64.MinValue
                        .ItemID = Int64.MinValue
                        .InUse = Int32.MinValue
                        ' Assigning Nothing to a Boolean gives False.
                        .NewITem = Nothing
                        .NewVendorItemComment = String.Empty
                        .EntityItemStatus = Int32.MinValue
                        .VendorEntityItemStatus = Int32.MinValue
                        .DiscontinueDate = MxConstants.DATETIME_NULL
                        .DiscontinueDateOverrideEnabled = Nothing
                        .DiscontinueDateOverridden = Int16.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property
        ''' <summary>
        ''' Shared across all callers. It holds the lazily created Empty instance and stays Nothing
        ''' until Empty is first read.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> Private Shared _empty As VendorEntityItemStatus

#End Region

#Region " Properties Information "

        ''' <summary>
        ''' Builds a new collection by reflection on every call, listing the properties in the same
        ''' order as Items and the constructors. Each name string must match a public property
        ''' exactly; after a rename, GetProperty returns Nothing for the old name.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim pic As New PropertyInfoCollection

            Dim t As Type = GetType(VendorEntityItemStatus)
            pic.Add(t.GetProperty("ItemGroup"))
            pic.Add(t.GetProperty("VendorCode"))
            pic.Add(t.GetProperty("VendorDescription"))
            pic.Add(t.GetProperty("VendorID"))
            pic.Add(t.GetProperty("EntityID"))
            pic.Add(t.GetProperty("ItemID"))
            pic.Add(t.GetProperty("InUse"))
            pic.Add(t.GetProperty("NewITem"))
            pic.Add(t.GetProperty("NewVendorItemComment"))
            pic.Add(t.GetProperty("EntityItemStatus"))
            pic.Add(t.GetProperty("VendorEntityItemStatus"))
            pic.Add(t.GetProperty("DiscontinueDate"))
            pic.Add(t.GetProperty("DiscontinueDateOverrideEnabled"))
            pic.Add(t.GetProperty("DiscontinueDateOverridden"))
            Return pic

        End Function

        ''' <summary>
        ''' Returns the same full property set. CreateReader uses it, so changes to
        ''' PropertyInformation also change what that reader is given.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

    ''' <summary>
    ''' A plain generic list of VendorEntityItemStatus with extra constructors for loading from
    ''' ADO.NET sources and helpers for turning the list back into a reader or a base-typed list.
    ''' </summary>
    <Serializable()> _
    Public Class VendorEntityItemStatusList
        Inherits List(Of VendorEntityItemStatus)


#Region " Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of VendorEntityItemStatus))
            MyBase.New(collection)
        End Sub

        ''' <summary>
        ''' Closes the reader after it has read every row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Calls Read before each record and builds each element with closeAfterRead False, so the
        ''' reader stays open between rows. An empty result leaves the list empty.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    Me.Add(New VendorEntityItemStatus(reader, False))
                End While
            Finally
                ' Runs even when building an element throws. It closes the reader only if it is
                ' still open and the caller asked for it, so a reader that is already closed is
                ' left as is.
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Builds one element per row in table order, with each missing column falling back to its
        ''' sentinel as in the DataRow constructor.
        ''' </summary>
        Public Sub New(ByVal table As DataTable)
            For Each row As DataRow In table.Rows
                Me.Add(New VendorEntityItemStatus(row))
            Next
        End Sub

#End Region

#Region " Shared Helper Methods "

#Region " Convert To Base List "

        ''' <summary>
        ''' ToArray copies the current elements into an array, which seeds a new List(Of
        ''' EntityBase). The new list is separate from this one, but it holds references to the same
        ''' entity objects.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray)
        End Function

#End Region

#End Region

#Region " Instance Helper Methods "

#Region " Create a DataReader "

        ''' <summary>
        ''' Passes this list and the property set from ReaderPropertyInformation to
        ''' MxBusinessObjectDataReader, so the list's entities can be handed on to code that
        ''' consumes a reader.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorEntityItemStatus)
            Return New MxBusinessObjectDataReader(Of VendorEntityItemStatus)(Me, VendorEntityItemStatus.ReaderPropertyInformation())
        End Function

#End Region

#End Region

    End Class


End Namespace
