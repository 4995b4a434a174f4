' Holds three text values and four counts describing a loyalty scheme level's monthly rewards, and
' can be filled from individual values, a DataRow, an IDataReader, an IDictionary or another
' instance. A property setter stores a value and raises OnPropertyChanged only when the value
' actually differs. Each such change also discards the cached name-to-value dictionary that Items
' rebuilds on its next read. PropertyInformation lists the seven properties in the same order as
' the Items keys, and the list class uses that list to expose a collection through
' MxBusinessObjectDataReader. LoyaltyMonthlyBenefitSchemeList builds one instance per reader row
' or table row, keeping the reader open until every row has been read.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Loyalty
''' <summary>
''' Loyalty monthly benefit scheme
''' </summary>
<Serializable()> _
Public Class LoyaltyMonthlyBenefitScheme
    Inherits EntityBase

    ''' <summary>
    ''' Lazily built snapshot of property names and values returned by Items; every setter that
    ''' really changes a value sets it back to Nothing, so the next Items read rebuilds it from the
    ''' current fields.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Default constructor
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initialize by passing all properties
    ''' </summary>
    Public Sub New( _
            ByVal schemeLevel As String, _
            ByVal rewardTop As String, _
            ByVal reward As String, _
            ByVal couponsToBeRedeemed As Long, _
            ByVal rewardsEarned As Long, _
            ByVal rewardsExpired As Long, _
            ByVal rewardsRedeemed As Long)

        ' Fields are assigned directly rather than through the properties, so no OnPropertyChanged
        ' is raised while the object is being built.
        _schemeLevel = schemeLevel
        _rewardTop = rewardTop
        _reward = reward
        _couponsToBeRedeemed = couponsToBeRedeemed
        _rewardsEarned = rewardsEarned
        _rewardsExpired = rewardsExpired
        _rewardsRedeemed = rewardsRedeemed
    End Sub

    ''' <summary>
    ''' Read property values from a data row
    ''' </summary>
    ''' <remarks>The data row must contain columns for all properties (column naming convention must be ColumnName=PropertyName)</remarks>
    Public Sub New(ByVal row As DataRow)
        ' The third argument passed here is Nothing for the text values and Long.MinValue for the
        ' counts; the dictionary constructor passes String.Empty for text instead, so these two
        ' sources are not given the same text fallback.
        _schemeLevel = DataHelper.TryGetValueFromRow(Of String)(row, "SchemeLevel", Nothing)

        _rewardTop = DataHelper.TryGetValueFromRow(Of String)(row, "RewardTop", Nothing)

        _reward = DataHelper.TryGetValueFromRow(Of String)(row, "Reward", Nothing)

        _couponsToBeRedeemed = DataHelper.TryGetValueFromRow(Of Long)(row, "CouponsToBeRedeemed", Long.MinValue)

        _rewardsEarned = DataHelper.TryGetValueFromRow(Of Long)(row, "RewardsEarned", Long.MinValue)

        _rewardsExpired = DataHelper.TryGetValueFromRow(Of Long)(row, "RewardsExpired", Long.MinValue)

        _rewardsRedeemed = DataHelper.TryGetValueFromRow(Of Long)(row, "RewardsRedeemed", Long.MinValue)
    End Sub

    ''' <summary>
    ''' Read property values from a data reader
    ''' </summary>
    ''' <remarks>The data reader must contain columns for all properties (column naming convention must be ColumnName=PropertyName)</remarks>
    Public Sub New(ByVal reader As IDataReader)
        ' Closes the reader after taking values from its current row; code reading several rows
        ' must use the overload with closeAfterRead set to False.
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Read property values from a data reader
    ''' </summary>
    ''' <remarks>The data reader must contain columns for all properties (column naming convention must be ColumnName=PropertyName)</remarks>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Takes values from whatever row the reader is already positioned on; Read is not called
        ' here, so the caller must have advanced the reader first.
        _schemeLevel = DataHelper.TryGetValueFromReader(Of String)(reader, "SchemeLevel", Nothing)

        _rewardTop = DataHelper.TryGetValueFromReader(Of String)(reader, "RewardTop", Nothing)

        _reward = DataHelper.TryGetValueFromReader(Of String)(reader, "Reward", Nothing)

        _couponsToBeRedeemed = DataHelper.TryGetValueFromReader(Of Long)(reader, "CouponsToBeRedeemed", Long.MinValue)

        _rewardsEarned = DataHelper.TryGetValueFromReader(Of Long)(reader, "RewardsEarned", Long.MinValue)

        _rewardsExpired = DataHelper.TryGetValueFromReader(Of Long)(reader, "RewardsExpired", Long.MinValue)

        _rewardsRedeemed = DataHelper.TryGetValueFromReader(Of Long)(reader, "RewardsRedeemed", Long.MinValue)
        ' Closing happens only after all seven values are read; LoyaltyMonthlyBenefitSchemeList
        ' passes False so its loop can keep reading further rows.
        If closeAfterRead Then reader.Close()
    End Sub

    ''' <summary>
    ''' Read property values from a dictionary
    ''' </summary>
    ''' <remarks>The dictionary must contain keys for all properties (key naming convention must be PropertyName)</remarks>
    Public Sub New(ByVal dictionary As System.Collections.IDictionary)
        ' Uses String.Empty as the text fallback, which matches the text values used by Empty.
        _schemeLevel = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "SchemeLevel", String.Empty)
        _rewardTop = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "RewardTop", String.Empty)
        _reward = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Reward", String.Empty)
        _couponsToBeRedeemed = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "CouponsToBeRedeemed", Long.MinValue)
        _rewardsEarned = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsEarned", Long.MinValue)
        _rewardsExpired = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsExpired", Long.MinValue)
        _rewardsRedeemed = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "RewardsRedeemed", Long.MinValue)
    End Sub


    ''' <summary>
    ''' Copies through the public properties, so each value that differs from the new instance's
    ''' starting value (Nothing or 0) raises OnPropertyChanged; a source count of 0 raises nothing,
    ''' because 0 equals the starting value.
    ''' </summary>
    Public Sub New(ByVal source As LoyaltyMonthlyBenefitScheme)
        SchemeLevel = source.SchemeLevel
        RewardTop = source.RewardTop
        Reward = source.Reward
        CouponsToBeRedeemed = source.CouponsToBeRedeemed
        RewardsEarned = source.RewardsEarned
        RewardsExpired = source.RewardsExpired
        RewardsRedeemed = source.RewardsRedeemed
    End Sub

    ''' <summary>
    ''' Hidden from the debugger's variable view, so the value shows only through the SchemeLevel
    ''' property.
    ''' </summary>
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _schemeLevel As String
    ''' <summary>
    ''' LevelDescription
    ''' </summary>
    Public Overridable Property SchemeLevel() As String
        Get
            Return _schemeLevel
        End Get
        Set(ByVal Value As String)
            ' AndAlso binds tighter than OrElse, so the three clauses cover Nothing to a value, a
            ' value to a different value, and a value to Nothing; the first clause short-circuits,
            ' so Equals is never called on a Nothing field. Setting "A" over "A", or Nothing over
            ' Nothing, leaves everything unchanged.
            If _schemeLevel Is Nothing AndAlso Value IsNot Nothing OrElse _
                (Value IsNot Nothing AndAlso Not _schemeLevel.Equals(Value)) OrElse _
                Value Is Nothing AndAlso _schemeLevel IsNot Nothing Then
                _schemeLevel = Value
                ' Clears the Items cache before notifying, so a handler that reads Items sees the
                ' new value.
                _items = Nothing
                OnPropertyChanged("SchemeLevel")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardTop As String
    ''' <summary>
    ''' LevelDescriptionThe reward
    ''' </summary>
    Public Overridable Property RewardTop() As String
        Get
            Return _rewardTop
        End Get
        Set(ByVal Value As String)
            ' Uses the same three-way change test as SchemeLevel: only a real change stores the
            ' value, resets the Items cache and raises the event.
            If _rewardTop Is Nothing AndAlso Value IsNot Nothing OrElse _
                (Value IsNot Nothing AndAlso Not _rewardTop.Equals(Value)) OrElse _
                Value Is Nothing AndAlso _rewardTop IsNot Nothing Then
                _rewardTop = Value
                _items = Nothing
                OnPropertyChanged("RewardTop")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _reward As String
    ''' <summary>
    ''' LevelDescription The doubled if discount is collected during Next Bill
    ''' </summary>
    Public Overridable Property Reward() As String
        Get
            Return _reward
        End Get
        Set(ByVal Value As String)
            ' Uses the same change test as the other text properties, so repeating the current
            ' value raises no event.
            If _reward Is Nothing AndAlso Value IsNot Nothing OrElse _
                (Value IsNot Nothing AndAlso Not _reward.Equals(Value)) OrElse _
                Value Is Nothing AndAlso _reward IsNot Nothing Then
                _reward = Value
                _items = Nothing
                OnPropertyChanged("Reward")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _couponsToBeRedeemed As Long
    ''' <summary>
    ''' LevelDescription Coupons to be redeemed to receive reward
    ''' </summary>
    Public Overridable Property CouponsToBeRedeemed() As Long
        Get
            Return _couponsToBeRedeemed
        End Get
        Set(ByVal Value As Long)
            ' CObj boxes the Long and a boxed value is never Nothing, so the first and third
            ' clauses are always False and the decision rests on Equals: setting 5 over 5 does
            ' nothing, while 7 over 5 stores the value, clears the cache and notifies.
            If CObj(_couponsToBeRedeemed) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                (CObj(Value) IsNot Nothing AndAlso Not _couponsToBeRedeemed.Equals(Value)) OrElse _
                CObj(Value) Is Nothing AndAlso CObj(_couponsToBeRedeemed) IsNot Nothing Then
                _couponsToBeRedeemed = Value
                _items = Nothing
                OnPropertyChanged("CouponsToBeRedeemed")
            End If
        End Set
    End Property


    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsEarned As Long
    ''' <summary>
    ''' LevelDescriptionNumber of rewads earned
    ''' </summary>
    Public Overridable Property RewardsEarned() As Long
        Get
            Return _rewardsEarned
        End Get
        Set(ByVal Value As Long)
            ' Uses the same boxed test as CouponsToBeRedeemed, so only Equals decides whether the
            ' count changed.
            If CObj(_rewardsEarned) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                (CObj(Value) IsNot Nothing AndAlso Not _rewardsEarned.Equals(Value)) OrElse _
                CObj(Value) Is Nothing AndAlso CObj(_rewardsEarned) IsNot Nothing Then
                _rewardsEarned = Value
                _items = Nothing
                OnPropertyChanged("RewardsEarned")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsExpired As Long
    ''' <summary>
    ''' LevelDescriptionRewards expired 
    ''' </summary>
    Public Overridable Property RewardsExpired() As Long
        Get
            Return _rewardsExpired
        End Get
        Set(ByVal Value As Long)
            ' Uses the same boxed test as CouponsToBeRedeemed; an equal count raises no event.
            If CObj(_rewardsExpired) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                (CObj(Value) IsNot Nothing AndAlso Not _rewardsExpired.Equals(Value)) OrElse _
                CObj(Value) Is Nothing AndAlso CObj(_rewardsExpired) IsNot Nothing Then
                _rewardsExpired = Value
                _items = Nothing
                OnPropertyChanged("RewardsExpired")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _rewardsRedeemed As Long
    ''' <summary>
    ''' LevelDescriptionRewards redeemed
    ''' </summary>
    Public Overridable Property RewardsRedeemed() As Long
        Get
            Return _rewardsRedeemed
        End Get
        Set(ByVal Value As Long)
            ' Uses the same boxed test as CouponsToBeRedeemed; an equal count raises no event.
            If CObj(_rewardsRedeemed) Is Nothing AndAlso CObj(Value) IsNot Nothing OrElse _
                (CObj(Value) IsNot Nothing AndAlso Not _rewardsRedeemed.Equals(Value)) OrElse _
                CObj(Value) Is Nothing AndAlso CObj(_rewardsRedeemed) IsNot Nothing Then
                _rewardsRedeemed = Value
                _items = Nothing
                OnPropertyChanged("RewardsRedeemed")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Kept out of XML serialization because it only mirrors the seven properties.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Built once after each change. The key order matches PropertyInformation, and the
            ' counts are boxed at build time, so the dictionary holds the values as they were when
            ' it was built until a setter clears it.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)()
                _items.Add("SchemeLevel", _schemeLevel)
                _items.Add("RewardTop", _rewardTop)
                _items.Add("Reward", _reward)
                _items.Add("CouponsToBeRedeemed", _couponsToBeRedeemed)
                _items.Add("RewardsEarned", _rewardsEarned)
                _items.Add("RewardsExpired", _rewardsExpired)
                _items.Add("RewardsRedeemed", _rewardsRedeemed)
            End If
            Return _items
        End Get
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyMonthlyBenefitScheme
    Public Shared ReadOnly Property [Empty]() As LoyaltyMonthlyBenefitScheme
        Get
            ' Created on first use and reused afterwards, so every caller gets the same instance
            ' and any change made through it is seen by later callers.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltyMonthlyBenefitScheme()

                With emptyInstance
                    ' Assigned through the setters, which raise OnPropertyChanged on this new
                    ' instance because Nothing to String.Empty and 0 to Long.MinValue both count
                    ' as changes.
                    .SchemeLevel = String.Empty
                    .RewardTop = String.Empty
                    .Reward = String.Empty
                    .CouponsToBeRedeemed = Long.MinValue
                    .RewardsEarned = Long.MinValue
                    .RewardsExpired = Long.MinValue
                    .RewardsRedeemed = Long.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on each call, listing the seven properties in the same order as the
    ''' Items keys; Shadows hides any base member of the same name instead of overriding it.
    ''' </summary>
    Public Shared Shadows Function PropertyInformation() As PropertyInfoCollection
        Dim _propertyInfo As New PropertyInfoCollection()
        With GetType(LoyaltyMonthlyBenefitScheme)
            _propertyInfo.Add(.GetProperty("SchemeLevel"))
            _propertyInfo.Add(.GetProperty("RewardTop"))
            _propertyInfo.Add(.GetProperty("Reward"))
            _propertyInfo.Add(.GetProperty("CouponsToBeRedeemed"))
            _propertyInfo.Add(.GetProperty("RewardsEarned"))
            _propertyInfo.Add(.GetProperty("RewardsExpired"))
            _propertyInfo.Add(.GetProperty("RewardsRedeemed"))
        End With
        Return _propertyInfo
    End Function

    ''' <summary>
    ''' Returns the same list as PropertyInformation, so the columns given to CreateReader follow
    ''' that order.
    ''' </summary>
    Public Shared Shadows Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

