' Represents one threshold setting (ID, transaction type, service event, Lower, Upper,
' MaxDuration, TargetPercent, TargetAverage), plus a collection of them keyed by ID. An entity can
' be built from the current row of an IDataReader, from an IDictionary, from another entity, or
' from explicit values. The collection fills itself by reading every row of a reader, handing each
' row to the entity's reader constructor. Each property setter stores a value only when it
' differs, then clears the cached Items dictionary and raises OnPropertyChanged, so the next read
' of Items rebuilds it from current values. PropertyInformation reports the same eight properties
' in the order Items uses, and CreateReader passes that list with the collection to
' MxBusinessObjectDataReader.
Imports System.Collections.ObjectModel
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Sales

    <Serializable()> _
    Public Class SOSThresholdSetting
        Inherits EntityBase

#Region " Constructors "

        'empty constructor
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Writes the backing fields directly instead of going through the setters, so no
        ''' OnPropertyChanged is raised; _items is still Nothing at this point, so Items will be
        ''' built fresh on first read.
        ''' </summary>
        Public Sub New(ByVal sOSThresholdSettingID As String, ByVal transactionType As String, ByVal serviceEvent As String, ByVal lower As Integer, ByVal upper As Integer, ByVal maxDuration As Integer, ByVal targetPercent As Decimal, ByVal targetAverage As Decimal)
            _sOSThresholdSettingID = sOSThresholdSettingID
            _transactionType = transactionType
            _serviceEvent = serviceEvent
            _lower = lower
            _upper = upper
            _maxDuration = maxDuration
            _targetPercent = targetPercent
            _targetAverage = targetAverage
        End Sub

        ''' <summary>
        ''' Reads the row the reader is already positioned on (it never calls Read) and then closes
        ''' the reader, so it only suits a single-row result.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Strings get Nothing as the fallback handed to DataHelper and numbers get their type's
        ''' MinValue. Pass False for closeAfterRead when the caller keeps reading further rows, as
        ''' the collection's reader constructor does.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            _sOSThresholdSettingID = DataHelper.TryGetValueFromReader(reader, "SOSThresholdSettingID", CType(Nothing, String))
            _transactionType = DataHelper.TryGetValueFromReader(reader, "TransactionType", CType(Nothing, String))
            _serviceEvent = DataHelper.TryGetValueFromReader(reader, "ServiceEvent", CType(Nothing, String))
            _lower = DataHelper.TryGetValueFromReader(reader, "Lower", Integer.MinValue)
            _upper = DataHelper.TryGetValueFromReader(reader, "Upper", Integer.MinValue)
            _maxDuration = DataHelper.TryGetValueFromReader(reader, "MaxDuration", Integer.MinValue)
            _targetPercent = DataHelper.TryGetValueFromReader(reader, "TargetPercent", Decimal.MinValue)
            _targetAverage = DataHelper.TryGetValueFromReader(reader, "TargetAverage", Decimal.MinValue)
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub

        ''' <summary>
        ''' Same mapping as the reader constructor, except that String.Empty rather than Nothing is
        ''' the string fallback, so a missing key yields "" where the reader path yields Nothing.
        ''' </summary>
        Public Sub New(ByVal dictionary As IDictionary)
            _sOSThresholdSettingID = DataHelper.TryGetValueFromDictionary(dictionary, "SOSThresholdSettingID", CType(String.Empty, String))
            _transactionType = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionType", CType(String.Empty, String))
            _serviceEvent = DataHelper.TryGetValueFromDictionary(dictionary, "ServiceEvent", CType(String.Empty, String))
            _lower = DataHelper.TryGetValueFromDictionary(dictionary, "Lower", Integer.MinValue)
            _upper = DataHelper.TryGetValueFromDictionary(dictionary, "Upper", Integer.MinValue)
            _maxDuration = DataHelper.TryGetValueFromDictionary(dictionary, "MaxDuration", Integer.MinValue)
            _targetPercent = DataHelper.TryGetValueFromDictionary(dictionary, "TargetPercent", Decimal.MinValue)
            _targetAverage = DataHelper.TryGetValueFromDictionary(dictionary, "TargetAverage", Decimal.MinValue)
        End Sub

        ''' <summary>
        ''' Copies through the property setters, so a change notification fires only for values that
        ''' differ from a new instance's defaults. For example, a source Lower of 0 equals the new
        ''' field's 0 and raises nothing, while a Lower of 5 raises "Lower". The two strings are
        ''' shared references, which is harmless because String is immutable.
        ''' </summary>
        Public Sub New(ByVal source As SOSThresholdSetting)
            Me.SOSThresholdSettingID = source.SOSThresholdSettingID
            Me.TransactionType = source.TransactionType
            Me.ServiceEvent = source.ServiceEvent
            Me.Lower = source.Lower
            Me.Upper = source.Upper
            Me.MaxDuration = source.MaxDuration
            Me.TargetPercent = source.TargetPercent
            Me.TargetAverage = source.TargetAverage
        End Sub

