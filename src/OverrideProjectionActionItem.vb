''' <summary>
''' Wraps an existing ActionItem as an override item: the constructor passes it to the base and sets
''' ActionTypeID to Override, and the overrides give a processor name, an empty control type and
''' icon "P".
''' </summary>
Public Class OverrideProjectionActionItem
    Inherits ActionItem

    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)
        ActionTypeID = ActionType.Override
    End Sub

#Region "Abstract Implementations"

    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return String.Empty
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "OverrideActionItemProcessor"
        End Get
    End Property

    Public Overrides ReadOnly Property Icon() As String
        Get
            Return "P"
        End Get
    End Property

#End Region

End Class
