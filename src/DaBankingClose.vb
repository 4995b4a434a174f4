' Holds the figures of one banking close (owning entity ID, record ID, cash variance,
' authorization flag and banking date) as overridable properties that only store and return their
' backing fields, with no checks or derived values.
Imports System
Imports Brinofen.Common
Imports Brinofen.XsltExports.BusinessObjects
Imports Brinofen.Common.Core.MessageNotifier
Imports RENVATEC.Utilities
Public Class DaBankingClose
	
	Private _entityID As Long
	Private _id As Long
	Private _cashVariance As Decimal
	Private _authorized As Boolean
	Private _bankingDate As Date


	Overridable Public Property EntityID As Long
		Get
			Return Me._entityID
		End Get
		Set(ByVal value As Long)
		Me._entityID = value
		End Set
	End Property
	
	Overridable Public Property Id As Long
		Get
			Return Me._id
		End Get
		Set(ByVal value As Long)
		Me._id = value
		End Set
	End Property
	
	Overridable Public Property CashVariance As Decimal
		Get
			Return Me._cashVariance
		End Get
		Set(ByVal value As Decimal)
		Me._cashVariance = value
		End Set
	End Property
	
	Overridable Public Property Authorized As Boolean
		Get
			Return Me._authorized
		End Get
		Set(ByVal value As Boolean)
		Me._authorized = value
		End Set
	End Property
	
	Overridable Public Property BankingDate As Date
		Get
			Return Me._bankingDate
		End Get
		Set(ByVal value As Date)
		Me._bankingDate = value
		End Set
	End Property


	Public Sub New()
	End Sub

	''' <summary>
	''' Sets only the entity ID; Id, CashVariance, Authorized and BankingDate keep their type
	''' defaults of 0, 0, False and the default Date.
	''' </summary>
	Public Sub New(ByVal entityId As Long)
        Me._entityID = entityId
	End Sub
End Class