#End Region

#Region " Public Properties "

        Public Overridable Property SOSThresholdSettingID() As String
            Get
                Return _sOSThresholdSettingID
            End Get
            Set(ByVal value As String)
                ' The three clauses cover Nothing to value, value to a different value (ordinal
                ' Equals, so case counts), and value to Nothing; setting the same value again
                ' changes nothing and raises no event.
                If _sOSThresholdSettingID Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _sOSThresholdSettingID.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _sOSThresholdSettingID IsNot Nothing) _
                Then
                    _sOSThresholdSettingID = value
                    ' Drops the cached dictionary so Items cannot keep returning the old value;
                    ' every setter does the same.
                    _items = Nothing
                    OnPropertyChanged("SOSThresholdSettingID")
                End If
            End Set
        End Property
        Public Overridable Property TransactionType() As String
            Get
                Return _transactionType
            End Get
            Set(ByVal value As String)
                If _transactionType Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _transactionType.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _transactionType IsNot Nothing) _
                Then
                    _transactionType = value
                    _items = Nothing
                    OnPropertyChanged("TransactionType")
                End If
            End Set
        End Property
        Public Overridable Property ServiceEvent() As String
            Get
                Return _serviceEvent
            End Get
            Set(ByVal value As String)
                If _serviceEvent Is Nothing AndAlso value IsNot Nothing OrElse _
                    (value IsNot Nothing AndAlso Not _serviceEvent.Equals(value)) OrElse _
                    (value Is Nothing AndAlso _serviceEvent IsNot Nothing) _
                Then
                    _serviceEvent = value
                    _items = Nothing
                    OnPropertyChanged("ServiceEvent")
                End If
            End Set
        End Property
        Public Overridable Property Lower() As Integer
            Get
                Return _lower
            End Get
            Set(ByVal value As Integer)
                ' value is an Integer, so CObj boxes it and the result is never Nothing; in
                ' practice only the Equals test decides whether the setter acts, for example 10 to
                ' 10 is ignored and 10 to 12 is stored.
                If CObj(_lower) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _lower.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_lower) IsNot Nothing) _
                Then
                    _lower = value
                    _items = Nothing
                    OnPropertyChanged("Lower")
                End If
            End Set
        End Property
        Public Overridable Property Upper() As Integer
            Get
                Return _upper
            End Get
            Set(ByVal value As Integer)
                If CObj(_upper) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _upper.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_upper) IsNot Nothing) _
                Then
                    _upper = value
                    _items = Nothing
                    OnPropertyChanged("Upper")
                End If
            End Set
        End Property
        Public Overridable Property MaxDuration() As Integer
            Get
                Return _maxDuration
            End Get
            Set(ByVal value As Integer)
                If CObj(_maxDuration) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _maxDuration.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_maxDuration) IsNot Nothing) _
                Then
                    _maxDuration = value
                    _items = Nothing
                    OnPropertyChanged("MaxDuration")
                End If
            End Set
        End Property
        Public Overridable Property TargetPercent() As Decimal
            Get
                Return _targetPercent
            End Get
            Set(ByVal value As Decimal)
                ' As with the Integer setters, only Decimal.Equals decides; 1.0 and 1.00 compare
                ' equal, so switching between them is ignored.
                If CObj(_targetPercent) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _targetPercent.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_targetPercent) IsNot Nothing) _
                Then
                    _targetPercent = value
                    _items = Nothing
                    OnPropertyChanged("TargetPercent")
                End If
            End Set
        End Property
        Public Overridable Property TargetAverage() As Decimal
            Get
                Return _targetAverage
            End Get
            Set(ByVal value As Decimal)
                If CObj(_targetAverage) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                    (CObj(value) IsNot Nothing AndAlso Not _targetAverage.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso CObj(_targetAverage) IsNot Nothing) _
                Then
                    _targetAverage = value
                    _items = Nothing
                    OnPropertyChanged("TargetAverage")
                End If
            End Set
        End Property

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' XmlIgnore keeps this derived view out of XML serialization, since it only mirrors the
        ''' eight serialized fields.
        ''' </summary>
        <Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily and cached; the setters reset _items to Nothing so that changes
                ' show up here. A field written directly after the first read would not appear
                ' until some setter clears the cache.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)

                    ' Keys match the property names and the order matches PropertyInformation, so
                    ' callers can pair a property with its value by name.
                    _items.Add("SOSThresholdSettingID", _sOSThresholdSettingID)
                    _items.Add("TransactionType", _transactionType)
                    _items.Add("ServiceEvent", _serviceEvent)
                    _items.Add("Lower", _lower)
                    _items.Add("Upper", _upper)
                    _items.Add("MaxDuration", _maxDuration)
                    _items.Add("TargetPercent", _targetPercent)
                    _items.Add("TargetAverage", _targetAverage)
                End If
                Return _items
            End Get
        End Property

