' Represents one tier of a fee: the fee's identifier, the tier's position, its minimum and maximum
' bounds, a fee type identifier, a rate-or-amount value and the object the fee applies to. It has
' the same shape as FeeSetting: fields are filled from positional arguments, from the current row
' of an IDataReader or from a dictionary, a lazily built Items dictionary mirrors them by name,
' and each setter clears that cache. The constructors, Items, Empty and PropertyInformation use
' the same eight key strings, which must be kept in step.
Imports System.Data
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> _
Public Class FeeTier
    Inherits MxBusinessObject

#Region " Class Member Declarations "
    ''' <summary>
    ''' The constructors write these fields directly, which needs no cache reset because _items
    ''' starts as Nothing.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _feeID As Long
    ''' <summary>
    ''' Byte limits the tier number to 0 through 255. The absent-value fallback of 0 is also
    ''' Byte.MinValue, so it fits the MinValue pattern of the other fields.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _tierNumber As Byte
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _tierMinimum As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _tierMaximum As Decimal
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _feeTypeID As Long
    ''' <summary>
    ''' Double.MinValue is this field's absent-value fallback in the reader and dictionary
    ''' constructors and in Empty.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _rateOrAmount As Double
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _feeApplyObjectID As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Dim _feeApplyObjectName As String
    ''' <summary>
    ''' Cache behind Items; it is Nothing until the first read and again after any setter runs.
    ''' </summary>
    Private _items As System.Collections.Generic.Dictionary(Of String, Object)

