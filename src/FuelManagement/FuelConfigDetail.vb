' Maps one row of fuel configuration node data onto eleven typed properties, read by column name
' from an IDataReader or an IDictionary, and gathers such rows in a list that can be turned back
' into a data reader. Each property setter writes its field only when the value really changes,
' then drops the cached name-to-value dictionary and calls OnPropertyChanged with the property
' name. The Items property rebuilds that dictionary on demand, so after any change it reflects the
' current field values. The list reads rows one at a time, hands the same open reader to the
' single-row constructor each time, and closes it at the end only when asked.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Namespace FuelManagement
''' <summary>
''' This is a business object.
''' </summary>
''' <remarks>
''' This is a generated class.
''' Directly modifying this class is not recommended.  The reason for this is:
''' All exports of code and database schema should always be generated and not
''' typed in manually.
''' </remarks>
<Serializable()> _
Public Class FuelConfigDetail
    Inherits EntityBase

    ''' <summary>
    ''' Lazily built cache of property name to value, filled by Items; every setter resets it to
    ''' Nothing so the next read of Items rebuilds it from the fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#Region " NodeKey "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type string.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeKey As String
    Public Overridable Property [NodeKey]() As String
        Get
            Return _nodeKey
        End Get
        Set(ByVal value As [String])
            ' Runs only on a real change: Nothing to a value, a value to a different value, or a
            ' value to Nothing. Setting "A" over "A", or Nothing over Nothing, does nothing and
            ' raises no notification. The middle clause calls Equals on the field only after the
            ' first clause has ruled out a Nothing field with a non-Nothing value.
            If ((_nodeKey Is Nothing) AndAlso Not (value Is Nothing)) OrElse (((Not (value Is Nothing)) AndAlso Not _nodeKey.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not _nodeKey Is Nothing))) Then
                _nodeKey = value
                ' Clearing the cache before notifying means any handler that reads Items already
                ' sees the new value.
                _items = Nothing
                OnPropertyChanged("NodeKey")
            End If
        End Set
    End Property
#End Region

#Region " ParentNodeKey "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type string.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _parentNodeKey As String
    Public Overridable Property [ParentNodeKey]() As String
        Get
            Return _parentNodeKey
        End Get
        Set(ByVal value As [String])
            If ((_parentNodeKey Is Nothing) AndAlso Not (value Is Nothing)) OrElse (((Not (value Is Nothing)) AndAlso Not _parentNodeKey.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not _parentNodeKey Is Nothing))) Then
                _parentNodeKey = value
                _items = Nothing
                OnPropertyChanged("ParentNodeKey")
            End If
        End Set
    End Property
#End Region

#Region " NodeType "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type string.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeType As String
    Public Overridable Property [NodeType]() As String
        Get
            Return _nodeType
        End Get
        Set(ByVal value As [String])
            If ((_nodeType Is Nothing) AndAlso Not (value Is Nothing)) OrElse (((Not (value Is Nothing)) AndAlso Not _nodeType.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not _nodeType Is Nothing))) Then
                _nodeType = value
                _items = Nothing
                OnPropertyChanged("NodeType")
            End If
        End Set
    End Property
#End Region

#Region " NodeID "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type long.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeID As Long
    Public Overridable Property [NodeID]() As Long
        Get
            Return _nodeID
        End Get
        Set(ByVal value As Long)
            ' Boxing a Long with CObj never gives Nothing, so in effect the test reduces to Not
            ' _nodeID.Equals(value): setting 5 over 5 is skipped, and setting 6 over 5 updates the
            ' field and notifies.
            If (CObj(_nodeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _nodeID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_nodeID) Is Nothing)) Then
                _nodeID = value
                _items = Nothing
                OnPropertyChanged("NodeID")
            End If
        End Set
    End Property
#End Region

