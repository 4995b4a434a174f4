' Represents one unit conversion record as an EntityBase with nine values (two unit codes, a rate,
' two rounding values, a remark and three integer values), plus a list type that fills itself from
' a data reader. Values arrive through explicit arguments, a data reader row or a dictionary, and
' each of these writes the backing fields directly. After that, each property setter ignores
' unchanged values, clears the cached Items dictionary and raises a change notification. Shared
' helpers supply a sentinel Empty instance and a reflection-based property list, which
' UOMConversionList.CreateReader uses to expose the list as a data reader.
Option Strict On
Option Infer On

Imports System.Collections.Generic
Imports RENVATEC.Utilities
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain

<Serializable()> Public Class UOMConversion
    Inherits EntityBase

#Region "Public Properties"
    Private _sFromUnit_cd As String
    Public Overridable Property sFromUnit_cd() As String
        Get
            Return _sFromUnit_cd
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the setter returns early when both strings are
            ' non-null and equal or when both are Nothing; a change between Nothing and a value
            ' always goes through.
            If Not _sFromUnit_cd Is Nothing AndAlso Not value Is Nothing AndAlso _sFromUnit_cd.Equals(value) OrElse _sFromUnit_cd Is Nothing AndAlso value Is Nothing Then Return
            _sFromUnit_cd = value
            ' Clearing _Items makes the Items property rebuild from the new field values on its
            ' next read, and every setter does this.
            _Items = Nothing
            OnPropertyChanged("sFromUnit_cd")
        End Set
    End Property
    Private _sToUnit_cd As String
    Public Overridable Property sToUnit_cd() As String
        Get
            Return _sToUnit_cd
        End Get
        Set(ByVal value As String)
            If Not _sToUnit_cd Is Nothing AndAlso Not value Is Nothing AndAlso _sToUnit_cd.Equals(value) OrElse _sToUnit_cd Is Nothing AndAlso value Is Nothing Then Return
            _sToUnit_cd = value
            _Items = Nothing
            OnPropertyChanged("sToUnit_cd")
        End Set
    End Property
    Private _fConversionRate As Double
    Public Overridable Property fConversionRate() As Double
        Get
            Return _fConversionRate
        End Get
        Set(ByVal value As Double)
            ' Double.Equals treats two NaN values as equal, so assigning NaN again raises no
            ' notification, unlike a comparison with the = operator.
            If _fConversionRate.Equals(value) Then Return
            _fConversionRate = value
            _Items = Nothing
            OnPropertyChanged("fConversionRate")
        End Set
    End Property
    Private _fRoundTo_qty As Double
    Public Overridable Property fRoundTo_qty() As Double
        Get
            Return _fRoundTo_qty
        End Get
        Set(ByVal value As Double)
            If _fRoundTo_qty.Equals(value) Then Return
            _fRoundTo_qty = value
            _Items = Nothing
            OnPropertyChanged("fRoundTo_qty")
        End Set
    End Property
    Private _mRoundTo_amt As Decimal
    Public Overridable Property mRoundTo_amt() As Decimal
        Get
            Return _mRoundTo_amt
        End Get
        Set(ByVal value As Decimal)
            If _mRoundTo_amt.Equals(value) Then Return
            _mRoundTo_amt = value
            _Items = Nothing
            OnPropertyChanged("mRoundTo_amt")
        End Set
    End Property
    Private _sRemark As String
    Public Overridable Property sRemark() As String
        Get
            Return _sRemark
        End Get
        Set(ByVal value As String)
            If Not _sRemark Is Nothing AndAlso Not value Is Nothing AndAlso _sRemark.Equals(value) OrElse _sRemark Is Nothing AndAlso value Is Nothing Then Return
            _sRemark = value
            _Items = Nothing
            OnPropertyChanged("sRemark")
        End Set
    End Property
    Private _unitID As Integer
    Public Overridable Property UnitID() As Integer
        Get
            Return _unitID
        End Get
        Set(ByVal value As Integer)
            If _unitID.Equals(value) Then Return
            _unitID = value
            _Items = Nothing
            OnPropertyChanged("UnitID")
        End Set
    End Property
    Private _fromUnit As Short
    Public Overridable Property FromUnit() As Short
        Get
            Return _fromUnit
        End Get
        Set(ByVal value As Short)
            If _fromUnit.Equals(value) Then Return
            _fromUnit = value
            _Items = Nothing
            OnPropertyChanged("FromUnit")
        End Set
    End Property
    Private _toUnit As Short
    Public Overridable Property ToUnit() As Short
        Get
            Return _toUnit
        End Get
        Set(ByVal value As Short)
            If _toUnit.Equals(value) Then Return
            _toUnit = value
            _Items = Nothing
            OnPropertyChanged("ToUnit")
        End Set
    End Property

