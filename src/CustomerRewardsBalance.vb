''' <summary>
''' CustomerRewardsBalance
''' </summary>
<System.Serializable(), _
 System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Usage", "CA2237:MarkISerializableTypesWithSerializable")> _
Public Class CustomerRewardsBalance
    Inherits MxBusinessObject

#Region " Construction "


    ''' <summary>
    ''' Pairs a customer's details with that customer's rewards balance. Both parts are held by
    ''' reference and start as Nothing, so either can be Nothing when read.
    ''' </summary>
    Private _customerInformation As BusinessObjects.CustomerInformation = Nothing

    ''' <summary>
    ''' CustomerInformation for a CustomerRewardsBalance
    ''' </summary>
    ''' <value>CustomerInformation object</value>
    ''' <remarks>
    ''' Stores a CustomerInformation business object 
    ''' </remarks>
    Public Property CustomerInformation() As BusinessObjects.CustomerInformation
        Get
            Return _customerInformation
        End Get
        Set(ByVal value As BusinessObjects.CustomerInformation)
            ' The assigned object is stored as given, without a copy, so later changes to it show
            ' through this property.
            _customerInformation = value
        End Set
    End Property

    Private _rewardsBalance As BusinessObjects.RewardsBalance = Nothing
    ''' <summary>
    ''' RewardsBalance for a CustomerRewardBalance
    ''' </summary>
    ''' <value>rewardsBalance object</value>
    ''' <remarks>
    ''' Stores a rewardsBalance business object 
    ''' </remarks>
    Public Property RewardsBalance() As BusinessObjects.RewardsBalance
        Get
            Return _rewardsBalance
        End Get
        Set(ByVal value As BusinessObjects.RewardsBalance)
            _rewardsBalance = value
        End Set
    End Property


    '''	<summary>
    '''	Initializes a new instance of the <see cref="CustomerRewardsBalance"/> class.
    '''	</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    '''	<summary>
    '''	Initializes a new instance of the <see cref="CustomerRewardsBalance"/> class.
    '''	</summary>
    Public Sub New(ByVal customerInformation As BusinessObjects.CustomerInformation, _
                   ByVal rewardsBalance As BusinessObjects.RewardsBalance)
        MyBase.New()
        ' Set values.
        _customerInformation = customerInformation
        ' Both arguments are stored as given, and Nothing is accepted for either. Unlike the data
        ' objects above, there is no Items cache to reset.
        _rewardsBalance = rewardsBalance

    End Sub

#End Region

End Class