#Region " NodeValue "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type string.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeValue As String
    Public Overridable Property [NodeValue]() As String
        Get
            Return _nodeValue
        End Get
        Set(ByVal value As [String])
            If ((_nodeValue Is Nothing) AndAlso Not (value Is Nothing)) OrElse (((Not (value Is Nothing)) AndAlso Not _nodeValue.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not _nodeValue Is Nothing))) Then
                _nodeValue = value
                _items = Nothing
                OnPropertyChanged("NodeValue")
            End If
        End Set
    End Property
#End Region

#Region " NodeDescription "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type string.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _nodeDescription As String
    Public Overridable Property [NodeDescription]() As String
        Get
            Return _nodeDescription
        End Get
        Set(ByVal value As [String])
            If ((_nodeDescription Is Nothing) AndAlso Not (value Is Nothing)) OrElse (((Not (value Is Nothing)) AndAlso Not _nodeDescription.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not _nodeDescription Is Nothing))) Then
                _nodeDescription = value
                _items = Nothing
                OnPropertyChanged("NodeDescription")
            End If
        End Set
    End Property
#End Region

#Region " EntityID "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type long.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityID As Long
    Public Overridable Property [EntityID]() As Long
        Get
            Return _entityID
        End Get
        Set(ByVal value As Long)
            ' Same change test as NodeID; only a different Long value gets past it.
            If (CObj(_entityID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _entityID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityID) Is Nothing)) Then
                _entityID = value
                _items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property
#End Region

#Region " Number "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type byte.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _number As Byte
    Public Overridable Property [Number]() As Byte
        Get
            Return _number
        End Get
        Set(ByVal value As Byte)
            ' Byte version of the same test, so the value stays within 0 to 255 and only a
            ' different byte triggers the update.
            If (CObj(_number) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _number.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_number) Is Nothing)) Then
                _number = value
                _items = Nothing
                OnPropertyChanged("Number")
            End If
        End Set
    End Property
#End Region

#Region " Name "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type string.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _name As String
    Public Overridable Property [Name]() As String
        Get
            Return _name
        End Get
        Set(ByVal value As [String])
            If ((_name Is Nothing) AndAlso Not (value Is Nothing)) OrElse (((Not (value Is Nothing)) AndAlso Not _name.Equals(value)) OrElse ((value Is Nothing) AndAlso (Not _name Is Nothing))) Then
                _name = value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property
#End Region

#Region " SalesItemID "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type long.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _salesItemID As Long
    Public Overridable Property [SalesItemID]() As Long
        Get
            Return _salesItemID
        End Get
        Set(ByVal value As Long)
            If (CObj(_salesItemID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _salesItemID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_salesItemID) Is Nothing)) Then
                _salesItemID = value
                _items = Nothing
                OnPropertyChanged("SalesItemID")
            End If
        End Set
    End Property
#End Region

