' Rule group that holds one SOSThresholdSettingCollection. The collection can be set directly,
' taken from an IDictionary under the key "SOSThresholdSettings", or copied from another group.
' The setter swaps the collection only when nullness differs or the collection type's Equals
' reports a difference, then clears the cached Items dictionary and calls OnPropertyChanged. Empty
' is one shared instance whose collection is Nothing, and PropertyInformation lists this single
' property.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports Brinofen.Common.Data.DataHelper
Namespace Sales
    <Serializable()> _
    Public Class SOSThresholdRuleGroup
        Inherits RuleGroupBase

#Region "Properties"
        Private _sOSThresholdSettings As SOSThresholdSettingCollection
        Public Overridable Property SOSThresholdSettings() As SOSThresholdSettingCollection
            Get
                Return _sOSThresholdSettings
            End Get
            Set(ByVal Value As SOSThresholdSettingCollection)
                ' Null-safe three-clause test, so Equals is never called on Nothing. Whether two
                ' non-null collections count as the same is decided by the collection type's own
                ' Equals.
                If (_sOSThresholdSettings Is Nothing AndAlso Not Value Is Nothing) OrElse (Not Value Is Nothing AndAlso Not _sOSThresholdSettings.Equals(Value)) OrElse (Value Is Nothing AndAlso Not _sOSThresholdSettings Is Nothing) Then
                    _sOSThresholdSettings = Value
                    _items = Nothing
                    OnPropertyChanged("SOSThresholdSettings")
                End If
            End Set
        End Property
#End Region

#Region "Constructors"
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Stores the given collection reference directly, without raising OnPropertyChanged.
        ''' </summary>
        Public Sub New(ByVal sOSThresholdSettings As SOSThresholdSettingCollection)
            MyBase.New()
            _sOSThresholdSettings = sOSThresholdSettings
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()
            _sOSThresholdSettings = TryGetValueFromDictionary(Of SOSThresholdSettingCollection)(dictionary, "SOSThresholdSettings", Nothing)
        End Sub

        ''' <summary>
        ''' Shares the source's collection reference rather than copying it, so changes to that
        ''' collection show in both groups. Going through the setter means a non-Nothing source
        ''' collection also calls OnPropertyChanged on the new group. A Nothing source throws
        ''' NullReferenceException.
        ''' </summary>
        Public Sub New(ByVal source As SOSThresholdRuleGroup)
            MyBase.New()
            Me.SOSThresholdSettings = source.SOSThresholdSettings
        End Sub

#End Region

        Private _items As Dictionary(Of String, Object)
        <XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' The single entry holds the collection reference itself, so edits inside the
                ' collection are visible without a rebuild. Only replacing the collection through
                ' the setter clears the cache.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("SOSThresholdSettings", _sOSThresholdSettings)

                End If
                Return _items
            End Get
        End Property


#Region "Empty instance"
        Private Shared _empty As SOSThresholdRuleGroup
        Public Shared ReadOnly Property Empty() As SOSThresholdRuleGroup
            Get
                If _empty Is Nothing Then
                    _empty = New SOSThresholdRuleGroup
                    ' The field is already Nothing on a new instance, so this setter call finds no
                    ' change and raises nothing.
                    _empty.SOSThresholdSettings = Nothing

                End If

                Return _empty

            End Get
        End Property
#End Region

#Region "Property information"
        ''' <summary>
        ''' New collection on every call, holding the one property. If the property is renamed
        ''' without updating the string, GetProperty returns Nothing.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCol As New PropertyInfoCollection()
            With GetType(SOSThresholdRuleGroup)
                infoCol.Add(.GetProperty("SOSThresholdSettings"))

            End With
            Return infoCol
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
#End Region

    End Class
End Namespace
