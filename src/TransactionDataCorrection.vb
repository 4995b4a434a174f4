' Holds one correction record of thirteen values (ids, a type code, a flag, several dates and an
' amount) as an EntityBase, plus a list type over it. Values arrive through the parameter or
' dictionary constructors, which write the fields directly and raise no events, or through the
' setters. Each setter stores a changed value, clears the cached Items dictionary and raises
' PropertyChanged. The Nullable setters combine HasValue with Equals, so moving between Nothing
' and a value counts as a change but Nothing over Nothing does not. PropertyInformation fixes the
' property order that the list's CreateReader passes to MxBusinessObjectDataReader.
#Region "NameSpaces added by Code Smith"

Imports Brinofen.Common.Domain
Imports System.Collections.Generic
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities


#End Region


''' <summary>
''' Four of the thirteen fields (CorrectionType, ConsumeInventoryItem, TargetEntityId and
''' TargetDate) are plain value types that always hold a value; the other nine are Nullable and can
''' be empty.
''' </summary>
<Serializable()> _
Public Class TransactionDataCorrection
    Inherits EntityBase

#Region "Member Variables"
    ''' <summary>
    ''' An empty Nullable here means no id was set, which is distinct from an id of 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionSummaryId As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _correctionType As Integer
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _consumeInventoryItem As Boolean
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceEntityId As Nullable(Of Long)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceDate As Nullable(Of Date)
    ''' <summary>
    ''' Non-nullable, so an unset value reads as 0, and an unset TargetDate below reads as
    ''' Date.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _targetEntityId As Long
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _targetDate As Date
    ''' <summary>
    ''' Like _sourceDate and _transactionDate, these are Nullable(Of Date), so an unset value is
    ''' empty rather than Date.MinValue.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _sourceStartMxday As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _targetStartMxday As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _targetEndMxday As Nullable(Of Date)
    ''' <summary>
    ''' Nullable, so a missing amount is distinct from an amount of 0.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _targetSalesAmount As Nullable(Of Decimal)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _transactionDate As Nullable(Of Date)
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _salesInjectionStatusId As Nullable(Of Long)

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Construct using parameters
    ''' </summary>
    Public Sub New(ByVal transactionSummaryId As Nullable(Of Long), ByVal correctionType As Integer, ByVal consumeInventoryItem As Boolean, ByVal sourceEntityId As Nullable(Of Long), ByVal sourceDate As Nullable(Of Date), ByVal targetEntityId As Long, ByVal targetDate As Date, ByVal sourceStartMxday As Nullable(Of Date), ByVal targetStartMxday As Nullable(Of Date), ByVal targetEndMxday As Nullable(Of Date), ByVal targetSalesAmount As Nullable(Of Decimal), ByVal transactionDate As Nullable(Of Date), ByVal salesInjectionStatusId As Nullable(Of Long))
        ' Fields are written directly, so no PropertyChanged is raised and _items stays Nothing;
        ' any Nullable argument may be passed as Nothing.
        _transactionSummaryId = transactionSummaryId
        _correctionType = correctionType
        _consumeInventoryItem = consumeInventoryItem
        _sourceEntityId = sourceEntityId
        _sourceDate = sourceDate
        _targetEntityId = targetEntityId
        _targetDate = targetDate
        _sourceStartMxday = sourceStartMxday
        _targetStartMxday = targetStartMxday
        _targetEndMxday = targetEndMxday
        _targetSalesAmount = targetSalesAmount
        _transactionDate = transactionDate
        _salesInjectionStatusId = salesInjectionStatusId
    End Sub

    ''' <summary>
    ''' Construct using property values from dictionary
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        ' The CType casts give each default a Nullable type, so a missing key leaves the field as
        ' an empty Nullable of its own type rather than 0.
        _transactionSummaryId = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionSummaryId", CType(Nothing, Nullable(Of Long)))
        ' The defaults are 0 for the Integer CorrectionType and 0L for the Long TargetEntityId,
        ' matching the values Empty assigns.
        _correctionType = DataHelper.TryGetValueFromDictionary(dictionary, "CorrectionType", 0)
        _consumeInventoryItem = DataHelper.TryGetValueFromDictionary(dictionary, "ConsumeInventoryItem", False)
        _sourceEntityId = DataHelper.TryGetValueFromDictionary(dictionary, "SourceEntityId", CType(Nothing, Nullable(Of Long)))
        _sourceDate = DataHelper.TryGetValueFromDictionary(dictionary, "SourceDate", CType(Nothing, Nullable(Of Date)))
        _targetEntityId = DataHelper.TryGetValueFromDictionary(dictionary, "TargetEntityId", 0L)
        ' Date.MinValue is the same value Empty gets by assigning Nothing to the non-nullable
        ' TargetDate.
        _targetDate = DataHelper.TryGetValueFromDictionary(dictionary, "TargetDate", Date.MinValue)
        _sourceStartMxday = DataHelper.TryGetValueFromDictionary(dictionary, "SourceStartMxday", CType(Nothing, Nullable(Of Date)))
        _targetStartMxday = DataHelper.TryGetValueFromDictionary(dictionary, "TargetStartMxday", CType(Nothing, Nullable(Of Date)))
        _targetEndMxday = DataHelper.TryGetValueFromDictionary(dictionary, "TargetEndMxday", CType(Nothing, Nullable(Of Date)))
        _targetSalesAmount = DataHelper.TryGetValueFromDictionary(dictionary, "TargetSalesAmount", CType(Nothing, Nullable(Of Decimal)))
        _transactionDate = DataHelper.TryGetValueFromDictionary(dictionary, "TransactionDate", CType(Nothing, Nullable(Of Date)))
        _salesInjectionStatusId = DataHelper.TryGetValueFromDictionary(dictionary, "SalesInjectionStatusId", CType(Nothing, Nullable(Of Long)))
    End Sub

#End Region

#Region "Access Methods"

    ''' <summary>
    ''' Access method for TransactionSummaryId.
    ''' </summary>
    Public Overridable Property TransactionSummaryId() As Nullable(Of Long)
        Get
            Return _transactionSummaryId
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' Here Value is boxed for Equals: with a value it boxes to the plain Long, and when
            ' empty it boxes to Nothing. Examples: field 5 and Value 5 gives Equals True, so
            ' nothing happens. Field 5 and Value Nothing gives Equals False, so the field is
            ' emptied and the event fires. Field empty and Value 5 matches the first clause. Both
            ' empty matches neither clause and raises nothing.
            If (Not _transactionSummaryId.HasValue AndAlso Value.HasValue) OrElse (_transactionSummaryId.HasValue AndAlso Not _transactionSummaryId.Value.Equals(Value)) Then
                _transactionSummaryId = Value
                _items = Nothing
                OnPropertyChanged("TransactionSummaryId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for CorrectionType.
    ''' </summary>
    Public Overridable Property CorrectionType() As Integer
        Get
            Return _correctionType
        End Get
        Set(ByVal Value As Integer)
            ' Boxing an Integer never gives Nothing, so only the middle clause can be True.
            ' Setting 3 over 3 raises nothing; 4 over 3 stores 4.
            If (CObj(_correctionType) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _correctionType.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_correctionType) Is Nothing) Then
                _correctionType = Value
                ' The field is set before the event, so handlers read the new value. _items is
                ' cleared before the event too, so a handler that reads Items during it also gets
                ' the new value.
                _items = Nothing
                OnPropertyChanged("CorrectionType")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for ConsumeInventoryItem.
    ''' </summary>
    Public Overridable Property ConsumeInventoryItem() As Boolean
        Get
            Return _consumeInventoryItem
        End Get
        Set(ByVal Value As Boolean)
            If (CObj(_consumeInventoryItem) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _consumeInventoryItem.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_consumeInventoryItem) Is Nothing) Then
                _consumeInventoryItem = Value
                _items = Nothing
                OnPropertyChanged("ConsumeInventoryItem")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for SourceEntityId.
    ''' </summary>
    Public Overridable Property SourceEntityId() As Nullable(Of Long)
        Get
            Return _sourceEntityId
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' Follows the same HasValue and Equals rule as TransactionSummaryId, so clearing a set
            ' id to Nothing raises PropertyChanged.
            If (Not _sourceEntityId.HasValue AndAlso Value.HasValue) OrElse (_sourceEntityId.HasValue AndAlso Not _sourceEntityId.Value.Equals(Value)) Then
                _sourceEntityId = Value
                _items = Nothing
                OnPropertyChanged("SourceEntityId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for SourceDate.
    ''' </summary>
    Public Overridable Property SourceDate() As Nullable(Of Date)
        Get
            Return _sourceDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            ' Date.Equals compares ticks only, so a Value with the same ticks but a different Kind
            ' counts as unchanged, and its Kind is not stored.
            If (Not _sourceDate.HasValue AndAlso Value.HasValue) OrElse (_sourceDate.HasValue AndAlso Not _sourceDate.Value.Equals(Value)) Then
                _sourceDate = Value
                _items = Nothing
                OnPropertyChanged("SourceDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for TargetEntityId.
    ''' </summary>
    Public Overridable Property TargetEntityId() As Long
        Get
            Return _targetEntityId
        End Get
        Set(ByVal Value As Long)
            ' Assigning Nothing to this Long stores 0, so over a field already 0 it raises
            ' nothing.
            If (CObj(_targetEntityId) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _targetEntityId.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_targetEntityId) Is Nothing) Then
                _targetEntityId = Value
                _items = Nothing
                OnPropertyChanged("TargetEntityId")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for TargetDate.
    ''' </summary>
    Public Overridable Property TargetDate() As Date
        Get
            Return _targetDate
        End Get
        Set(ByVal Value As Date)
            ' Assigning Nothing stores Date.MinValue; as with SourceDate, only the ticks decide
            ' whether the value changed.
            If (CObj(_targetDate) Is Nothing AndAlso Not CObj(Value) Is Nothing) OrElse (Not CObj(Value) Is Nothing AndAlso Not _targetDate.Equals(Value)) OrElse (CObj(Value) Is Nothing AndAlso Not CObj(_targetDate) Is Nothing) Then
                _targetDate = Value
                _items = Nothing
                OnPropertyChanged("TargetDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for SourceStartMxday.
    ''' </summary>
    Public Overridable Property SourceStartMxday() As Nullable(Of Date)
        Get
            Return _sourceStartMxday
        End Get
        Set(ByVal Value As Nullable(Of Date))
            ' Follows the Nullable rule: an empty Value over a set date clears it and raises
            ' PropertyChanged.
            If (Not _sourceStartMxday.HasValue AndAlso Value.HasValue) OrElse (_sourceStartMxday.HasValue AndAlso Not _sourceStartMxday.Value.Equals(Value)) Then
                _sourceStartMxday = Value
                _items = Nothing
                OnPropertyChanged("SourceStartMxday")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for TargetStartMxday.
    ''' </summary>
    Public Overridable Property TargetStartMxday() As Nullable(Of Date)
        Get
            Return _targetStartMxday
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If (Not _targetStartMxday.HasValue AndAlso Value.HasValue) OrElse (_targetStartMxday.HasValue AndAlso Not _targetStartMxday.Value.Equals(Value)) Then
                _targetStartMxday = Value
                _items = Nothing
                OnPropertyChanged("TargetStartMxday")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for TargetEndMxday.
    ''' </summary>
    Public Overridable Property TargetEndMxday() As Nullable(Of Date)
        Get
            Return _targetEndMxday
        End Get
        Set(ByVal Value As Nullable(Of Date))
            ' No relation between TargetStartMxday and TargetEndMxday is checked here; each setter
            ' accepts any date or Nothing on its own.
            If (Not _targetEndMxday.HasValue AndAlso Value.HasValue) OrElse (_targetEndMxday.HasValue AndAlso Not _targetEndMxday.Value.Equals(Value)) Then
                _targetEndMxday = Value
                _items = Nothing
                OnPropertyChanged("TargetEndMxday")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for TargetSalesAmount.
    ''' </summary>
    Public Overridable Property TargetSalesAmount() As Nullable(Of Decimal)
        Get
            Return _targetSalesAmount
        End Get
        Set(ByVal Value As Nullable(Of Decimal))
            ' Decimal.Equals compares numeric value and ignores scale, so 1.00 over a stored 1.0
            ' counts as unchanged and the stored scale stays 1.0.
            If (Not _targetSalesAmount.HasValue AndAlso Value.HasValue) OrElse (_targetSalesAmount.HasValue AndAlso Not _targetSalesAmount.Value.Equals(Value)) Then
                _targetSalesAmount = Value
                _items = Nothing
                OnPropertyChanged("TargetSalesAmount")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for TransactionDate.
    ''' </summary>
    Public Overridable Property TransactionDate() As Nullable(Of Date)
        Get
            Return _transactionDate
        End Get
        Set(ByVal Value As Nullable(Of Date))
            If (Not _transactionDate.HasValue AndAlso Value.HasValue) OrElse (_transactionDate.HasValue AndAlso Not _transactionDate.Value.Equals(Value)) Then
                _transactionDate = Value
                _items = Nothing
                OnPropertyChanged("TransactionDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Access method for SalesInjectionStatusId.
    ''' </summary>
    Public Overridable Property SalesInjectionStatusId() As Nullable(Of Long)
        Get
            Return _salesInjectionStatusId
        End Get
        Set(ByVal Value As Nullable(Of Long))
            ' Like the other Nullable setters, this clears _items before raising PropertyChanged,
            ' so a handler that reads Items sees the new id.
            If (Not _salesInjectionStatusId.HasValue AndAlso Value.HasValue) OrElse (_salesInjectionStatusId.HasValue AndAlso Not _salesInjectionStatusId.Value.Equals(Value)) Then
                _salesInjectionStatusId = Value
                _items = Nothing
                OnPropertyChanged("SalesInjectionStatusId")
            End If
        End Set
    End Property

#End Region

#Region "Shared Variables"

    ''' <summary>
    ''' Created on the first read of Empty and then shared by every caller.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As TransactionDataCorrection

#End Region

#Region "Protected/Private Variables"

    ''' <summary>
    ''' Nothing means the cache must be rebuilt; every setter clears it when a value changes.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Methods"

    ''' <summary>
    ''' Used to retrieve properties as a dictionary.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
        Get
            ' Holds thirteen entries in the order PropertyInformation lists them. An empty
            ' Nullable boxes to Nothing, so unset fields appear as Nothing, while set ones hold a
            ' plain Long, Date or Decimal. The same instance is returned until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TransactionSummaryId", _transactionSummaryId)
                _items.Add("CorrectionType", _correctionType)
                _items.Add("ConsumeInventoryItem", _consumeInventoryItem)
                _items.Add("SourceEntityId", _sourceEntityId)
                _items.Add("SourceDate", _sourceDate)
                _items.Add("TargetEntityId", _targetEntityId)
                _items.Add("TargetDate", _targetDate)
                _items.Add("SourceStartMxday", _sourceStartMxday)
                _items.Add("TargetStartMxday", _targetStartMxday)
                _items.Add("TargetEndMxday", _targetEndMxday)
                _items.Add("TargetSalesAmount", _targetSalesAmount)
                _items.Add("TransactionDate", _transactionDate)
                _items.Add("SalesInjectionStatusId", _salesInjectionStatusId)
            End If
            Return _items
        End Get
    End Property


    ''' <summary>
    ''' Empty instance
    ''' </summary>
    Public Shared ReadOnly Property Empty() As TransactionDataCorrection
        Get
            ' The new instance is stored in _empty before the With block runs. Every assignment
            ' below matches the fresh instance's defaults (Nothing for Nullables, 0, False and
            ' Date.MinValue), so no setter fires and _items stays Nothing.
            If _empty Is Nothing Then
                _empty = New TransactionDataCorrection()
                With _empty
                    .TransactionSummaryId = Nothing
                    .CorrectionType = 0
                    .ConsumeInventoryItem = False
                    .SourceEntityId = Nothing
                    .SourceDate = Nothing
                    .TargetEntityId = 0
                    .TargetDate = Nothing
                    .SourceStartMxday = Nothing
                    .TargetStartMxday = Nothing
                    .TargetEndMxday = Nothing
                    .TargetSalesAmount = Nothing
                    .TransactionDate = Nothing
                    .SalesInjectionStatusId = Nothing
                End With
            End If
            Return _empty
        End Get
    End Property

    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim result As New PropertyInfoCollection
        ' Type.GetProperty returns Nothing for a name that matches no public property, so these
        ' thirteen strings must track any rename.
        With GetType(TransactionDataCorrection)
            result.Add(.GetProperty("TransactionSummaryId"))
            result.Add(.GetProperty("CorrectionType"))
            result.Add(.GetProperty("ConsumeInventoryItem"))
            result.Add(.GetProperty("SourceEntityId"))
            result.Add(.GetProperty("SourceDate"))
            result.Add(.GetProperty("TargetEntityId"))
            result.Add(.GetProperty("TargetDate"))
            result.Add(.GetProperty("SourceStartMxday"))
            result.Add(.GetProperty("TargetStartMxday"))
            result.Add(.GetProperty("TargetEndMxday"))
            result.Add(.GetProperty("TargetSalesAmount"))
            result.Add(.GetProperty("TransactionDate"))
            result.Add(.GetProperty("SalesInjectionStatusId"))
        End With
        Return result
    End Function
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        ' The reader gets the same properties in the same order as PropertyInformation.
        Return PropertyInformation()
    End Function

#End Region

End Class

''' <summary>
''' Typed list of corrections that adds a base-typed copy and a data-reader view over its contents.
''' </summary>
<Serializable()> _
Public Class TransactionDataCorrectionList
    Inherits List(Of TransactionDataCorrection)

#Region "Constructors"

    ''' <summary>
    ''' Default Constructor
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Construct using existing collection or expand to use another list type (ie. Casting)
    ''' </summary>
    ''' <param name="collection">Existing collection</param>
    Public Sub New(ByVal collection As IEnumerable(Of TransactionDataCorrection))
        ' Copies the references from collection into the new list; a Nothing collection makes the
        ' List constructor throw ArgumentNullException.
        MyBase.New(collection)
    End Sub

#End Region

#Region "Methods"
    Public Function ToBaseList() As List(Of EntityBase)
        ' The new list holds the same entity references, so adding or removing on either list
        ' leaves the other unchanged, but edits to an entity show through both.
        Return New List(Of EntityBase)(Me.ToArray())
    End Function
    ''' <summary>
    ''' Create reader using the list.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of TransactionDataCorrection)
        ' Passes this list itself and the property set from ReaderPropertyInformation, so the
        ' reader's columns follow PropertyInformation's order.
        Return New MxBusinessObjectDataReader(Of TransactionDataCorrection)(CType(Me, IList(Of TransactionDataCorrection)), TransactionDataCorrection.ReaderPropertyInformation())
    End Function

#End Region

End Class
