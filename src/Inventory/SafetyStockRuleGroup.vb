' Defines a typed list of SafetyStockRule entities and a rule group that holds one such list. The
' group can be built empty, from a list, from a dictionary, or from the current row of a data
' reader, which is closed afterwards by default. The property setter replaces the list, drops the
' cached Items dictionary and raises a change notification. Items and PropertyInformation both
' expose only the SafetyStockRules entry.
Imports System.Collections.Generic
Imports Brinofen.BusinessObjects.BaseSystem.Rules
Imports System.Reflection
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.ExceptionManagement
Imports RENVATEC.Utilities

Namespace Inventory
	<Serializable()> _
	Public Class SafetyStockRuleList
		Inherits List(Of SafetyStockRule)

        Public Sub New()
            
        End Sub

		Public Sub New(ByVal collection As IEnumerable(Of SafetyStockRule))
			MyBase.New(collection)
		End Sub

		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray())
		End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SafetyStockRule)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SafetyStockRule)(Me, SafetyStockRule.ReaderPropertyInformation)
        End Function

    End Class

    <Serializable()> _
	Public Class SafetyStockRuleGroup
		Inherits RuleGroupBase

        #Region "Members and properties"

        ''' <summary>
        ''' Initialised to an empty list so the parameterless and Empty paths hold a list; the list
        ''' constructor stores whatever it receives, including Nothing.
        ''' </summary>
        Private _
            _safetyStockRules as SafetyStockRuleList = new SafetyStockRuleList() 
        Public Overridable Property SafetyStockRules As SafetyStockRuleList 
            Get
                return _safetyStockRules
            End Get
            Set 
                ' The clauses are true whenever presence or reference changes; the list's Equals
                ' compares references, so a replacement with equal contents still raises the
                ' event.
                If (_safetyStockRules Is Nothing AndAlso not value Is Nothing) OrElse (not value Is Nothing AndAlso Not _safetyStockRules.Equals(value)) OrElse (value Is Nothing AndAlso not _safetyStockRules Is Nothing) Then
                    _safetyStockRules = value
                    _items = Nothing
        			OnPropertyChanged("SafetyStockRules")
                End If
            End Set
        End Property

        #End Region

        #Region "Business object member methods"

		#End Region


        #Region "Business object life-cycle methods"

        Public Sub New()
        End Sub

		Public Sub New(
			ByVal safetyStockRules As SafetyStockRuleList)
			_safetyStockRules = safetyStockRules
		End Sub

	    Public Sub New(ByVal reader As IDataReader)
	        ' Delegates with closeAfterRead set to True, so the reader is closed once the field is
	        ' read; callers reading several rows must use the two-argument overload with False.
	        Me.New(reader, true)
	    End Sub

		''' <param name="closeAfterRead">Determines if the data reader closes after this business object is created. Defaults to true and, unless otherwise needed, should not be set manually.</param>
		Public Sub New(ByVal reader As IDataReader, byVal closeAfterRead As Boolean)
			' The fallback is a new empty list, as in the dictionary constructor.
			_safetyStockRules = DataHelper.TryGetValueFromReader(reader, "SafetyStockRules", new SafetyStockRuleList())

			' The field has already been read here, so closing only ends the caller's use of the
			' reader for further rows.
			If (closeAfterRead) Then
				reader.Close()
			End If
        End Sub

		Public Sub New(ByVal dictionary As IDictionary)
			_safetyStockRules = DataHelper.TryGetValueFromDictionary(dictionary, "SafetyStockRules", new SafetyStockRuleList())

        End Sub

        #End Region

        #Region "Items"
        
		Private _items As Dictionary(Of String, Object)
		<Xml.Serialization.XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				If (_items Is Nothing) Then
					_items = New Dictionary(Of String, Object)
					' Holds the list reference, so changes to the list's contents are visible
					' through Items without clearing the cache.
					_items.Add("SafetyStockRules", _safetyStockRules)
				End If
				Return _items
			End Get
		End Property

		Private Shared _empty As SafetyStockRuleGroup

		Public Shared ReadOnly Property Empty() As SafetyStockRuleGroup
			Get
				' Built on first access and cached, so every caller shares one instance.
				If (_empty Is Nothing) Then
					Dim emptyInstance As New SafetyStockRuleGroup
					emptyInstance.SafetyStockRules = New SafetyStockRuleList()
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property
		
		#End Region

		Shared Function PropertyInformation() as PropertyInfoCollection
			dim col as new PropertyInfoCollection
			dim type as Type = GetType(SafetyStockRuleGroup)
			col.Add(Type.GetProperty("SafetyStockRules"))
			Return col
        End Function

        Shared Function ReaderPropertyInformation() as PropertyInfoCollection 
            Return PropertyInformation()
        End Function
		
	End Class
End Namespace