#End Region

#Region " Shared Methods "

        ''' <summary>
        ''' Creates one shared instance on first use and returns that same object afterwards, so a
        ''' change made through its setters is seen by every later caller of Empty.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As SOSThresholdSetting
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New SOSThresholdSetting()
                    With emptyInstance
                        ' String.Empty and MinValue here match the dictionary constructor's
                        ' fallbacks, so an entity built from an empty dictionary holds the same
                        ' values as Empty.
                        .SOSThresholdSettingID = String.Empty
                        .TransactionType = String.Empty
                        .ServiceEvent = String.Empty
                        .Lower = Integer.MinValue
                        .Upper = Integer.MinValue
                        .MaxDuration = Integer.MinValue
                        .TargetPercent = Decimal.MinValue
                        .TargetAverage = Decimal.MinValue
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Uses reflection to look up the eight public properties by name, in the same order as
        ''' Items; a renamed property would make GetProperty return Nothing for that entry.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim propertyInfoList As New PropertyInfoCollection
            Dim objectType As Type = GetType(SOSThresholdSetting)
            propertyInfoList.Add(objectType.GetProperty("SOSThresholdSettingID"))
            propertyInfoList.Add(objectType.GetProperty("TransactionType"))
            propertyInfoList.Add(objectType.GetProperty("ServiceEvent"))
            propertyInfoList.Add(objectType.GetProperty("Lower"))
            propertyInfoList.Add(objectType.GetProperty("Upper"))
            propertyInfoList.Add(objectType.GetProperty("MaxDuration"))
            propertyInfoList.Add(objectType.GetProperty("TargetPercent"))
            propertyInfoList.Add(objectType.GetProperty("TargetAverage"))
            Return propertyInfoList
        End Function
        ''' <summary>
        ''' Returns the same list as PropertyInformation; CreateReader depends on this to describe
        ''' the reader's columns.
        ''' </summary>
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return SOSThresholdSetting.PropertyInformation
        End Function

#End Region

