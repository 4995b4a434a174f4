Imports RENVATEC.Utilities
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace BaseSystem.Forms


    ''' <summary>
    ''' A form instance tied to an entity on a given date. EntityID and Date together form its
    ''' natural key and are the only entries in Items.
    ''' </summary>
    <Serializable()> _
    Public Class EntityDateFormInstance
        Inherits FormInstance

        Public Sub New(ByVal formInstanceID As Int32, _
                       ByVal entityID As Int64, _
                       ByVal [date] As DateTime, _
                       ByVal formID As Int32, _
                       ByVal version As Int32, _
                       ByVal contents As String, _
                       ByVal formName As String, _
                       ByVal zoomFactor As Double)
            MyBase.New(formInstanceID, formID, version, contents, formName, zoomFactor)
            _entityID = entityID
            _date = [date]

        End Sub

        ''' <summary>
        ''' A copy constructor
        ''' </summary>
        Public Sub New(ByVal formInstance As FormInstance)
            MyBase.New(formInstance)
        End Sub

        '''<summary>
        '''Represents the Entity that this EntityDateFormInstance is associated with.
        '''</summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _entityID As Int64
        Public Overridable Property EntityID() As Int64
            Get
                Return _entityID
            End Get
            Set(ByVal Value As Int64)
                _entityID = Value

                ' Clears the cache so the next Items read includes the new EntityID.
                _items = Nothing
            End Set
        End Property


        '''<summary>
        '''Represents the date associated with this form
        '''</summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _date As DateTime
        ''' <summary>
        ''' Date is bracketed because it is a Visual Basic keyword.
        ''' </summary>
        Public Overridable Property [Date]() As DateTime
            Get
                Return _date
            End Get
            Set(ByVal Value As DateTime)
                _date = Value

                ' A change to either key clears the cache, since Items holds both.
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
            ByVal entityID As Int64, _
            ByVal [date] As DateTime)

            _entityID = entityID
            _date = [date]

        End Sub

        ''' <summary>
        ''' Create the constructor using a Data Reader
        ''' </summary>
        Public Sub New( _
            ByVal reader As IDataReader, Optional ByVal closeAfterRead As System.Boolean = True)

            ' Both keys are read before NewExtended and before Close. The fallbacks Int64.MinValue
            ' and MxConstants.DATETIME_NULL are the same values Empty uses.
            _entityID = MxDataUtility.TryGetValueFromReader(Of Int64)(reader, "EntityID", Int64.MinValue)
            _date = MxDataUtility.TryGetValueFromReader(Of DateTime)(reader, "Date", MxConstants.DATETIME_NULL)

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

            _entityID = MxDataUtility.TryGetValueFromDictionary(Of Int64)(dictionary, "EntityID", Int64.MinValue)
            ' Only the two keys come from the dictionary. The form fields stay at their defaults.
            _date = MxDataUtility.TryGetValueFromDictionary(Of DateTime)(dictionary, "Date", MxConstants.DATETIME_NULL)

        End Sub


        ''' <summary>
        ''' copy constructor
        ''' </summary>
        Public Sub New(ByVal source As EntityDateFormInstance)
            MyBase.New(source)
            ' Each setter clears the Items cache, which is still empty on a new object.
            EntityID = source.EntityID
            [Date] = source.[Date]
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
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)()
                    ' The keys use the property names, in the same order as PropertyInformation.
                    _items.Add("EntityID", _entityID)
                    _items.Add("Date", _date)
                End If

                Return _items
            End Get
        End Property

        ''' <summary>
        ''' Create a shared instance to represent an "empty"
        ''' EntityDateFormInstance.
        ''' </summary>
        ''' <remarks>
        ''' For most cases, Empty can be used if an instance is required
        ''' but no key is provided.  Only the properties used to define
        ''' the natural key need to be defined.  Other properties should
        ''' be defined in a partial class.
        ''' </remarks>
        Public Shared ReadOnly Property Empty() As EntityDateFormInstance
            Get
                ' Shared by every caller and mutable through its public setters, so a change made
                ' to it applies for all.
                If _empty Is Nothing Then
                    _empty = New EntityDateFormInstance()
                    With _empty
                        ' Define properties here.
                        .EntityID = Int64.MinValue
                        .Date = MxConstants.DATETIME_NULL
                    End With
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Accessor for the private, cached instance
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As EntityDateFormInstance

        ''' <summary>
        ''' Centralized constructor of reader and schema
        ''' </summary>
        Public Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
            Dim pic = New RENVATEC.Utilities.PropertyInfoCollection()

            With GetType(EntityDateFormInstance)
                ' Add attributes to this constructor to control serialization of message body
                ' properties that are the primary key here
                pic.Add(.GetProperty("EntityID"))
                ' The names must match the properties exactly, because GetProperty gives Nothing
                ' for an unknown name.
                pic.Add(.GetProperty("Date"))
            End With

            Return pic
        End Function

        ''' <summary>
        ''' Define the properties that can be collected on the Reader
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class

End Namespace
