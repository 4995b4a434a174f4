' Holds one row of store control figures, an order value, an amount, a count, a text value and an
' entity name with its id, plus a list type that loads many rows from a data reader. A record is
' filled from arguments, from the current reader row, or from a dictionary with the same keys.
' Setters compare old and new, store the value, drop the cached Items dictionary and raise a
' change notification. PropertyInformation names the six properties for CreateReader.
Namespace Reporting
''' <summary>
''' One record of six values; Items is XmlIgnore, so XML serialization skips the cache.
''' </summary>
<Serializable()> _
Public Class StoreControlInfo
    Inherits Brinofen.Common.Domain.EntityBase

#Region " Constructors "

    ' Default constructor.
    Public Sub New()


    End Sub


    ' Constructor which accepts initialization of properties.
    Public Sub New(ByVal OrderBy As System.Int32, ByVal CtrlAmount As System.Decimal, ByVal CtrlCount As System.Double, ByVal ControlInfo As System.String, ByVal Entity As System.String, ByVal EntityID As System.Int64)
        ' Direct field assignment raises no change notification; _Items is still Nothing, so Items
        ' builds from these values later.
        _OrderBy = OrderBy
        _CtrlAmount = CtrlAmount
        _CtrlCount = CtrlCount
        _ControlInfo = ControlInfo
        _Entity = Entity
        _EntityID = EntityID
    End Sub


    Public Sub New(ByVal reader As IDataReader)
        ' True closes the reader after this single record, so this overload is not for reading
        ' several rows.
        Me.New(reader, True)
    End Sub

    ' Constructor which initializes itself from a data reader.
    Public Sub New(ByVal reader As IDataReader, ByVal CloseAfterRead As Boolean)
        ' The reader must already be on the wanted row, since no Read is made here. The fallbacks
        ' passed to the helper are 0, Decimal.Zero, 0.0 and 0L for the numbers and Nothing for the
        ' strings.
        _OrderBy = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int32)(reader, "OrderBy", 0)
        _CtrlAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Decimal)(reader, "CtrlAmount", Decimal.Zero)
        _CtrlCount = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Double)(reader, "CtrlCount", 0.0R)
        _ControlInfo = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "ControlInfo", Nothing)
        _Entity = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.String)(reader, "Entity", Nothing)
        _EntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "EntityID", 0L)
        ' Closing follows the last read; StoreControlInfoList passes False to keep the reader open
        ' between rows.
        If (CloseAfterRead) Then reader.Close()
    End Sub

    ' Constructor which initializes itself from a dictionary.
    Public Sub New(ByVal dictionary As IDictionary)
        _OrderBy = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int32)(dictionary, "OrderBy", 0)
        _CtrlAmount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Decimal)(dictionary, "CtrlAmount", Decimal.Zero)
        _CtrlCount = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Double)(dictionary, "CtrlCount", 0.0R)
        ' A missing ControlInfo becomes String.Empty here but Nothing from a reader, so the source
        ' of a record decides which one a caller sees.
        _ControlInfo = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "ControlInfo", String.Empty)
        _Entity = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "Entity", Nothing)
        _EntityID = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "EntityID", 0L)
    End Sub

#End Region 'Constructors

#Region " Properties "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _OrderBy As System.Int32
    Public Overridable Property OrderBy() As System.Int32
        Get
            Return _OrderBy
        End Get
        Set(ByVal value As System.Int32)
            ' For an Int32, CObj never yields Nothing, so the change test is Equals alone; setting
            ' 5 over 5 raises nothing, and 5 to 6 stores, clears Items and notifies.
            If CObj(_OrderBy) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _OrderBy.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_OrderBy) Is Nothing)) Then
                _OrderBy = value
                _Items = Nothing
                OnPropertyChanged("OrderBy")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _CtrlAmount As System.Decimal
    Public Overridable Property CtrlAmount() As System.Decimal
        Get
            Return _CtrlAmount
        End Get
        Set(ByVal value As System.Decimal)
            If CObj(_CtrlAmount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _CtrlAmount.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_CtrlAmount) Is Nothing)) Then
                _CtrlAmount = value
                _Items = Nothing
                OnPropertyChanged("CtrlAmount")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _CtrlCount As System.Double
    Public Overridable Property CtrlCount() As System.Double
        Get
            Return _CtrlCount
        End Get
        Set(ByVal value As System.Double)
            ' Double.Equals treats NaN as equal to NaN and 0.0 as equal to -0.0, so setting either
            ' over its counterpart raises no change.
            If CObj(_CtrlCount) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _CtrlCount.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_CtrlCount) Is Nothing)) Then
                _CtrlCount = value
                _Items = Nothing
                OnPropertyChanged("CtrlCount")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _ControlInfo As System.String
    Public Overridable Property ControlInfo() As System.String
        Get
            Return _ControlInfo
        End Get
        Set(ByVal value As System.String)
            ' String comparison is ordinal and case-sensitive, and the Nothing cases are checked
            ' before Equals is called on the field. "Cash" to "cash" fires, while Nothing to
            ' Nothing does not.
            If _ControlInfo Is Nothing AndAlso Not value Is Nothing OrElse _
                   ((Not value Is Nothing AndAlso Not _ControlInfo.Equals(value)) OrElse _
                    (value Is Nothing AndAlso Not _ControlInfo Is Nothing)) Then
                _ControlInfo = value
                _Items = Nothing
                OnPropertyChanged("ControlInfo")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _Entity As System.String
    Public Overridable Property Entity() As System.String
        Get
            Return _Entity
        End Get
        Set(ByVal value As System.String)
            If _Entity Is Nothing AndAlso Not value Is Nothing OrElse _
                   ((Not value Is Nothing AndAlso Not _Entity.Equals(value)) OrElse _
                    (value Is Nothing AndAlso Not _Entity Is Nothing)) Then
                _Entity = value
                _Items = Nothing
                OnPropertyChanged("Entity")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _EntityID As System.Int64
    Public Overridable Property EntityID() As System.Int64
        Get
            Return _EntityID
        End Get
        Set(ByVal value As System.Int64)
            ' Same Equals-only test as the other value types: 42L over 42L raises nothing.
            If CObj(_EntityID) Is Nothing AndAlso Not CObj(value) Is Nothing OrElse _
                   ((Not CObj(value) Is Nothing AndAlso Not _EntityID.Equals(value)) OrElse _
                    (CObj(value) Is Nothing AndAlso Not CObj(_EntityID) Is Nothing)) Then
                _EntityID = value
                _Items = Nothing
                OnPropertyChanged("EntityID")
            End If
        End Set
    End Property


#End Region 'Properties

    ''' <summary>
    ''' The cache is Nothing until first read and reset by every setter.
    ''' </summary>
    Private _Items As Dictionary(Of String, Object)
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt from the fields whenever it was cleared; entries are boxed snapshots, so
            ' editing them leaves the properties unchanged.
            If (_Items Is Nothing) Then
                _Items = New Dictionary(Of String, Object)
                _Items.Add("OrderBy", _OrderBy)
                _Items.Add("CtrlAmount", _CtrlAmount)
                _Items.Add("CtrlCount", _CtrlCount)
                _Items.Add("ControlInfo", _ControlInfo)
                _Items.Add("Entity", _Entity)
                _Items.Add("EntityID", _EntityID)
            End If
            Return _Items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _Empty As StoreControlInfo
    Public Shared ReadOnly Property Empty() As StoreControlInfo
        Get
            ' One shared instance is created on first access and then returned on every call.
            ' ControlInfo goes from Nothing to String.Empty and raises a change, while the other
            ' assignments equal the defaults and raise nothing.
            If _Empty Is Nothing Then
                Dim emptyInstance As New StoreControlInfo
                With emptyInstance
                    .OrderBy = 0
                    .CtrlAmount = Decimal.Zero
                    .CtrlCount = 0.0R
                    .ControlInfo = String.Empty
                    .Entity = Nothing
                    .EntityID = 0L
                End With
                _Empty = emptyInstance
            End If
            Return _Empty
        End Get
    End Property

    ''' <summary>
    ''' Shadows hides the base member. A property name missing from the type makes GetProperty
    ''' return Nothing, which is then added as is.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Dim infoCollection As New RENVATEC.Utilities.PropertyInfoCollection
        With GetType(StoreControlInfo)
            infoCollection.Add(.GetProperty("OrderBy"))
            infoCollection.Add(.GetProperty("CtrlAmount"))
            infoCollection.Add(.GetProperty("CtrlCount"))
            infoCollection.Add(.GetProperty("ControlInfo"))
            infoCollection.Add(.GetProperty("Entity"))
            infoCollection.Add(.GetProperty("EntityID"))
        End With
        Return infoCollection
    End Function

    Public Shared Shadows Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class


''' <summary>
''' A typed list of StoreControlInfo records, fillable from a multi-row reader.
''' </summary>
<Serializable()> _
Public Class StoreControlInfoList
    Inherits List(Of StoreControlInfo)

#Region " Constructors "

    ' Constructor which initializes list with a collection.
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal collection As IEnumerable(Of StoreControlInfo))
        MyBase.New(collection)
    End Sub

    ' Constructor which initializes itself from a data reader.
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub
    Public Sub New(ByVal reader As IDataReader, ByVal CloseAfterRead As Boolean)
        'Load the list
        MyBase.New()
        Try
            While reader.Read
                ' False keeps the reader open for the next Read call.
                MyBase.Add(New StoreControlInfo(reader, False))
            End While
        Finally
            'Close the reader
            If Not reader.IsClosed Then
                ' Runs even if a row fails; with True the reader is closed once, and with False it
                ' stays open for the caller.
                If CloseAfterRead Then reader.Close()
            End If
        End Try
    End Sub

#End Region 'Constructors

#Region " Methods "

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        ' A new base-typed list sharing the same record objects.
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StoreControlInfo)
        ' Pairs this list with ReaderPropertyInformation for the utility reader.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StoreControlInfo)(Me, StoreControlInfo.ReaderPropertyInformation)
    End Function

#End Region 'Methods

End Class
End Namespace
