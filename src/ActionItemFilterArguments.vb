''' <summary>
''' Holds the criteria for selecting action items. Every numeric ID defaults to its type's MinValue,
''' while dates default to DateTime's zero value until they are set. Setting StartDate also
''' overwrites EarliestDate and RequireDate, so those two must be assigned after StartDate if they
''' are to differ from it.
''' </summary>
Public Class ActionItemFilterArguments

    Public Property ActionItemID() As Integer = Integer.MinValue

    Public Property EntityID() As Long = Long.MinValue

    Public Property ZoneID() As Integer = Integer.MinValue

    Public Property ActionTypeID() As Short = Short.MinValue

    Public Property VendorID() As Long = Long.MinValue

    Public Property OrderClassID() As Integer = Integer.MinValue

    Private _startDate As DateTime

    Private _earliestDate As DateTime

    Private _endDate As DateTime

    Private _requireDate As DateTime

    Public Property StartDate() As DateTime
        Get
            Return _startDate
        End Get
        Set(ByVal value As DateTime)
            _startDate = value
            _earliestDate = value
            _requireDate = value
        End Set
    End Property

    Public Property EarliestDate() As DateTime
        Get
            Return _earliestDate
        End Get
        Set(ByVal value As DateTime)
            _earliestDate = value
        End Set
    End Property

    Public Property EndDate() As DateTime
        Get
            Return _endDate
        End Get
        Set(ByVal value As DateTime)
            _endDate = value
        End Set
    End Property

    Public Property RequireDate() As DateTime
        Get
            Return _requireDate
        End Get
        Set(ByVal value As DateTime)
            _requireDate = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves every ID at MinValue and every date at 0001-01-01.
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' ActionItemID is not a parameter and stays MinValue. Because StartDate is assigned here,
    ''' EarliestDate and RequireDate both end up equal to startDate.
    ''' </summary>
    Public Sub New(ByVal entityID As Long, ByVal zoneID As Integer, ByVal actionTypeID As Short, ByVal vendorId As Long, ByVal orderClassID As Integer, ByVal startDate As Date, ByVal endDate As Date)
        Me.EntityID = entityID
        Me.ZoneID = zoneID
        Me.ActionTypeID = actionTypeID
        Me.VendorID = vendorId
        Me.OrderClassID = orderClassID
        Me.StartDate = startDate
        Me.EndDate = endDate
    End Sub
End Class
