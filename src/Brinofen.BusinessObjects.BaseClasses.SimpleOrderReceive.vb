' Computes the net received quantity as the back-order quantity plus over-receipt, less short,
' damaged, low-quality and over-shelf amounts.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Partial Public Class SimpleOrderReceive
	Public ReadOnly Property Received() As Double
		Get
			Return fBackOrder_qty + OverReceive - [Short] - Damaged - LowQuality - OverShelf
		End Get
	End Property

End Class
   
