' Holds one cash deposit transaction (owning entity ID, record ID, cash over amount, verification
' status, deposit date and register sales) as overridable properties that only store and return
' their backing fields.
Imports System
Imports Brinofen.Common
Imports Brinofen.XsltExports.BusinessObjects
Imports Brinofen.Common.Core.MessageNotifier
Imports RENVATEC.Utilities
Public Class DaTransactionCashDeposit
	
	Private _entityID As Long
	Private _id As Long
	Private _cashOver As Decimal
	''' <summary>
	''' Kept as an Int32 rather than a Boolean, so any integer code can be stored; this class gives
	''' no meaning to particular values.
	''' </summary>
	Private _statusVerificationAuthorised As Int32
	Private _cashDepositDate As Date
	Private _registerSales As Decimal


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
	
	Overridable Public Property CashOver As Decimal
		Get
			Return Me._cashOver
		End Get
		Set(ByVal value As Decimal)
		Me._cashOver = value
		End Set
	End Property
	
	Overridable Public Property StatusVerificationAuthorised As Int32
		Get
			Return Me._statusVerificationAuthorised
		End Get
		Set(ByVal value As Int32)
		Me._statusVerificationAuthorised = value
		End Set
	End Property
	
	Overridable Public Property CashDepositDate As Date
		Get
			Return Me._cashDepositDate
		End Get
		Set(ByVal value As Date)
		Me._cashDepositDate = value
		End Set
	End Property
	
	Overridable Public Property RegisterSales As Decimal
		Get
			Return Me._registerSales
		End Get
		Set(ByVal value As Decimal)
		Me._registerSales = value
		End Set
	End Property


	Public Sub New()
	End Sub

	''' <summary>
	''' Sets only the entity ID; every other field keeps its type default until assigned through its
	''' property.
	''' </summary>
	Public Sub New(ByVal entityId As Long)
        Me._entityID = entityId
	End Sub
End Class
