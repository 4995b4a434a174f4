' Holds one inventory display record identified by entity id, business date and version. A record
' can be built empty, from explicit values, or from a dictionary. Each property setter stores a
' changed value, drops the cached Items dictionary and raises a change notification, so Items is
' rebuilt from the current fields on its next read. PropertyInformation lists the same three
' properties by reflection, and DLPSDisplayList passes that list to its data reader.
Imports System
Imports System.Collections.Generic
Imports System.Reflection
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.ExceptionManagement

Namespace Inventory

	<Serializable()> _
	Public Class DLPSDisplay
		Inherits EntityBase

		#Region "Members and their respective properties"

        Private _entityId As Long
        Private _businessDate As Date
        Public Overridable Property EntityId As Long
            Get
                Return _entityId
            End Get
            Set(ByVal value As Long)
                ' Together the three clauses are true exactly when the new value differs from the
                ' stored one, with Nothing meaning the type's default of 0; for example, 5 to 0
                ' passes the third clause, while 0 to 0 passes none and raises no event.
                If (Me._entityId = Nothing And value <> Nothing) OrElse (value <> Nothing AndAlso Not Me._entityId.Equals(value)) OrElse (value = Nothing AndAlso _entityId <> Nothing) Then
                    Me._entityId = value
                    ' Items holds boxed copies of the old field values, so it must be rebuilt.
                    _items = Nothing
                    OnPropertyChanged("EntityId")
                End If
            End Set
        End Property

        Public Overridable Property BusinessDate As Date
            Get
                Return _businessDate
            End Get
            Set(ByVal value As Date)
                ' Same change test as EntityId, where Nothing is the default Date value.
                If (Me._businessDate = Nothing And value <> Nothing) OrElse (value <> Nothing AndAlso Not Me._businessDate.Equals(value)) OrElse (value = Nothing AndAlso _businessDate <> Nothing) Then
                    Me._businessDate = value
                    _items = Nothing
                    OnPropertyChanged("BusinessDate")
                End If
            End Set
        End Property

        Private _version As Short
        Public Overridable Property Version As Short
            Get
                Return _version
            End Get
            Set(ByVal value As Short)
                If (Me._version = Nothing And value <> Nothing) OrElse (value <> Nothing AndAlso Not Me._version.Equals(value)) OrElse (value = Nothing AndAlso _version <> Nothing) Then
                    Me._version = value
                    _items = Nothing
                    OnPropertyChanged("Version")
                End If
            End Set
        End Property

        #End Region

        #Region "Business object life-cycle methods"

		Public Sub New()

		End Sub

		Public Sub New( _
            ByVal entityId As Long, _
			ByVal businessDate As Date, _
            ByVal version As Short)

            ' Fields are written directly, so construction raises no change notifications.
            Me._entityId = entityId
            Me._businessDate = businessDate
            Me._version = version

		End Sub
		
		Public Sub New(ByVal dictionary As IDictionary)
            ' The fallback arguments are the same sentinels that Empty assigns.
            Me._entityId = DataHelper.TryGetValueFromDictionary(dictionary, "EntityId", Long.MinValue)
            Me._businessDate = DataHelper.TryGetValueFromDictionary(dictionary, "BusinessDate", MxConstants.DATETIME_NULL)
            Me._version = DataHelper.TryGetValueFromDictionary(dictionary, "Version", Short.MinValue)

		End Sub
		
		#End Region

        #Region "Static methods"

        Shared Function PropertyInformation() As PropertyInfoCollection
            Dim Col As New PropertyInfoCollection
            ' Type.GetProperty returns Nothing for a name that does not match, so renaming a
            ' property without updating these strings adds Nothing to the collection.
            Dim type As Type = GetType(DLPSDisplay)
            Col.Add(type.GetProperty("EntityId"))
            Col.Add(type.GetProperty("BusinessDate"))
            Col.Add(type.GetProperty("Version"))
            Return Col
        End Function

        ''' <summary>
        ''' DLPSDisplayList.CreateReader passes this result to its data reader.
        ''' </summary>
        Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function

        #End Region

        #Region "Items"
        
		Private _items As Dictionary(Of String, Object)
		<XmlIgnore()> _
		Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
			Get
				' Keys match the property names, and the entries are copies taken at build time.
				If (_items Is Nothing) Then
					_items = New Dictionary(Of String, Object)
                    _items.Add("EntityId", Me._entityId)
                    _items.Add("BusinessDate", Me._businessDate)
                    _items.Add("Version", Me._version)
                End If
				Return _items
			End Get
        End Property
        
		Private Shared _empty as DLPSDisplay

		Public Shared ReadOnly Property Empty() as DLPSDisplay
			Get
				' Created on first access and cached in _empty, so every caller gets the same
				' instance; the assignments go through the setters and raise change notifications
				' on it.
				if (_empty is Nothing) Then
					Dim emptyInstance As New DLPSDisplay
					emptyInstance.EntityId = Long.MinValue
                    emptyInstance.BusinessDate = MxConstants.DATETIME_NULL
                    emptyInstance.Version = Short.MinValue
					_empty = emptyInstance
				End If
				Return _empty
			End Get
		End Property

		#End Region

	End Class

End Namespace
