' Holds an item subgroup's ID, name, description and parent group ID, built from a subgroup import
' record, explicit values, a data reader row or a dictionary. Items is a lazily built snapshot of
' those four values, and each setter discards it so that it reflects later changes.
' PropertyInformation lists the same four properties by reflection. Setters assign directly and
' raise no change notification.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

''' -----------------------------------------------------------------------------
''' <summary>
''' Encapsulates a CustomIDMappedItemSubGroup businessobject
''' </summary>
''' -----------------------------------------------------------------------------
<Serializable()> _
Public Class CustomIDMappedItemSubGroup
    Inherits MxBusinessObject

#Region " Constructors "

    ''' <summary>
    ''' Maps the import's Name into ItemSubGroup and its ItemGroupID into GroupID, leaving ItemGroup
    ''' unset; the import must not be Nothing, since its members are read directly.
    ''' </summary>
    Public Sub New(ByVal subGroupImport As CustomIDMappedItemSubGroupImport)
        With subGroupImport
            _itemSubGroupID = .ItemSubGroupID
            _itemSubGroup = .Name
            _description = .Description
            _groupID = .ItemGroupID
        End With
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal itemSubGroupID As Long, ByVal itemSubGroup As String, ByVal description As String, ByVal groupID As Long)
        _itemSubGroupID = itemSubGroupID
        _itemSubGroup = itemSubGroup
        _description = description
        _groupID = groupID
    End Sub

    ''' <summary>
    ''' Reads the current row, with columns falling back to MinValue or Nothing through
    ''' TryGetValueFromReader. The reader is closed afterwards unless closeAfterRead is False, so
    ''' pass False when reading many rows.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _itemSubGroupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "ItemSubGroupID", Long.MinValue)
        _itemSubGroup = MxDataUtility.TryGetValueFromReader(Of String)(reader, "ItemSubGroup", Nothing)
        _description = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _groupID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "GroupID", Long.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Missing string keys default to String.Empty here, rather than Nothing as in the reader
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        _itemSubGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemSubGroupID", Long.MinValue)
        _itemSubGroup = MxDataUtility.TryGetValueFromDictionary(dictionary, "ItemSubGroup", String.Empty)
        _description = MxDataUtility.TryGetValueFromDictionary(dictionary, "Description", String.Empty)
        _groupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "GroupID", Long.MinValue)
    End Sub
#End Region


#Region " BO Properties "

#Region " Object BO properties "
    ''' <summary>
    ''' Related group object that only callers set; it is not part of Items, PropertyInformation or
    ''' any constructor.
    ''' </summary>
    Private _itemGroup As ItemGroup
    Public Overridable Property ItemGroup() As ItemGroup
        Get
            Return _itemGroup
        End Get
        Set(ByVal Value As ItemGroup)
            _itemGroup = value
        End Set
    End Property
#End Region

#Region " Data BO properties "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSubGroupID As Long
    Public Overridable Property ItemSubGroupID() As Long
        Get
            Return _itemSubGroupID
        End Get
        Set(ByVal Value As Long)
            ' Each setter stores the value and discards the Items snapshot without comparing or
            ' notifying, so even assigning the same value forces a rebuild.
            _itemSubGroupID = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _itemSubGroup As String
    Public Overridable Property ItemSubGroup() As String
        Get
            Return _itemSubGroup
        End Get
        Set(ByVal Value As String)
            _itemSubGroup = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _description As String
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = value
            _items = Nothing
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _groupID As Long
    Public Overridable Property GroupID() As Long
        Get
            Return _groupID
        End Get
        Set(ByVal Value As Long)
            _groupID = value
            _items = Nothing
        End Set
    End Property

#End Region

#End Region

#Region " Instance properties "
    ''' <summary>
    ''' Snapshot of the four data values, keyed by the same names the reader and dictionary
    ''' constructors use.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Values are copied in when it is built, so edits to the returned dictionary never
            ' reach the fields.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("ItemSubGroupID", _itemSubGroupID)
                _items.Add("ItemSubGroup", _itemSubGroup)
                _items.Add("Description", _description)
                _items.Add("GroupID", _groupID)
            End If
            Return _items
        End Get
    End Property
#End Region

#Region " Static Properties "
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As CustomIDMappedItemSubGroup
    Public Shared ReadOnly Property Empty() As CustomIDMappedItemSubGroup
        Get
            If _empty Is Nothing Then
                ' The instance is filled through a local variable and stored afterwards, so _empty
                ' never refers to a partly set object. Because these setters do no comparison, the
                ' strings really hold String.Empty; every caller then shares this one instance.
                Dim emptyInstance As New CustomIDMappedItemSubGroup
                With emptyInstance
                    .ItemSubGroupID = Long.MinValue
                    .ItemSubGroup = String.Empty
                    .Description = String.Empty
                    .GroupID = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns the four data properties by name, in Items order, leaving out ItemGroup.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim info As New PropertyInfoCollection
        Dim type As Type = GetType(CustomIDMappedItemSubGroup)
        info.Add(type.GetProperty("ItemSubGroupID"))
        info.Add(type.GetProperty("ItemSubGroup"))
        info.Add(type.GetProperty("Description"))
        info.Add(type.GetProperty("GroupID"))
        Return info
    End Function
#End Region

#Region " Shared methods "

    ''' <summary>
    ''' Returns the same list as PropertyInformation, matching the columns the reader constructor
    ''' reads.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region
End Class