#Region " EntityTankID "
    ''' <summary>
    ''' This is a business object  X nullable coded property of type long.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private _entityTankID As Long
    Public Overridable Property [EntityTankID]() As Long
        Get
            Return _entityTankID
        End Get
        Set(ByVal value As Long)
            If (CObj(_entityTankID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse ((Not CObj(value) Is Nothing AndAlso Not _entityTankID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_entityTankID) Is Nothing)) Then
                _entityTankID = value
                _items = Nothing
                OnPropertyChanged("EntityTankID")
            End If
        End Set
    End Property
#End Region

#Region " Constructor(s) "

    ''' <summary>
    ''' The default (empty) constructor.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new <see cref="FuelConfigDetail"/> instance.
    ''' </summary>
    Public Sub New(ByVal nodeKey As [String], ByVal parentNodeKey As [String], ByVal nodeType As [String], ByVal nodeID As Long, ByVal nodeValue As [String], ByVal nodeDescription As [String], ByVal entityID As Long, ByVal number As Byte, ByVal name As [String], ByVal salesItemID As Long, ByVal entityTankID As Long)
        ' Writes the fields directly rather than through the setters, so building an instance
        ' raises no change notifications and leaves the Items cache empty.
        MyBase.New()
        _nodeKey = nodeKey
        _parentNodeKey = parentNodeKey
        _nodeType = nodeType
        _nodeID = nodeID
        _nodeValue = nodeValue
        _nodeDescription = nodeDescription
        _entityID = entityID
        _number = number
        _name = name
        _salesItemID = salesItemID
        _entityTankID = entityTankID
    End Sub


    ''' <summary>
    ''' Create a new instance of <see cref="FuelConfigDetail"/> class.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after this single row. The constructor never calls Read itself, so the
        ' caller must already have moved the reader onto the row to load.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new instance of <see cref="FuelConfigDetail"/> class.
    ''' </summary>
    ''' <param name="reader">The reader to read from.</param>
    ''' <param name="closeAfterRead">Whether to close the reader after reading.</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        ' Each column is looked up by name, with Nothing as the default argument for string
        ' columns and 0 for numeric ones. The column names must match the property names that
        ' Items and PropertyInformation use.
        _nodeKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeKey", Nothing)
        _parentNodeKey = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ParentNodeKey", Nothing)
        _nodeType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeType", Nothing)
        _nodeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "NodeID", 0)
        _nodeValue = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeValue", Nothing)
        _nodeDescription = MxDataUtility.TryGetValueFromReader(Of String)(reader, "NodeDescription", Nothing)
        _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
        _number = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "Number", 0)
        _name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _salesItemID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "SalesItemID", 0)
        _entityTankID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityTankID", 0)
        ' The list constructor passes False here so the shared reader stays open for the next row.
        ' Passing True after reading one row ends any further reading.
        If closeAfterRead Then
            reader.Close()
        End If
    End Sub


    ''' <summary>
    ''' Create a new instance of <see cref="FuelConfigDetail"/> class.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        MyBase.New()
        ' Same name-by-name mapping as the reader constructor, using dictionary keys instead of
        ' columns. The defaults are again Nothing for strings and 0 for numbers.
        _nodeKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeKey", Nothing)
        _parentNodeKey = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "ParentNodeKey", Nothing)
        _nodeType = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeType", Nothing)
        _nodeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "NodeID", 0)
        _nodeValue = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeValue", Nothing)
        _nodeDescription = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "NodeDescription", Nothing)
        _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
        _number = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "Number", 0)
        _name = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "Name", Nothing)
        _salesItemID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "SalesItemID", 0)
        _entityTankID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityTankID", 0)
    End Sub
#End Region

#Region " Items "
    ''' <summary>
    ''' Generate a hashtable of items for the current class.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' The dictionary is built only on the first read after construction or after any
            ' setter has run; later reads return the same instance. The entries are added in the
            ' same order that PropertyInformation lists the properties.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("NodeKey", _nodeKey)
                _items.Add("ParentNodeKey", _parentNodeKey)
                _items.Add("NodeType", _nodeType)
                ' Long and Byte fields are boxed into the Object values, so each entry holds a
                ' copy of the number taken when the cache was built.
                _items.Add("NodeID", _nodeID)
                _items.Add("NodeValue", _nodeValue)
                _items.Add("NodeDescription", _nodeDescription)
                _items.Add("EntityID", _entityID)
                _items.Add("Number", _number)
                _items.Add("Name", _name)
                _items.Add("SalesItemID", _salesItemID)
                _items.Add("EntityTankID", _entityTankID)
            End If
            ' Callers get the cached dictionary itself, so any change they make to it stays
            ' visible to later readers until a setter clears the cache.
            Return _items
        End Get
    End Property
#End Region

#Region " Empty "
    ''' <summary>
    ''' Holds the one shared blank instance. It is created on first access to Empty and reused after
    ''' that.
    ''' </summary>
    <System.Diagnostics.DebuggerBrowsableAttribute(System.Diagnostics.DebuggerBrowsableState.Never)> _
    Private Shared _empty As FuelConfigDetail
    ''' <summary>
    ''' Gets an empty instance of the <see cref="FuelConfigDetail"/> class.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As FuelConfigDetail
        Get
            If _empty Is Nothing Then
                ' Goes through the public setters, but every value assigned here equals the
                ' field's starting value (Nothing for strings, 0 for numbers). Each change test
                ' therefore fails and no notification is raised.
                Dim emptyInstance As New FuelConfigDetail()
                With emptyInstance

                    .[NodeKey] = Nothing

                    .[ParentNodeKey] = Nothing

                    .[NodeType] = Nothing

                    .[NodeID] = 0

                    .[NodeValue] = Nothing

                    .[NodeDescription] = Nothing

                    .[EntityID] = 0

                    .[Number] = 0

                    .[Name] = Nothing

                    .[SalesItemID] = 0

                    .[EntityTankID] = 0
                End With
                ' Every caller of Empty gets this same object, so setting a property on it changes
                ' what all later Empty reads return.
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property
#End Region

