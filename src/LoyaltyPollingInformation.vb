' Carries loyalty data for one card: card number, benefit number, the kind of loyalty action and
' how it is processed. Setters compare before storing, clear the cached Items snapshot and raise
' PropertyChanged, and Items rebuilds lazily on the next read. Empty is one shared instance built
' on first use. PropertyInformation lists the four properties by reflection. Only explicit
' arguments or an IDictionary fill an instance.
Option Strict On

Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Security.Permissions
Imports System.ComponentModel

<Serializable()> _
Public Class LoyaltyPollingInformation
    Inherits EntityBase

#Region " Enumerations "

    Public Enum LoyaltyActionType
        ''' <summary>
        ''' Activation = 0, Redemption = 1, Points = 2. Activation is also the field's type default,
        ''' so a new object reads as Activation until set.
        ''' </summary>
        Activation
        Redemption
        Points
    End Enum

    Public Enum LoyaltyProcessingType
        ''' <summary>
        ''' NotUsed is pinned to -1, so Offline takes 0, Online 1 and Unknown 2. Offline is
        ''' therefore the field default, the dictionary fallback and Empty's value.
        ''' </summary>
        NotUsed = -1
        Offline
        Online
        Unknown
    End Enum

#End Region

#Region " Fields "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _cardNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _benefitNumber As String
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _actionType As LoyaltyActionType
    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private _processingType As LoyaltyProcessingType

#End Region

#Region " Properties "

    Public Overridable Property CardNumber() As String
        Get
            Return _cardNumber
        End Get
        Set(ByVal value As String)
            ' Null-aware, ordinal comparison in which Equals is reached only when the stored
            ' number is non-null. A switch between Nothing and String.Empty counts as a change and
            ' raises CardNumber.
            If (_cardNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _cardNumber.Equals(value)) OrElse (value Is Nothing AndAlso _cardNumber IsNot Nothing) Then
                _cardNumber = value
                _items = Nothing
                OnPropertyChanged("CardNumber")
            End If
        End Set
    End Property

    Public Overridable Property BenefitNumber() As String
        Get
            Return _benefitNumber
        End Get
        Set(ByVal value As String)
            If (_benefitNumber Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _benefitNumber.Equals(value)) OrElse (value Is Nothing AndAlso _benefitNumber IsNot Nothing) Then
                _benefitNumber = value
                _items = Nothing
                OnPropertyChanged("BenefitNumber")
            End If
        End Set
    End Property

    Public Overridable Property ActionType() As LoyaltyActionType
        Get
            Return _actionType
        End Get
        Set(ByVal value As LoyaltyActionType)
            ' Enum Equals compares the underlying values, so reassigning the same action raises
            ' nothing.
            If Not _actionType.Equals(value) Then
                _actionType = value
                _items = Nothing
                OnPropertyChanged("ActionType")
            End If
        End Set
    End Property

    Public Overridable Property ProcessingType() As LoyaltyProcessingType
        Get
            Return _processingType
        End Get
        Set(ByVal value As LoyaltyProcessingType)
            If Not _processingType.Equals(value) Then
                _processingType = value
                _items = Nothing
                OnPropertyChanged("ProcessingType")
            End If
        End Set
    End Property

#End Region

#Region " Constructors "

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Assigns fields directly without raising PropertyChanged. Items is not built yet, so nothing
    ''' goes stale.
    ''' </summary>
    Public Sub New(ByVal cardNumber As String, ByVal benefitNumber As String, ByVal actionType As LoyaltyActionType, ByVal processingType As LoyaltyProcessingType)
        _cardNumber = cardNumber
        _benefitNumber = benefitNumber
        _actionType = actionType
        _processingType = processingType
    End Sub

    ''' <summary>
    ''' Missing keys fall back to String.Empty, Activation and Offline, the same values Empty holds.
    ''' </summary>
    Public Sub New(ByVal dictionary As IDictionary)
        _cardNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "CardNumber", String.Empty)
        _benefitNumber = MxDataUtility.TryGetValueFromDictionary(Of String)(dictionary, "BenefitNumber", String.Empty)
        _actionType = MxDataUtility.TryGetValueFromDictionary(Of LoyaltyActionType)(dictionary, "ActionType", LoyaltyActionType.Activation)
        _processingType = MxDataUtility.TryGetValueFromDictionary(Of LoyaltyProcessingType)(dictionary, "ProcessingType", LoyaltyProcessingType.Offline)
    End Sub

#End Region

#Region " Items "

    ''' <summary>
    ''' Cached name/value snapshot, cleared by every setter and rebuilt on the next read of Items.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)

    ''' <summary>
    ''' Allow to access class properties trough a dictionary ( name/value pair )
    ''' </summary>
    ''' <value>The items.</value>
    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("CardNumber", _cardNumber)
                _items.Add("BenefitNumber", _benefitNumber)
                ' Enum fields go in boxed as their enum types, not as plain numbers.
                _items.Add("ActionType", _actionType)
                _items.Add("ProcessingType", _processingType)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region " Special Empty Object "

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As LoyaltyPollingInformation

    Public Shared ReadOnly Property Empty() As LoyaltyPollingInformation
        Get
            ' Created once and shared by every caller. Only CardNumber and BenefitNumber raise
            ' PropertyChanged while it is filled, since the two enum values equal a fresh
            ' instance's defaults.
            If _empty Is Nothing Then
                Dim emptyInstance As New LoyaltyPollingInformation()
                With emptyInstance
                    .CardNumber = String.Empty
                    .BenefitNumber = String.Empty
                    .ActionType = LoyaltyActionType.Activation
                    .ProcessingType = LoyaltyProcessingType.Offline
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region

#Region " Property Information "

    ''' <summary>
    ''' Builds a new collection on each call, in Items order. Property names are strings, so a
    ''' rename must be mirrored here and in Items.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim properties As New PropertyInfoCollection
        Dim type As Type = GetType(LoyaltyPollingInformation)
        properties.Add(type.GetProperty("CardNumber"))
        properties.Add(type.GetProperty("BenefitNumber"))
        properties.Add(type.GetProperty("ActionType"))
        properties.Add(type.GetProperty("ProcessingType"))
        Return properties
    End Function

#End Region

#Region " Reader Property Information "

    ''' <summary>
    ''' Returns the same four properties as PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function

#End Region

End Class
