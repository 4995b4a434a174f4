' Describes a vendor by integer ID and name, built from explicit values, from a dictionary keyed
' VendorId and VendorName, or left empty. Setters store only changed values, clear the cached
' Items map and raise OnPropertyChanged; Empty supplies a shared sentinel, and PropertyInformation
' lists the two properties in order for readers built over SafetyStockExportVendorRuleList.
Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports System.Reflection
Imports RENVATEC.Utilities

Namespace ExportAndImports

#Region " SafetyStockExportVendorRule Class "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SafetyStockExportVendorRule domain class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    Public Class SafetyStockExportVendorRule
        Inherits EntityBase

#Region " Constructors "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates an empty SafetyStockExportVendorRule object.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New()
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates an initialized SafetyStockExportVendorRule object.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal vendorId As Integer, ByVal vendorName As String)
            ' Direct field writes raise no change events, and the cache is still Nothing here, so
            ' it needs no reset.
            _vendorId = vendorId
            _vendorName = vendorName
        End Sub

        Public Sub New(ByVal dictionary As IDictionary)
            ' The fallbacks Integer.MinValue and String.Empty are the same values Empty assigns.
            _vendorId = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorId", Integer.MinValue)
            _vendorName = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "VendorName", String.Empty)
        End Sub

#End Region

#Region " Properties "

        Private _vendorId As Integer
        Public Overridable Property VendorId() As Integer
            Get
                Return _vendorId
            End Get
            Set(ByVal value As Integer)
                ' The Integer is boxed, and a boxed value is never Nothing, so only the Equals
                ' test decides; assigning the current ID again does nothing.
                If (CObj(_vendorId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse _
                   ((CObj(value) IsNot Nothing AndAlso Not _vendorId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_vendorId) IsNot Nothing)) Then
                    _vendorId = value
                    m_items = Nothing
                    OnPropertyChanged("VendorId")
                End If
            End Set
        End Property

        Private _vendorName As String
        Public Overridable Property VendorName() As String
            Get
                Return _vendorName
            End Get
            Set(ByVal value As String)
                ' For the string the Nothing checks matter: Nothing to "abc" or "abc" to Nothing
                ' counts as a change, Nothing to Nothing does not, and because String.Equals is
                ' ordinal and case-sensitive, "abc" to "ABC" is also a change.
                If (_vendorName Is Nothing AndAlso value IsNot Nothing) OrElse _
                   ((value IsNot Nothing AndAlso Not _vendorName.Equals(value)) OrElse (value Is Nothing AndAlso _vendorName IsNot Nothing)) Then
                    _vendorName = value
                    m_items = Nothing
                    OnPropertyChanged("VendorName")
                End If
            End Set
        End Property

#End Region

#Region " Conversion Methods "

        Private m_items As Dictionary(Of String, Object)

        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built on first read and reused until a setter clears it; values are taken from
                ' the fields at build time, and edits to the returned map are not written back.
                If (m_items Is Nothing) Then
                    m_items = New Dictionary(Of String, Object)()
                    m_items.Add("VendorId", _vendorId)
                    m_items.Add("VendorName", _vendorName)
                End If
                Return m_items
            End Get
        End Property

        Private Shared m_empty As SafetyStockExportVendorRule
        Public Shared ReadOnly Property Empty() As SafetyStockExportVendorRule
            Get
                ' Created once and then shared, so every caller gets the same instance; setting
                ' VendorId moves it from 0 to Integer.MinValue with an event, and VendorName goes
                ' from Nothing to String.Empty, which also counts as a change.
                If (m_empty Is Nothing) Then
                    Dim emptyInstance As New SafetyStockExportVendorRule()
                    With emptyInstance
                        .VendorId = Integer.MinValue
                        .VendorName = String.Empty
                    End With
                    m_empty = emptyInstance
                End If
                Return m_empty
            End Get
        End Property

#End Region

#Region " Property Information "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' PropertyInformation
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim pic As New PropertyInfoCollection()
            Dim type As Type = GetType(SafetyStockExportVendorRule)
            ' Reflection lookups by name return Nothing for a renamed property, so these strings
            ' must track the property names.
            pic.Add(type.GetProperty("VendorId"))
            pic.Add(type.GetProperty("VendorName"))
            Return pic
        End Function

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' ReaderPropertyInformation
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return SafetyStockExportVendorRule.PropertyInformation()
        End Function

#End Region

    End Class

#End Region

End Namespace
