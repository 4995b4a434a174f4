' Holds an integer ID and four on/off flags, filled positionally, from the current row of a data
' reader, or from a dictionary. The reader and dictionary paths pass Int32.MinValue and False as
' fallback values. Each setter stores its value and drops the cached Items dictionary, which the
' Items getter rebuilds from the fields on its next read. A shared Empty instance is built once on
' first use. PropertyInformation lists the five properties by reflection for readers made over
' lists of these objects.
Imports System.ComponentModel
Imports Brinofen.Common.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Enumeration
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain

Namespace BaseSystem.Polling

    <Serializable()>
    Public Class PosUpdateSetting
        Inherits MxBusinessObject

#Region " Fields "

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _posUpdateSettingID As Int32
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _autoUpdate As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _autoUpdateStorePrice As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _autoUpdatePosPrice As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _autoSendToPos As Boolean
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As PosUpdateSetting
        ''' <summary>
        ''' Cache behind Items; Nothing means it must be rebuilt, and every property setter resets
        ''' it to Nothing.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

#Region " Constructors "

        ''' <summary>
        ''' Leaves the ID at 0 and every flag False, so an instance made here differs in ID from
        ''' Empty, whose ID is Int32.MinValue.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal posUpdateSettingID As Int32, ByVal autoUpdate As Boolean, ByVal autoUpdateStorePrice As Boolean, ByVal autoUpdatePosPrice As Boolean, ByVal autoSendToPos As Boolean)
            Me._posUpdateSettingID = posUpdateSettingID
            Me._autoUpdate = autoUpdate
            Me._autoUpdateStorePrice = autoUpdateStorePrice
            Me._autoUpdatePosPrice = autoUpdatePosPrice
            Me._autoSendToPos = autoSendToPos
        End Sub

        ''' <summary>
        ''' Reads only the row the reader is already on and never calls Read; the list constructor
        ''' passes False for closeAfterRead so the reader stays open for the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
            Me._posUpdateSettingID = MxDataUtility.TryGetValueFromReader(Of Int32)(reader, "PosUpdateSettingID", Int32.MinValue)
            Me._autoUpdate = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AutoUpdate", False)
            Me._autoUpdateStorePrice = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AutoUpdateStorePrice", False)
            Me._autoUpdatePosPrice = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AutoUpdatePosPrice", False)
            Me._autoSendToPos = MxDataUtility.TryGetValueFromReader(Of Boolean)(reader, "AutoSendToPos", False)
            If closeAfterRead Then reader.Close()
        End Sub

        ''' <summary>
        ''' Uses the same key names and fallback values as the reader constructor.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            Me._posUpdateSettingID = MxDataUtility.TryGetValueFromDictionary(Of Int32)(dictionary, "PosUpdateSettingID", Int32.MinValue)
            Me._autoUpdate = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoUpdate", False)
            Me._autoUpdateStorePrice = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoUpdateStorePrice", False)
            Me._autoUpdatePosPrice = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoUpdatePosPrice", False)
            Me._autoSendToPos = MxDataUtility.TryGetValueFromDictionary(Of Boolean)(dictionary, "AutoSendToPos", False)
        End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Built on the first read after construction or after any setter. For example, reading
        ''' Items, setting AutoUpdate to True, then reading Items again gives a new dictionary with
        ''' AutoUpdate True, while a reference kept from the first read still holds False. XmlIgnore
        ''' keeps it out of XML serialization.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("PosUpdateSettingID", Me._posUpdateSettingID)
                    _items.Add("AutoUpdate", Me._autoUpdate)
                    _items.Add("AutoUpdateStorePrice", Me._autoUpdateStorePrice)
                    _items.Add("AutoUpdatePosPrice", Me._autoUpdatePosPrice)
                    _items.Add("AutoSendToPos", Me._autoSendToPos)
                End If
                Return _items
            End Get
        End Property

        Public Overridable Property PosUpdateSettingID() As System.Int32
            Get
                Return _posUpdateSettingID
            End Get
            Set(ByVal value As System.Int32)
                _posUpdateSettingID = value
                ' These setters compare nothing and raise no change notification; every
                ' assignment, even of the same value, clears the cache.
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AutoUpdate() As System.Boolean
            Get
                Return _autoUpdate
            End Get
            Set(ByVal value As System.Boolean)
                _autoUpdate = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AutoUpdateStorePrice() As System.Boolean
            Get
                Return _autoUpdateStorePrice
            End Get
            Set(ByVal value As System.Boolean)
                _autoUpdateStorePrice = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AutoUpdatePosPrice() As System.Boolean
            Get
                Return _autoUpdatePosPrice
            End Get
            Set(ByVal value As System.Boolean)
                _autoUpdatePosPrice = value
                _items = Nothing
            End Set
        End Property

        Public Overridable Property AutoSendToPos() As System.Boolean
            Get
                Return _autoSendToPos
            End Get
            Set(ByVal value As System.Boolean)
                _autoSendToPos = value
                _items = Nothing
            End Set
        End Property

        Public Shared ReadOnly Property Empty As PosUpdateSetting
            Get
                ' Created lazily and kept in a shared field, so every call returns the same
                ' instance and any change made through it is seen by later callers.
                If _empty Is Nothing Then
                    Dim emptyInstance As New PosUpdateSetting()
                    With emptyInstance
                        .PosUpdateSettingID = Int32.MinValue
                        .AutoUpdate = False
                        .AutoUpdateStorePrice = False
                        .AutoUpdatePosPrice = False
                        .AutoSendToPos = False
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

#End Region

#Region " Functions "

        ''' <summary>
        ''' Builds a new collection by reflection on each call, in the order ID then the four flags,
        ''' with Items left out. GetProperty returns Nothing for a name that matches no public
        ''' property, so a renamed property must be renamed in these strings too.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection

            Dim propertyInfoList As New PropertyInfoCollection()
            Dim type As Type = GetType(PosUpdateSetting)
            propertyInfoList.Add(type.GetProperty("PosUpdateSettingID"))
            propertyInfoList.Add(type.GetProperty("AutoUpdate"))
            propertyInfoList.Add(type.GetProperty("AutoUpdateStorePrice"))
            propertyInfoList.Add(type.GetProperty("AutoUpdatePosPrice"))
            propertyInfoList.Add(type.GetProperty("AutoSendToPos"))

            Return propertyInfoList
        End Function

        ''' <summary>
        ''' Gives the same set as PropertyInformation; the list's CreateReader passes it to the
        ''' reader it builds.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

#End Region

    End Class

End Namespace