#Region " IEntity Implementation "

        ''' <summary>
        ''' Serves as the collection key, so changing SOSThresholdSettingID on an item already in a
        ''' collection leaves the collection's lookup under the old key.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                Return Me.SOSThresholdSettingID
            End Get
        End Property

#End Region

#Region " Private Members "

        ''' <summary>
        ''' Hides the backing fields in the debugger so that only the public properties appear.
        ''' </summary>
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _sOSThresholdSettingID As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _transactionType As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _serviceEvent As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _lower As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _upper As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _maxDuration As Integer
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _targetPercent As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _targetAverage As Decimal
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As SOSThresholdSetting
        ''' <summary>
        ''' Cache for Items; Nothing means it must be rebuilt.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)

#End Region

    End Class

    ''' <summary>
    ''' Items are looked up by SOSThresholdSettingID through Key. Add throws on a duplicate key, and
    ''' an item whose key is Nothing is kept in the list but cannot be found by key.
    ''' </summary>
    <Serializable()> _
    Public Class SOSThresholdSettingCollection
        Inherits KeyedCollection(Of String, SOSThresholdSetting)

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

#End Region

#Region " Overrides "

        Protected Overrides Function GetKeyForItem(ByVal item As SOSThresholdSetting) As String
            Return item.Key
        End Function

#End Region

#Region " Public Constructors "

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Each row is handed to the entity with closeAfterRead False so that constructing one item
        ''' does not close the reader under the loop. The Finally block closes the reader when
        ''' asked, even if building an item throws, and skips Close if the reader is already closed.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read()
                    MyBase.Add(New SOSThresholdSetting(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then reader.Close()
                End If
            End Try
        End Sub

#End Region

#Region " Public Methods "

        Public Function CreateReader() As MxBusinessObjectDataReader(Of SOSThresholdSetting)
            Return New MxBusinessObjectDataReader(Of SOSThresholdSetting)(Me, SOSThresholdSetting.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Adds each item only when its key is not yet present, so duplicates are skipped instead
        ''' of throwing; within rangeToAdd the first item with a given key wins. Contains rejects a
        ''' key of Nothing, so such an item throws here.
        ''' </summary>
        Public Sub AddRange(ByVal rangeToAdd As IList(Of SOSThresholdSetting))
            For Each item As SOSThresholdSetting In rangeToAdd
                If Not MyBase.Contains(item.Key) Then MyBase.Add(item)
            Next
        End Sub

        ''' <summary>
        ''' Sets value through ByRef rather than returning a Boolean. A missing key gives
        ''' defaultValue, which is Nothing unless one is supplied, so callers cannot tell "missing"
        ''' apart from a stored item equal to the default.
        ''' </summary>
        Public Sub TryGetValue(ByVal key As String, ByRef value As SOSThresholdSetting, Optional ByVal defaultValue As SOSThresholdSetting = Nothing)
            If MyBase.Contains(key) Then
                value = MyBase.Item(key)
            Else
                value = defaultValue
            End If
        End Sub

        ''' <summary>
        ''' SetItem replaces the element at index and updates the key lookup; it throws if the new
        ''' key belongs to a different element.
        ''' </summary>
        Public Sub ChangeItem(ByVal index As Integer, ByVal item As SOSThresholdSetting)
            Me.SetItem(index, item)
        End Sub
        Public Sub ChangeItem(ByVal item As SOSThresholdSetting)
            ' The position is found with IndexOf, which uses the item's Equals. If nothing
            ' matches, index is -1 and SetItem throws ArgumentOutOfRangeException.
            Dim index As Integer = Me.Items.IndexOf(item)
            Me.SetItem(index, item)
        End Sub

        ''' <summary>
        ''' Builds new entities through the copy constructor, so editing the copy's items leaves the
        ''' originals unchanged; keys are the same, so Add meets no duplicates.
        ''' </summary>
        Public Function Copy() As SOSThresholdSettingCollection
            Dim collection As New SOSThresholdSettingCollection
            For Each item As SOSThresholdSetting In Me
                collection.Add(New SOSThresholdSetting(item))
            Next
            Return collection
        End Function

#End Region

    End Class

End Namespace