#End Region

#Region "Constructors"

    'Entity Constructor
    Public Sub New()
    End Sub
    'Property Constructor
    Public Sub New(ByVal sFromUnit_cd As String, ByVal sToUnit_cd As String, ByVal fConversionRate As Double, ByVal fRoundTo_qty As Double, ByVal mRoundTo_amt As Decimal, ByVal sRemark As String, ByVal unitID As Integer, ByVal fromUnit As Short, ByVal toUnit As Short)
        ' Fields are set directly, so no change notifications are raised and _Items is still
        ' Nothing, which lets Items build from these values on first use.
        _sFromUnit_cd = sFromUnit_cd
        _sToUnit_cd = sToUnit_cd
        _fConversionRate = fConversionRate
        _fRoundTo_qty = fRoundTo_qty
        _mRoundTo_amt = mRoundTo_amt
        _sRemark = sRemark
        _unitID = unitID
        _fromUnit = fromUnit
        _toUnit = toUnit
    End Sub

    'Data Reader Constructor
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each read passes a fallback: Nothing for strings and the type's MinValue for numbers,
        ' matching the numeric markers used by Empty.
        _sFromUnit_cd = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sFromUnit_cd", Nothing)
        _sToUnit_cd = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sToUnit_cd", Nothing)
        _fConversionRate = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fConversionRate", Double.MinValue)
        _fRoundTo_qty = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "fRoundTo_qty", Double.MinValue)
        _mRoundTo_amt = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "mRoundTo_amt", Decimal.MinValue)
        _sRemark = MxDataUtility.TryGetValueFromReader(Of String)(reader, "sRemark", Nothing)
        _unitID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "UnitID", Integer.MinValue)
        _fromUnit = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "FromUnit", Short.MinValue)
        _toUnit = MxDataUtility.TryGetValueFromReader(Of Short)(reader, "ToUnit", Short.MinValue)
        ' With the default True the reader is closed after this one row; UOMConversionList passes
        ' False so its Read loop can continue.
        If closeAfterRead Then reader.Close()

    End Sub


    'Hashtable/Dictionary Constructor
    Public Sub New(ByVal dictionary As IDictionary)
        ' String fallbacks here are String.Empty, whereas the reader constructor passes Nothing;
        ' numeric fallbacks are the same MinValue markers.
        _sFromUnit_cd = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sFromUnit_cd", String.Empty)
        _sToUnit_cd = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sToUnit_cd", String.Empty)
        _fConversionRate = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fConversionRate", Double.MinValue)
        _fRoundTo_qty = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "fRoundTo_qty", Double.MinValue)
        _mRoundTo_amt = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "mRoundTo_amt", Decimal.MinValue)
        _sRemark = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "sRemark", String.Empty)
        _unitID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "UnitID", Integer.MinValue)
        _fromUnit = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "FromUnit", Short.MinValue)
        _toUnit = MxDataUtility.TryGetValueFromDictionary(Of Short)(dictionary, "ToUnit", Short.MinValue)
    End Sub



#End Region

