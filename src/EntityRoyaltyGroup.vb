' Links an entity to a royalty group and records four amounts: fixed and variable adfund amounts
' and fixed and variable service fee amounts. Records come from values, a reader row, a dictionary
' or a copy; each setter drops the cached Items dictionary so the next read rebuilds it.
' Identifiers default to Int64.MinValue and amounts to Double.MinValue in the reader and
' dictionary constructors and in the shared Empty instance. EntityRoyaltyGroupList reads all rows
' of a reader into records and closes it afterward.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

<Serializable()> Public Class EntityRoyaltyGroup
    Inherits MxBusinessObject

    Private _entityRoyaltyGroupID As Int64
    Public Property EntityRoyaltyGroupID() As Int64
        Get
            Return _entityRoyaltyGroupID
        End Get
        Set(ByVal value As Int64)
            _entityRoyaltyGroupID = value
            _items = Nothing
        End Set
    End Property

    Private _entityID As Int64
    Public Property EntityID() As Int64
        Get
            Return _entityID
        End Get
        Set(ByVal value As Int64)
            _entityID = value
            _items = Nothing
        End Set
    End Property

    Private _royaltyGroupID As Int64
    Public Property RoyaltyGroupID() As Int64
        Get
            Return _royaltyGroupID
        End Get
        Set(ByVal value As Int64)
            _royaltyGroupID = value
            _items = Nothing
        End Set
    End Property

    ''' <summary>
    ''' Amounts are Double, so sums such as fixed plus variable are binary floating point and can
    ''' show rounding, for example 0.1 + 0.2 gives 0.30000000000000004.
    ''' </summary>
    Private _fixedAdfundAmount As Double
    Public Property FixedAdfundAmount() As Double
        Get
            Return _fixedAdfundAmount
        End Get
        Set(ByVal value As Double)
            _fixedAdfundAmount = value
            _items = Nothing
        End Set
    End Property

    Private _fixedServiceFeeAmount As Double
    Public Property FixedServiceFeeAmount() As Double
        Get
            Return _fixedServiceFeeAmount
        End Get
        Set(ByVal value As Double)
            _fixedServiceFeeAmount = value
            _items = Nothing
        End Set
    End Property

    Private _variableAdfundAmount As Double
    Public Property VariableAdfundAmount() As Double
        Get
            Return _variableAdfundAmount
        End Get
        Set(ByVal value As Double)
            _variableAdfundAmount = value
            _items = Nothing
        End Set
    End Property

    Private _variableServiceFeeAmount As Double
    Public Property VariableServiceFeeAmount() As Double
        Get
            Return _variableServiceFeeAmount
        End Get
        Set(ByVal value As Double)
            _variableServiceFeeAmount = value
            _items = Nothing
        End Set
    End Property

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Arguments go straight into the fields without the setters; _items is already Nothing on a
    ''' new object, so there is nothing to clear.
    ''' </summary>
    Public Sub New(entityRoyaltyGroupID As Int64, entityID As Int64, royaltyGroupID As Int64, fixedAdfundAmount As Double, fixedServiceFeeAmount As Double, variableAdfundAmount As Double, variableServiceFeeAmount As Double)
        _entityRoyaltyGroupID = entityRoyaltyGroupID
        _entityID = entityID
        _royaltyGroupID = royaltyGroupID
        _fixedAdfundAmount = fixedAdfundAmount
        _fixedServiceFeeAmount = fixedServiceFeeAmount
        _variableAdfundAmount = variableAdfundAmount
        _variableServiceFeeAmount = variableServiceFeeAmount
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        _entityRoyaltyGroupID = MxDataUtility.TryGetValueFromReader(reader, "EntityRoyaltyGroupID", Int64.MinValue)
        _entityID = MxDataUtility.TryGetValueFromReader(reader, "EntityID", Int64.MinValue)
        _royaltyGroupID = MxDataUtility.TryGetValueFromReader(reader, "RoyaltyGroupID", Int64.MinValue)
        ' Double.MinValue is the most negative finite Double, about -1.797E+308, not the smallest
        ' positive value; adding two such defaults overflows to Double.NegativeInfinity.
        _fixedAdfundAmount = MxDataUtility.TryGetValueFromReader(reader, "FixedAdfundAmount", Double.MinValue)
        _fixedServiceFeeAmount = MxDataUtility.TryGetValueFromReader(reader, "FixedServiceFeeAmount", Double.MinValue)
        _variableAdfundAmount = MxDataUtility.TryGetValueFromReader(reader, "VariableAdfundAmount", Double.MinValue)
        _variableServiceFeeAmount = MxDataUtility.TryGetValueFromReader(reader, "VariableServiceFeeAmount", Double.MinValue)
        If closeAfterRead Then reader.Close()
    End Sub

    Sub New(ByVal dictionary As IDictionary)
        ' This record has no text fields, so every default here is a numeric MinValue, the same as
        ' in the reader constructor.
        _entityRoyaltyGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityRoyaltyGroupID", Int64.MinValue)
        _entityID = MxDataUtility.TryGetValueFromDictionary(dictionary, "EntityID", Int64.MinValue)
        _royaltyGroupID = MxDataUtility.TryGetValueFromDictionary(dictionary, "RoyaltyGroupID", Int64.MinValue)
        _fixedAdfundAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "FixedAdfundAmount", Double.MinValue)
        _fixedServiceFeeAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "FixedServiceFeeAmount", Double.MinValue)
        _variableAdfundAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "VariableAdfundAmount", Double.MinValue)
        _variableServiceFeeAmount = MxDataUtility.TryGetValueFromDictionary(dictionary, "VariableServiceFeeAmount", Double.MinValue)
    End Sub

    Public Sub New(ByVal source As EntityRoyaltyGroup)
        ' Every field is a value type, so these assignments copy values outright; changing the
        ' copy never touches the source.
        Me.EntityRoyaltyGroupID = source.EntityRoyaltyGroupID
        Me.EntityID = source.EntityID
        Me.RoyaltyGroupID = source.RoyaltyGroupID
        Me.FixedAdfundAmount = source.FixedAdfundAmount
        Me.FixedServiceFeeAmount = source.FixedServiceFeeAmount
        Me.VariableAdfundAmount = source.VariableAdfundAmount
        Me.VariableServiceFeeAmount = source.VariableServiceFeeAmount
    End Sub

    Private _items As Dictionary(Of String, Object)
    <XmlIgnore()> Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Seven keys are added in field order; each Double or Int64 is boxed when stored, so
            ' the dictionary holds the values as they were when it was built, and a setter must
            ' clear it for new values to show.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)

                _items.Add("EntityRoyaltyGroupID", _entityRoyaltyGroupID)
                _items.Add("EntityID", _entityID)
                _items.Add("RoyaltyGroupID", _royaltyGroupID)
                _items.Add("FixedAdfundAmount", _fixedAdfundAmount)
                _items.Add("FixedServiceFeeAmount", _fixedServiceFeeAmount)
                _items.Add("VariableAdfundAmount", _variableAdfundAmount)
                _items.Add("VariableServiceFeeAmount", _variableServiceFeeAmount)
            End If

            Return _items
        End Get
    End Property

    Private Shared _empty As EntityRoyaltyGroup
    Public Shared ReadOnly Property Empty() As EntityRoyaltyGroup
        Get
            ' Assigning through the setters clears _items on each line; because the instance is
            ' shared by every caller of Empty, any property later set on it is seen by them all.
            If _empty Is Nothing Then
                Dim emptyInstance As New EntityRoyaltyGroup
                With emptyInstance
                    .EntityRoyaltyGroupID = Int64.MinValue
                    .EntityID = Int64.MinValue
                    .RoyaltyGroupID = Int64.MinValue
                    .FixedAdfundAmount = Double.MinValue
                    .FixedServiceFeeAmount = Double.MinValue
                    .VariableAdfundAmount = Double.MinValue
                    .VariableServiceFeeAmount = Double.MinValue
                End With
                _empty = emptyInstance
            End If

            Return _empty
        End Get
    End Property


End Class

<Serializable()> Public Class EntityRoyaltyGroupList
    Inherits List(Of EntityRoyaltyGroup)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        ' Each row becomes a record with closeAfterRead False, because the record constructor
        ' would otherwise close the reader after the first row and end further reading.
        Do While reader.Read()
            MyBase.Add(New EntityRoyaltyGroup(reader, False))
        Loop

        ' Runs after the last row, so an empty result set still leaves the reader closed.
        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub


    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        ' Returns a new list of the same record objects viewed as MxBusinessObject; adding to or
        ' removing from it leaves this list unchanged.
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

End Class
