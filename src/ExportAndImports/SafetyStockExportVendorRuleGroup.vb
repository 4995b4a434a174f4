' Pairs a list type for SafetyStockExportVendorRule items with a rule group that owns one such
' list as its only property. The list adds conversion to an EntityBase list and a reader over each
' rule's VendorId and VendorName. The group fills its list from explicit input, from a single
' reader column or dictionary entry holding the whole list, or starts it empty. The group's setter
' stores only a different list, clears the cached Items map and raises OnPropertyChanged, and
' Empty returns one shared group holding an empty list.
Imports System
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Exceptions
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports RENVATEC.Utilities
Imports Brinofen.Common.Associations
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Namespace ExportAndImports

#Region "Interfaces"
#End Region

#Region "SafetyStockExportVendorRuleList Class"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Collection class for SafetyStockExportVendorRule objects.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    Public Class SafetyStockExportVendorRuleList
        Inherits List(Of SafetyStockExportVendorRule)

#Region " Public Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of SafetyStockExportVendorRule))
            MyBase.New(collection)
        End Sub

#End Region

#Region " Public Methods "

#End Region

#Region " Public Shared Methods "

#End Region

#Region " Properties "

#End Region

#Region " Conversion Methods "

        ''' <summary>
        ''' The new list holds the same rule objects, not copies, so edits made through either list
        ''' are seen by the other.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray())
        End Function

#End Region

        ''' <summary>
        ''' The reader is given SafetyStockExportVendorRule.ReaderPropertyInformation as its
        ''' property list, which is VendorId then VendorName.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of SafetyStockExportVendorRule)
            Return New MxBusinessObjectDataReader(Of SafetyStockExportVendorRule)(Me, SafetyStockExportVendorRule.ReaderPropertyInformation)
        End Function

    End Class

#End Region


#Region "SafetyStockExportVendorRuleGroup Class"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' SafetyStockExportVendorRuleGroup domain class.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    <Serializable()> _
    Public Class SafetyStockExportVendorRuleGroup
        Inherits RuleGroupBase

#Region " Public Constructors "

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates an empty SafetyStockExportVendorRuleGroup object.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New()
            ' Starting with an empty list means code that reads SafetyStockExportVendorRules after
            ' this constructor gets a list rather than Nothing.
            _safetystockexportvendorrules = New SafetyStockExportVendorRuleList()
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates an initialized SafetyStockExportVendorRuleGroup object.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal safetyStockExportVendorRules As SafetyStockExportVendorRuleList)
            _safetystockexportvendorrules = New SafetyStockExportVendorRuleList()
            ' Replaces the list just created with the caller's own object, so the group shares
            ' that list rather than copying it, and passing Nothing leaves the property Nothing.
            _safetystockexportvendorrules = safetyStockExportVendorRules
        End Sub

        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' Creates an initialized SafetyStockExportVendorRuleGroup object.
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

            _safetystockexportvendorrules = New SafetyStockExportVendorRuleList()
            ' The whole rule list is expected in one column of the current row, with a new empty
            ' list as the fallback; Read is never called here, so the reader must already be
            ' positioned.
            _safetystockexportvendorrules = Brinofen.Common.Data.DataHelper.TryGetValueFromReader(reader, "SafetyStockExportVendorRules", New SafetyStockExportVendorRuleList())


            ' Unlike the list classes, this closes the reader without first checking IsClosed.
            If closeAfterRead Then
                reader.Close()
            End If
        End Sub


        Public Sub New(ByVal dictionary As IDictionary)
            MyBase.New()

            _safetystockexportvendorrules = New SafetyStockExportVendorRuleList()
            ' Works like the reader path, with one dictionary entry holding the whole list and a
            ' new empty list as the fallback.
            _safetystockexportvendorrules = Brinofen.Common.Data.DataHelper.TryGetValueFromDictionary(dictionary, "SafetyStockExportVendorRules", New SafetyStockExportVendorRuleList())

        End Sub

#End Region


#Region " Public Methods "

#End Region

#Region " Properties "

        Private _safetystockexportvendorrules As SafetyStockExportVendorRuleList

        Public Overridable Property SafetyStockExportVendorRules As SafetyStockExportVendorRuleList
            Get
                Return _safetystockexportvendorrules
            End Get
            Set(ByVal value As SafetyStockExportVendorRuleList)
                ' Nothing to Nothing is not a change, so no event is raised.
                If _safetystockexportvendorrules Is Nothing AndAlso value Is Nothing Then
                    Return
                End If
                ' List Equals is inherited reference equality here, so only the very same list
                ' object is skipped; a different list holding identical rules still counts as a
                ' change and raises the event.
                If ((_safetystockexportvendorrules Is value) _
                            OrElse ((Not _safetystockexportvendorrules Is Nothing) AndAlso _safetystockexportvendorrules.Equals(value))) Then
                    Return
                End If
                _safetystockexportvendorrules = value
                ' Clearing the cache lets the next Items read pick up the new list object.
                m_items = Nothing
                OnPropertyChanged("SafetyStockExportVendorRules")
            End Set
        End Property

#End Region

#Region " Conversion Methods "

        Private m_items As Dictionary(Of String, Object)

        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                If (m_items Is Nothing) Then
                    m_items = New Dictionary(Of String, Object)()
                    ' The map stores the list reference itself, so rules added to or removed from
                    ' that list show through Items without the cache being rebuilt.
                    m_items.Add("SafetyStockExportVendorRules", _safetystockexportvendorrules)
                End If
                Return m_items
            End Get
        End Property

        Private Shared m_empty As SafetyStockExportVendorRuleGroup
        Public Shared ReadOnly Property Empty() As SafetyStockExportVendorRuleGroup
            Get
                If (m_empty Is Nothing) Then
                    Dim emptyInstance As New SafetyStockExportVendorRuleGroup()
                    ' The constructor already set an empty list, but this is a different object,
                    ' so the setter accepts it and raises a change event before the instance is
                    ' stored and shared by all later callers.
                    emptyInstance.SafetyStockExportVendorRules = New SafetyStockExportVendorRuleList()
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
            Dim type As Type = GetType(SafetyStockExportVendorRuleGroup)

            ' The group has one property, so readers built from ReaderPropertyInformation see only
            ' the list.
            pic.Add(type.GetProperty("SafetyStockExportVendorRules"))

            Return pic
        End Function


        ''' -----------------------------------------------------------------------------
        ''' <summary>
        ''' ReaderPropertyInformation
        ''' </summary>
        ''' -----------------------------------------------------------------------------
        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return SafetyStockExportVendorRuleGroup.PropertyInformation()
        End Function

#End Region

    End Class

#End Region

End Namespace