#Region "EntityBase Implementation"

        ''' <summary>
        ''' Cache of the property values keyed by name; Nothing means it must be rebuilt, and every
        ''' setter resets it to Nothing.
        ''' </summary>
        Private _Items As Dictionary(Of String, Object)

        ''' <summary>
        ''' XmlIgnore keeps this cache out of XML serialization, while the fields are still exposed
        ''' through their own properties.
        ''' </summary>
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily with keys in the same spelling and order as the reader columns and
                ' PropertyInformation; the boxed values are a snapshot, kept until a setter clears
                ' the cache.
                If _Items Is Nothing Then
                    _Items = New Dictionary(Of String, Object)
                    _Items.Add("sFromUnit_cd", _sFromUnit_cd)
                    _Items.Add("sToUnit_cd", _sToUnit_cd)
                    _Items.Add("fConversionRate", _fConversionRate)
                    _Items.Add("fRoundTo_qty", _fRoundTo_qty)
                    _Items.Add("mRoundTo_amt", _mRoundTo_amt)
                    _Items.Add("sRemark", _sRemark)
                    _Items.Add("UnitID", _unitID)
                    _Items.Add("FromUnit", _fromUnit)
                    _Items.Add("ToUnit", _toUnit)
                End If
                Return _Items
            End Get
        End Property

#End Region

#Region "Shared Methods"

    '    Entity Property Initialization
    Private Shared _empty As UOMConversion
    ''' <summary>
    ''' Created once and then returned on every call, so all callers share one mutable instance; its
    ''' values are assigned through the setters, using String.Empty and each type's MinValue.
    ''' </summary>
    Public Shared ReadOnly Property [Empty]() As UOMConversion
        Get
            If _empty Is Nothing Then
                _empty = New UOMConversion()
                With _empty
                    .sFromUnit_cd = String.Empty
                    .sToUnit_cd = String.Empty
                    .fConversionRate = Double.MinValue
                    .fRoundTo_qty = Double.MinValue
                    .mRoundTo_amt = Decimal.MinValue
                    .sRemark = String.Empty
                    .UnitID = Integer.MinValue
                    .FromUnit = Short.MinValue
                    .ToUnit = Short.MinValue
                End With
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' A new collection is built on each call, in the same order as Items. GetProperty returns
    ''' Nothing for a name that matches no public property, so renaming a property means updating
    ''' its string here as well.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propertyInfoList As New PropertyInfoCollection()
        Dim type As Type = GetType(UOMConversion)
        propertyInfoList.Add(type.GetProperty("sFromUnit_cd"))
        propertyInfoList.Add(type.GetProperty("sToUnit_cd"))
        propertyInfoList.Add(type.GetProperty("fConversionRate"))
        propertyInfoList.Add(type.GetProperty("fRoundTo_qty"))
        propertyInfoList.Add(type.GetProperty("mRoundTo_amt"))
        propertyInfoList.Add(type.GetProperty("sRemark"))
        propertyInfoList.Add(type.GetProperty("UnitID"))
        propertyInfoList.Add(type.GetProperty("FromUnit"))
        propertyInfoList.Add(type.GetProperty("ToUnit"))
        Return propertyInfoList
    End Function

    ''' <summary>
    ''' Returns the same property list, and this is what UOMConversionList.CreateReader hands to its
    ''' reader.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' List of UOMConversion objects that can be filled from every remaining row of a data reader and
''' exposed again as a data reader or as EntityBase items.
''' </summary>
<Serializable()> Public Class UOMConversionList
    Inherits List(Of UOMConversion)
    Public Sub New()
        MyBase.New()
    End Sub
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        ' Each row is passed with False so that the element constructor does not close the reader
        ' in the middle of the loop.
        Do While reader.Read()
            Me.Add(New UOMConversion(reader, False))
        Loop
        ' No Try/Finally surrounds the loop, so if a row fails to load, the exception leaves the
        ' reader open for the caller to close; otherwise the reader is closed only when it is
        ' still open and closeAfterRead is True.
        If Not (reader.IsClosed) Then
            If closeAfterRead Then
                reader.Close()
            End If
        End If
    End Sub
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list shares the UOMConversion objects, so a change to an item appears in both
        ' lists.
        Return New List(Of EntityBase)(Me.ToArray)
    End Function
    Public Function CreateReader() As MxBusinessObjectDataReader(Of UOMConversion)
        ' Wraps this list itself together with UOMConversion.ReaderPropertyInformation.
        Return New MxBusinessObjectDataReader(Of UOMConversion)(Me, UOMConversion.ReaderPropertyInformation())
    End Function

End Class