#End Region

    ''' <summary>
    ''' True only when FeeTypeID equals the SetFee member of FeeEntity.FeeTypeEnum, so any other
    ''' type ID gives False. It is computed on each read, so it follows later changes to FeeTypeID,
    ''' and it is not part of Items.
    ''' </summary>
    Public ReadOnly Property IsCurrency() As Boolean
        Get
            Return FeeTypeID = FeeEntity.FeeTypeEnum.SetFee
        End Get
    End Property

#Region " Class Property Declarations "

    ''' <summary>
    ''' Unlike FeeSetting, these properties are not Overridable. Each setter stores the value and
    ''' clears the Items cache.
    ''' </summary>
    Public Property FeeID() As Long
        Get
            Return _feeID
        End Get
        Set(ByVal Value As Long)
            _feeID = Value
            _items = Nothing
        End Set
    End Property

    Public Property TierNumber() As Byte
        Get
            Return _tierNumber
        End Get
        Set(ByVal Value As Byte)
            _tierNumber = Value
            _items = Nothing
        End Set
    End Property

    Public Property TierMinimum() As Decimal
        Get
            Return _tierMinimum
        End Get
        Set(ByVal Value As Decimal)
            _tierMinimum = Value
            _items = Nothing
        End Set
    End Property

    Public Property TierMaximum() As Decimal
        Get
            Return _tierMaximum
        End Get
        Set(ByVal Value As Decimal)
            _tierMaximum = Value
            _items = Nothing
        End Set
    End Property

    Public Property FeeTypeID() As Long
        Get
            Return _feeTypeID
        End Get
        Set(ByVal Value As Long)
            _feeTypeID = Value
            _items = Nothing
        End Set
    End Property

    Public Property RateOrAmount() As Double
        Get
            Return _rateOrAmount
        End Get
        Set(ByVal Value As Double)
            _rateOrAmount = Value
            _items = Nothing
        End Set
    End Property

    Public Property FeeApplyObjectID() As Integer
        Get
            Return _feeApplyObjectID
        End Get
        Set(ByVal Value As Integer)
            _feeApplyObjectID = Value
            _items = Nothing
        End Set
    End Property

    Public Property FeeApplyObjectName() As String
        Get
            Return _feeApplyObjectName
        End Get
        Set(ByVal Value As String)
            _feeApplyObjectName = Value
            _items = Nothing
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Leaves fields at .NET defaults (0 and Nothing), not the MinValue sentinels used by Empty.
    ''' </summary>
    Sub New()
    End Sub

    ''' <summary>
    ''' Copies the arguments into the fields without checking them, so a tierMinimum above
    ''' tierMaximum is stored as given.
    ''' </summary>
    Sub New(ByVal feeID As Long, _
            ByVal tierNumber As Byte, _
            ByVal tierMinimum As Decimal, _
            ByVal tierMaximum As Decimal, _
            ByVal feeTypeID As Long, _
            ByVal rateOrAmount As Double, _
            ByVal feeApplyObjectID As Integer, _
            ByVal feeApplyObjectName As String)

        _feeID = feeID
        _tierNumber = tierNumber
        _tierMinimum = tierMinimum
        _tierMaximum = tierMaximum
        _feeTypeID = feeTypeID
        _rateOrAmount = rateOrAmount
        _feeApplyObjectID = feeApplyObjectID
        _feeApplyObjectName = feeApplyObjectName
    End Sub

    ''' <summary>
    ''' Reads the reader's current row by column name with a fallback for each column. It never
    ''' calls Read itself, and with the default closeAfterRead it closes the reader, so reading
    ''' several tiers from one reader needs False.
    ''' </summary>
    Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _feeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "FeeID", Long.MinValue)
        _tierNumber = MxDataUtility.TryGetValueFromReader(Of Byte)(reader, "TierNumber", 0)
        _tierMinimum = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TierMinimum", Decimal.MinValue)
        _tierMaximum = MxDataUtility.TryGetValueFromReader(Of Decimal)(reader, "TierMaximum", Decimal.MinValue)
        _feeTypeID = MxDataUtility.TryGetValueFromReader(Of Long)(reader, "FeeTypeID", Long.MinValue)
        _rateOrAmount = MxDataUtility.TryGetValueFromReader(Of Double)(reader, "RateOrAmount", Double.MinValue)
        _feeApplyObjectID = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "FeeApplyObjectID", Integer.MinValue)
        ' The fallback here is Nothing, while the dictionary constructor and Empty use
        ' String.Empty.
        _feeApplyObjectName = MxDataUtility.TryGetValueFromReader(Of String)(reader, "FeeApplyObjectName", Nothing)

        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Same mapping as the reader constructor but from dictionary keys. Only FeeApplyObjectName has
    ''' a different fallback, and no reader is closed.
    ''' </summary>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)

        _feeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "FeeID", Long.MinValue)
        _tierNumber = MxDataUtility.TryGetValueFromDictionary(Of Byte)(dictionary, "TierNumber", 0)
        _tierMinimum = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TierMinimum", Decimal.MinValue)
        _tierMaximum = MxDataUtility.TryGetValueFromDictionary(Of Decimal)(dictionary, "TierMaximum", Decimal.MinValue)
        _feeTypeID = MxDataUtility.TryGetValueFromDictionary(Of Long)(dictionary, "FeeTypeID", Long.MinValue)
        _rateOrAmount = MxDataUtility.TryGetValueFromDictionary(Of Double)(dictionary, "RateOrAmount", Double.MinValue)
        _feeApplyObjectID = MxDataUtility.TryGetValueFromDictionary(Of Integer)(dictionary, "FeeApplyObjectID", Integer.MinValue)
        _feeApplyObjectName = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "FeeApplyObjectName", String.Empty)

    End Sub

#Region " IPersistentObject Implementation "
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt only after a setter has cleared it; otherwise each read returns the same
            ' dictionary instance, including any edits a caller made to it.
            If (_items Is Nothing) Then
                _items = New System.Collections.Generic.Dictionary(Of String, Object)()
                _items.Add("FeeID", _feeID)
                _items.Add("TierNumber", _tierNumber)
                _items.Add("TierMinimum", _tierMinimum)
                _items.Add("TierMaximum", _tierMaximum)
                _items.Add("FeeTypeID", _feeTypeID)
                _items.Add("RateOrAmount", _rateOrAmount)
                _items.Add("FeeApplyObjectID", _feeApplyObjectID)
                _items.Add("FeeApplyObjectName", _feeApplyObjectName)
            End If
            Return _items
        End Get
    End Property

    '**************************************************************************************************************************
    ' Declare private member to hold empty instance of class.
    ' This function should return a true empty instance of your class populated with zeroes and / or nothings - NO RECORDSET DATA!
    ' **************************************************************************************************************************
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> Shared _empty As FeeTier
    ''' <summary>
    ''' Shared instance created once on first use, so changes made to it are visible to every holder
    ''' of Empty. Its values equal what the dictionary constructor produces when no key is present.
    ''' </summary>
    Public Overloads Shared ReadOnly Property Empty() As FeeTier
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New FeeTier
                With emptyInstance
                    .FeeID = Long.MinValue
                    .TierNumber = 0
                    .TierMinimum = Decimal.MinValue
                    .TierMaximum = Decimal.MinValue
                    .FeeTypeID = Long.MinValue
                    .RateOrAmount = Double.MinValue
                    .FeeApplyObjectID = Integer.MinValue
                    .FeeApplyObjectName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Looks up each property by name with reflection, in the same order as the Items keys. A name
    ''' that no longer matches a public property makes GetProperty return Nothing, which is added to
    ''' the collection as is.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection

        Dim col As New PropertyInfoCollection()
        Dim t As Type = GetType(FeeTier)

        col.Add(t.GetProperty("FeeID"))
        col.Add(t.GetProperty("TierNumber"))
        col.Add(t.GetProperty("TierMinimum"))
        col.Add(t.GetProperty("TierMaximum"))
        col.Add(t.GetProperty("FeeTypeID"))
        col.Add(t.GetProperty("RateOrAmount"))
        col.Add(t.GetProperty("FeeApplyObjectID"))
        col.Add(t.GetProperty("FeeApplyObjectName"))

        Return col

    End Function

#End Region

End Class
