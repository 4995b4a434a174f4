' Holds per-entity speed-of-service targets (an entity id with order and pickup targets stored as
' 16-bit integers) and a collection keyed by entity id. An item can be read from the current row
' of an IDataReader. The collection's reader constructor drives the Read loop, builds one item per
' row with closeAfterRead set to False, and closes the reader itself at the end. Items caches the
' three values as a dictionary, and PropertyInformation supplies the property set for
' CreateReader.
Imports System.Xml.Serialization
Imports System.Collections.ObjectModel
Imports RENVATEC.Utilities

Namespace Reporting
    <Serializable()> _
    Public Class EntitySpeedofServiceTarget
        Inherits MxBusinessObject

#Region "Constructors"

        Public Sub New()
            _entityID = 0
        End Sub

        Public Sub New(ByVal entityID As Long, ByVal orderTarget As Int16, ByVal pickupTarget As Int16)
            _entityID = 0
            _entityID = entityID
            _orderTarget = orderTarget
            _pickupTarget = pickupTarget
        End Sub

        ''' <summary>
        ''' Reads only the row the reader is already on; it does not call Read, so the caller must.
        ''' With closeAfterRead left at True, the reader is closed after this single row, which is
        ''' why the collection passes False.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            _entityID = 0
            ' The default passed for EntityID is 0, matching Empty, while both targets get
            ' Int16.MinValue.
            _entityID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "EntityID", 0)
            _orderTarget = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "OrderTarget", Int16.MinValue)
            _pickupTarget = MxDataUtility.TryGetValueFromReader(Of Int16)(reader, "PickupTarget", Int16.MinValue)
            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            _entityID = 0
            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "EntityID", 0)
            _orderTarget = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "OrderTarget", Int16.MinValue)
            _pickupTarget = MxDataUtility.TryGetValueFromDictionary(Of Int16)(dictionary, "PickupTarget", Int16.MinValue)
        End Sub


#End Region

#Region "Overrides"

        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Cached like the other objects here: filled from the three fields on first read,
                ' and cleared by each setter.
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("EntityID", _entityID)
                    _items.Add("OrderTarget", _orderTarget)
                    _items.Add("PickupTarget", _pickupTarget)
                End If
                Return _items
            End Get
        End Property


#End Region

#Region "Methods"

        ''' <summary>
        ''' GetProperty returns Nothing for a name with no matching public property, so these
        ''' strings must follow any rename. Key is not included.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection
            Dim type As System.Type = GetType(EntitySpeedofServiceTarget)
            info.Add(type.GetProperty("EntityID"))
            info.Add(type.GetProperty("OrderTarget"))
            info.Add(type.GetProperty("PickupTarget"))
            Return info
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return EntitySpeedofServiceTarget.PropertyInformation()
        End Function

#End Region

#Region "Static Properties"

        Public Shared ReadOnly Property Empty() As EntitySpeedofServiceTarget
            Get
                ' Returns one shared instance, created on first access. Its values are set through
                ' the setters, and any later change made through them affects every caller.
                If (_empty Is Nothing) Then
                    _empty = New EntitySpeedofServiceTarget
                    With _empty
                        .EntityID = 0
                        .OrderTarget = Int16.MinValue
                        .PickupTarget = Int16.MinValue
                    End With
                End If
                Return _empty
            End Get
        End Property


#End Region

#Region "Properties"

        ''' <summary>
        ''' EntityID
        ''' </summary>
        Public Overridable Property EntityID() As Long
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Long)
                _entityID = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Target Speed of Service
        ''' </summary>
        Public Overridable Property OrderTarget() As Int16
            Get
                Return _orderTarget
            End Get
            Set(ByVal Value As Int16)
                _orderTarget = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' Target Speed of Service
        ''' </summary>
        Public Overridable Property PickupTarget() As Int16
            Get
                Return _pickupTarget
            End Get
            Set(ByVal Value As Int16)
                _pickupTarget = Value
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' This is the value the collection indexes on. Changing EntityID after insertion leaves
        ''' the item indexed under the old id.
        ''' </summary>
        Public ReadOnly Property Key() As Long
            Get
                Return EntityID
            End Get
        End Property


#End Region

#Region "Private Variables"

        '''<summary>
        '''EntityID
        '''</summary>
        Private _entityID As Long
        Private _orderTarget As Int16
        Private _pickupTarget As Int16
        Private Shared _empty As EntitySpeedofServiceTarget
        Private _items As Dictionary(Of String, Object)

#End Region

    End Class

    <Serializable()> _
    Public Class EntitySpeedofServiceTargetCollection
        Inherits KeyedCollection(Of Long, EntitySpeedofServiceTarget)

#Region "Constructors"
        Public Sub New()
        End Sub
#End Region

#Region "Overrides"
        ''' <summary>
        ''' Keys are Long, so lookups are exact numeric matches. Items left at the default EntityID
        ''' of 0 all share the same key.
        ''' </summary>
        Protected Overrides Function GetKeyForItem(ByVal item As EntitySpeedofServiceTarget) As Long
            Return item.Key
        End Function
#End Region

#Region "Constructors"
        ''' <summary>
        ''' Adds one item per Read. A repeated EntityID makes Add throw ArgumentException, but the
        ''' Finally block still runs. The reader is closed only when closeAfterRead is True and it
        ''' is still open; with False, the caller keeps the open reader.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Try
                Do While reader.Read
                    Me.Add(New EntitySpeedofServiceTarget(reader, False))
                Loop
            Finally
                If Not (reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

#End Region

        Public Function CreateReader() As MxBusinessObjectDataReader(Of EntitySpeedofServiceTarget)
            Return New MxBusinessObjectDataReader(Of EntitySpeedofServiceTarget)(Me, EntitySpeedofServiceTarget.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Adds only items whose EntityID is not yet present, so the first one wins. Example:
        ''' holding 7, adding 7, 9, 9 adds a single 9.
        ''' </summary>
        Public Overloads Sub AddRange(ByVal rangeToAdd As IList(Of EntitySpeedofServiceTarget))
            For Each item As EntitySpeedofServiceTarget In rangeToAdd
                If Not Me.Contains(item.Key) Then
                    Me.Add(item)
                End If
            Next
        End Sub

        ''' <summary>
        ''' Writes the found item, or defaultValue (Nothing unless given), to value; Contains
        ''' followed by Item makes two lookups.
        ''' </summary>
        Public Overloads Sub TryGetValue(ByVal key As Long, ByRef value As EntitySpeedofServiceTarget, Optional ByVal defaultValue As EntitySpeedofServiceTarget = Nothing)
            If Me.Contains(key) Then
                value = Me.Item(key)
            Else
                value = defaultValue
            End If
        End Sub

    End Class
End Namespace