End Class

''' <summary>
''' A generic subclass of List(Of LoyaltyMonthlyBenefitScheme)
''' </summary>
<Serializable()> _
Public Class LoyaltyMonthlyBenefitSchemeList
    Inherits List(Of LoyaltyMonthlyBenefitScheme)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each item is read with closeAfterRead set to False so the reader stays open between rows;
    ''' one instance is added per row until Read returns False.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read()
                MyBase.Add(New LoyaltyMonthlyBenefitScheme(reader, False))
            End While
        Finally
            ' Runs even if loading a row throws; the IsClosed check avoids closing a reader that
            ' is already closed.
            If reader.IsClosed = False AndAlso closeAfterRead Then reader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Adds one instance per row in table order; an empty table gives an empty list.
    ''' </summary>
    Public Sub New(ByVal table As DataTable)
        For Each row As DataRow In table.Rows
            MyBase.Add(New LoyaltyMonthlyBenefitScheme(row))
        Next
    End Sub

    Public Function ToBaseList() As List(Of EntityBase)
        ' ToArray takes a snapshot, so later changes to this list do not affect the returned list,
        ' although both hold the same item objects; array covariance lets the typed array fill a
        ' List(Of EntityBase).
        Return New List(Of EntityBase)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of LoyaltyMonthlyBenefitScheme)
        ' The property list passed here fixes which seven properties, in Items order, the reader
        ' is given for each item.
        Return New MxBusinessObjectDataReader(Of LoyaltyMonthlyBenefitScheme)(Me, LoyaltyMonthlyBenefitScheme.ReaderPropertyInformation())
    End Function

    Public Function Copy() As LoyaltyMonthlyBenefitSchemeList
        ' Each element is rebuilt through the copy constructor, so setting a property on a copy
        ' leaves the original item unchanged; the copies raise OnPropertyChanged during
        ' construction, as noted on that constructor.
        Dim aCopy As LoyaltyMonthlyBenefitSchemeList = New LoyaltyMonthlyBenefitSchemeList()

        For Each item As LoyaltyMonthlyBenefitScheme In Me
            aCopy.Add(New LoyaltyMonthlyBenefitScheme(item))
        Next

        Return aCopy
    End Function

End Class
End Namespace
