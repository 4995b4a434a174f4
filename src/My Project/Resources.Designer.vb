Option Strict On
Option Explicit On

Namespace My.Resources

    ''' <summary>
    ''' The project's resources (My Project/Resources.resx), read by name.
    ''' </summary>
    Friend Module Resources

        Private _resourceManager As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If _resourceManager Is Nothing Then
                    _resourceManager = New Global.System.Resources.ResourceManager("Brinofen.BusinessObjects.Resources", GetType(Resources).Assembly)
                End If
                Return _resourceManager
            End Get
        End Property

        ''' <summary>
        ''' The XSD of the syncOrders message (Welmera.OrderSyncResults).
        ''' </summary>
        Friend ReadOnly Property WelmeraOrderSyncStatusSchema() As String
            Get
                Return ResourceManager.GetString("WelmeraOrderSyncStatusSchema")
            End Get
        End Property

        ''' <summary>
        ''' The XSD of the shippingConfirmation message (Welmera.ShippingConfirmation).
        ''' </summary>
        Friend ReadOnly Property WelmeraShippingConfirmationSchema() As String
            Get
                Return ResourceManager.GetString("WelmeraShippingConfirmationSchema")
            End Get
        End Property

    End Module

End Namespace
