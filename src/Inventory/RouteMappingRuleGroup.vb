' Defines a typed list of RouteMappingRule entities and a rule group that holds one such list. The
' list can copy itself into an EntityBase list or wrap itself in a data reader that uses
' RouteMappingRule's reader property set. The group exposes its list through RouteMappings, an
' Items dictionary and a shared Empty instance. Replacing the list drops the cached Items, so the
' dictionary is rebuilt on its next read.
Imports System.Collections.Generic
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports System.Reflection
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.ExceptionManagement
Imports RENVATEC.Utilities

Namespace Inventory

	<Serializable()> _
	Public Class RouteMappingRuleList
		Inherits List(Of RouteMappingRule)

        Public Sub New()
            
        End Sub

		Public Sub New(ByVal collection As IEnumerable(Of RouteMappingRule))
			MyBase.New(collection)
		End Sub

		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of RouteMappingRule)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of RouteMappingRule)(Me, RouteMappingRule.ReaderPropertyInformation)
        End Function

    End Class

	<Serializable()> _
	Public Class RouteMappingRuleGroup
		Inherits RuleGroupBase

        #Region "Members and properties"

		''' <summary>
		''' Starts as an empty list, so a group built with the parameterless constructor does not
		''' return Nothing; the list constructor can still store Nothing.
		''' </summary>
		Private _routeMappings as RouteMappingRuleList = new RouteMappingRuleList()
		Public Overridable Property RouteMappings as RouteMappingRuleList
			Get
				Return _routeMappings
			End Get
			Set
				' RouteMappingRuleList does not override Equals, so this is a reference
				' comparison: assigning a different list with the same rules still counts as a
				' change.
				If (_routeMappings Is Nothing AndAlso value IsNot Nothing) OrElse (value IsNot Nothing AndAlso Not _routeMappings.Equals(value)) OrElse (value Is Nothing AndAlso _routeMappings IsNot Nothing) Then
					_routeMappings = value
					_items = Nothing
					OnPropertyChanged("RouteMappings")
				End If
			End Set
		End Property
        #End Region

        #Region "Business object member methods"

		#End Region

        #Region "Business object life-cycle methods"

        Public Sub New()
        End Sub

		Public Sub New(ByVal routeMappings as RouteMappingRuleList)
			_routeMappings = routeMappings
		End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			' The fallback is a new empty list, matching the field's initial value.
			_routeMappings = DataHelper.TryGetValueFromDictionary(dictionary, "RouteMappings", New RouteMappingRuleList())
		End Sub

        #End Region

        #Region "Items"
        
		Private _items As Dictionary(Of String, Object)
		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				If (_items Is Nothing) Then
					_items = New Dictionary(Of String, object)
					' Stores the list reference itself, so rules added to or removed from
					' RouteMappings show through Items without a rebuild.
					_items.Add("RouteMappings", _routeMappings)
				End If
				Return _items
			End Get
		End Property

		Private Shared _empty As RouteMappingRuleGroup

		Public Shared ReadOnly Property Empty() As RouteMappingRuleGroup
			Get
				If (_empty Is Nothing) Then
					Dim emptyInstance As New RouteMappingRuleGroup
					emptyInstance.RouteMappings = New RouteMappingRuleList()
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property
		
		#End Region

		Shared Function PropertyInformation() as PropertyInfoCollection
			dim col as new PropertyInfoCollection
			dim type as Type = GetType(RouteMappingRuleGroup)
			col.Add(Type.GetProperty("RouteMappings"))
			Return col
        End Function

        Shared Function ReaderPropertyInformation() as PropertyInfoCollection
            Return PropertyInformation()
        End Function

    End Class
End Namespace