#Region " PropertyInformation() "
    ''' <summary>
    ''' Generate a PropertyInformationCollection of items for the FuelConfigDetail class.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        ' Builds the property list by reflection on each call. Type.GetProperty returns Nothing
        ' for a name it cannot find, so renaming a property without changing its string here would
        ' add Nothing to the collection.
        Dim info As New PropertyInfoCollection()
        Dim objectType As System.Type = GetType(FuelConfigDetail)
        info.Add(objectType.GetProperty("NodeKey"))
        info.Add(objectType.GetProperty("ParentNodeKey"))
        info.Add(objectType.GetProperty("NodeType"))
        info.Add(objectType.GetProperty("NodeID"))
        info.Add(objectType.GetProperty("NodeValue"))
        info.Add(objectType.GetProperty("NodeDescription"))
        info.Add(objectType.GetProperty("EntityID"))
        info.Add(objectType.GetProperty("Number"))
        info.Add(objectType.GetProperty("Name"))
        info.Add(objectType.GetProperty("SalesItemID"))
        info.Add(objectType.GetProperty("EntityTankID"))
        Return info
    End Function
#End Region

#Region " ReaderPropertyInformation() "
    ''' <summary>
    ''' Generate a PropertyInformationCollection of items for the FuelConfigDetail class.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' Delegates to PropertyInformation, so CreateReader on the list exposes the same eleven
        ' properties, in the same order, as its reader columns.
        Return PropertyInformation()
    End Function
#End Region

End Class
''' <summary>
''' Typed list of FuelConfigDetail rows that can be loaded from a data reader, widened to
''' EntityBase, or exposed again as a data reader.
''' </summary>
<Serializable()> _
Public Class FuelConfigDetailList
    Inherits System.Collections.Generic.List(Of FuelConfigDetail)
#Region " Constructor(s) "
    ''' <summary>
    ''' Create a new instance of <see cref="FuelConfigDetailList"/>.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Create a new instance of <see cref="FuelConfigDetailList"/>.
    ''' </summary>
    ''' <param name="reader"></param>
    Public Sub New(ByVal reader As IDataReader)
        ' Defaults to closing the reader once all rows have been read.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Create a new instance of <see cref="FuelConfigDetailList"/>.
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <param name="closeAfterRead"></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each Read moves to the next row, and the row constructor is told not to close the reader
        ' so the loop can continue. If a row fails to load, the Finally block still runs and the
        ' exception then propagates, leaving the rows added so far in the list.
        Try
            While reader.Read
                Me.Add(New FuelConfigDetail(reader, False))
            End While
        Finally
            ' The reader is closed only when it is still open and the caller asked for closing.
            ' With closeAfterRead False, the caller keeps ownership of an open reader.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

#Region " CreateBaseList() "
    ''' <summary>
    ''' ToArray takes a snapshot, so adding or removing items in this list afterwards does not
    ''' change the returned list. Both lists still refer to the same FuelConfigDetail objects.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
#End Region

#Region " CreateReader() "
    ''' <summary>
    ''' Wraps this list, together with the property set from ReaderPropertyInformation, as a data
    ''' reader, so the rows can be fed back to code that consumes an IDataReader-style source.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of FuelConfigDetail)
        Return New MxBusinessObjectDataReader(Of FuelConfigDetail)(Me, FuelConfigDetail.ReaderPropertyInformation())
    End Function
#End Region

End Class
End Namespace
