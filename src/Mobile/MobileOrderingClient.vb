' Holds one supply order together with its detail list as a single serializable entity, plus a
' typed list wrapper that can be handed out as base entities or as a data reader. Constructors
' write the two fields directly, so loading raises no change events. Each setter stores a value
' only when it differs, then drops the cached Items dictionary and raises a change. The next read
' of Items rebuilds it. PropertyInformation names the same two properties that CreateReader passes
' to the reader.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

Namespace Mobile    
	<Serializable()> _
	Public Class MobileOrderingClient
		Inherits EntityBase
	#Region " Class Member Declarations "		
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
		Private _order As TransactionSupplyOrder
		<DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _orderDetail As TransactionSupplyOrderDetailList
		Private _items As Dictionary(Of String, Object)
	#End Region 

	#Region " Public Properties "
		Public Overridable Property Order As TransactionSupplyOrder
			 Get 
				Return _order
			 End Get
			 Set(ByVal Value As TransactionSupplyOrder)
                ' The OrElse order matters. When _order is Nothing, the first test decides before
                ' _order.Equals is reached, so Equals runs only on a non-Nothing field. Replacing
                ' Nothing with Nothing passes none of the tests and raises nothing.
                If (_order Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _order.Equals(Value)) OrElse (Value Is Nothing AndAlso _order IsNot Nothing) Then
                    _order = Value
                    _items = Nothing
                    OnPropertyChanged("Order")
                End If
            End Set
		End Property
        Public Overridable Property OrderDetail As TransactionSupplyOrderDetailList
            Get
                Return _orderDetail
            End Get
            Set(ByVal Value As TransactionSupplyOrderDetailList)
                If (_orderDetail Is Nothing AndAlso Value IsNot Nothing) OrElse (Value IsNot Nothing AndAlso Not _orderDetail.Equals(Value)) OrElse (Value Is Nothing AndAlso _orderDetail IsNot Nothing) Then
                    _orderDetail = Value
                    _items = Nothing
                    OnPropertyChanged("OrderDetail")
                End If
            End Set
        End Property
#End Region 

	#Region " Public Methods "
        Public Sub New()
        End Sub
        Public Sub New(ByVal order As TransactionSupplyOrder _
             , ByVal orderDetail As TransactionSupplyOrderDetailList)
            Me._order = order
            Me._orderDetail = orderDetail
        End Sub

		Public Sub New(ByVal dictionary As IDictionary)
            ' Of is written out on both calls because the Nothing fallback gives no type to infer
            ' from.
            Me._order = MxDataUtility.TryGetValueFromDictionary(Of TransactionSupplyOrder)(dictionary, "Order", Nothing)
            Me._orderDetail = MxDataUtility.TryGetValueFromDictionary(Of TransactionSupplyOrderDetailList)(dictionary, "OrderDetail", Nothing)
		End Sub
				
        <System.Xml.Serialization.XmlIgnore()> _
        Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
            Get
                ' Built lazily from the current fields and kept until a setter clears it, so
                ' repeated reads between changes return the same dictionary object.
                If _items Is Nothing Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("Order", _order)
                    _items.Add("OrderDetail", _orderDetail)
                End If
                Return _items
            End Get
        End Property

        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As MobileOrderingClient
        Public Shared ReadOnly Property Empty() As MobileOrderingClient
            Get
                ' Created once on first read and then shared by every caller, so a change made to
                ' it is seen by all later users of Empty. On a new instance both fields are
                ' already Nothing, so setting them to Nothing raises no event.
                If _empty Is Nothing Then
                    Dim emptyInstance As New MobileOrderingClient
                    With emptyInstance
                     .Order = Nothing
                     .OrderDetail = Nothing
                    End With
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim infoCollection As New PropertyInfoCollection
            With GetType(MobileOrderingClient)			    
				infoCollection.Add(.GetProperty("Order"))				
				infoCollection.Add(.GetProperty("OrderDetail"))				
			End With
            Return infoCollection
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return PropertyInformation()
        End Function
        
#End Region 
	End Class
	
	<Serializable()> _
	Public Class MobileOrderingClientList
		Inherits System.Collections.Generic.List(Of MobileOrderingClient)
		
		Public Sub New()			
        End Sub
		
		''' <summary>
		''' Returns a new list holding the same entity references typed as EntityBase, not copies of
		''' the entities.
		''' </summary>
		Public Function ToBaseList() As List(Of EntityBase)
			Return New List(Of EntityBase)(Me.ToArray)
		End Function
		
		Public Function CreateReader() As MxBusinessObjectDataReader(Of MobileOrderingClient)
			Return New MxBusinessObjectDataReader(Of MobileOrderingClient)(Me, MobileOrderingClient.ReaderPropertyInformation)
		End Function
		
	End Class	
End Namespace
