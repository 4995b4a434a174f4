Imports RENVATEC.Utilities
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace BaseSystem.Forms


    ''' <summary>
    ''' A form instance tied to one item. ItemID is its natural key and the only entry in Items.
    ''' </summary>
    <Serializable()> _
    Public Class ItemFormInstance
        Inherits FormInstance

        Public Sub New(ByVal formInstanceID As Int32, _
                       ByVal itemID As Int64, _
                       ByVal formID As Int32, _
                       ByVal version As Int32, _
                       ByVal contents As String, _
                       ByVal formName As String, _
                       ByVal zoomFactor As Double)
            MyBase.New(formInstanceID, formID, version, contents, formName, zoomFactor)
            ' Set after the base constructor has filled the form fields. _items is still Nothing
            ' here, so the cache is built from this value on first read.
            _itemID = itemID

        End Sub

        ''' <summary>
        ''' A copy constructor
        ''' </summary>
        Public Sub New(ByVal formInstance As FormInstance)
            MyBase.New(formInstance)
        End Sub

        '''<summary>
        '''Represents the Item that this ItemFormInstance is associated with.
        '''</summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _itemID As Int64
        Public Overridable Property ItemID() As Int64
            Get
                Return _itemID
            End Get
            Set(ByVal Value As Int64)
                _itemID = Value

                ' Drops the cached Items dictionary so its next read carries the new ItemID.
                _items = Nothing
            End Set
        End Property

        ''' <summary>
        ''' A null constructor to allow non-keyed propertes to be overridden
        ''' </summary>
        ''' <remarks>
        ''' An empty constructor should be defined.  
        ''' The intent is to allow non-key properties to be overridden
        ''' in client code while maintaining natural keys in the constructor
        ''' </remarks>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Natural primary key constructor
        ''' </summary>
        Public Sub New( _
            ByVal itemID As Int64)

            _itemID = itemID

        End Sub

        ''' <summary>
        ''' Create the constructor using a Data Reader
        ''' </summary>
        Public Sub New( _
            ByVal reader As IDataReader, Optional ByVal closeAfterRead As System.Boolean = True)

            ' The key is read before NewExtended, and before the reader can be closed. Every read
            ' must come ahead of Close. Int64.MinValue is the same value Empty uses for its
            ' ItemID.
            _itemID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "ItemID", Int64.MinValue)

            ' Fills the inherited form fields from the same row, so the reader must still be open.
            Call NewExtended(reader)

            If (closeAfterRead) Then
                reader.Close()
            End If
        End Sub


        ''' <summary>
        ''' Create the constructor using a Dictionary
        ''' object.
        ''' </summary>
        Public Sub New( _
            ByVal dictionary As IDictionary)

            ' Only the key is taken from the dictionary. The form fields keep their defaults.
            _itemID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "ItemID", Int64.MinValue)

        End Sub


        ''' <summary>
        ''' copy constructor
        ''' </summary>
        Public Sub New(ByVal source As ItemFormInstance)
            MyBase.New(source)
            ItemID = source.ItemID
        End Sub

        Private Sub NewExtended(ByVal reader As IDataReader)
            Call ReadFromReader(reader)
        End Sub

        ''' <summary>
        ''' Define a cached object to hold the current properties
        ''' </summary>
        ''' <remarks>
        ''' The idea is that the dictionary will be lazy-loaded only if it is used
        ''' </remarks>
        Private _items As Dictionary(Of String, Object)

        ''' <summary>
        ''' Provide access to the internal cached dictionary
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                ' Built once and reused until the ItemID setter clears it.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    _items.Add("ItemID", _itemID)
                End If

                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Create a shared instance to represent an "empty"
        ''' ItemFormInstance.
        ''' </summary>
        ''' <remarks>
        ''' For most cases, Empty can be used if an instance is required
        ''' but no key is provided.  Only the properties used to define
        ''' the natural key need to be defined.  Other properties should
        ''' be defined in a partial class.
        ''' </remarks>
        Public Shared ReadOnly Property Empty() As ItemFormInstance
            Get
                ' The same instance goes to every caller and its setters are public, so a change
                ' made to it is seen everywhere.
                If _empty Is Nothing Then
                    _empty = New ItemFormInstance()
                    ' Define properties here.
                    _empty.ItemID = Int64.MinValue
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Accessor for the private, cached instance
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As ItemFormInstance

        ''' <summary>
        ''' Centralized constructor of reader and schema
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic = New RENVATEC.Utilities.PropertyInfoCollection()

            With GetType(ItemFormInstance)
                ' Add attributes to this constructor to control serialization of message body
                ' properties that are the primary key here
                pic.Add(.GetProperty("ItemID"))
            End With

            Return pic
        End Function

        ''' <summary>
        ''' Define the properties that can be collected on the Reader
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            ' Returns the same set, so the reader and the schema describe the same properties.
            Return PropertyInformation()
        End Function

    End Class

End Namespace
