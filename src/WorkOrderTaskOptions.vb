''' <summary>
''' Plain holder for three approval periods. The setters accept any integer, and each period is
''' 0 until set.
''' </summary>
Public Class WorkOrderTaskOptions

#Region "   Public Properties   "
    ''' <summary>
    ''' Get and Set read and write _AreaManagerPeriod directly, so each read returns the last stored
    ''' value; the other two properties follow this pattern with their own fields.
    ''' </summary>
    Public Property AreaManagerPeriod() As Integer
        Get
            Return Me._AreaManagerPeriod
        End Get
        Set(ByVal Value As Integer)
            Me._AreaManagerPeriod = Value
        End Set
    End Property
    Public Property HeadOfficePeriod() As Integer
        Get
            Return Me._HeadOfficePeriod
        End Get
        Set(ByVal Value As Integer)
            Me._HeadOfficePeriod = Value
        End Set
    End Property
    Public Property AutomaticApprovalPeriod() As Integer
        Get
            Return Me._AutomaticApprovalPeriod
        End Get
        Set(ByVal Value As Integer)
            Me._AutomaticApprovalPeriod = Value
        End Set
    End Property
#End Region

#Region "   Constructor()   "
    ''' <summary>
    ''' The constructor has no body, so callers set the periods through the properties after
    ''' creating the object.
    ''' </summary>
    Sub New()

    End Sub
#End Region

#Region "   Private Variables"

    ''' <summary>
    ''' A class-level Dim is Private in VB, and the single As Integer applies to all three names.
    ''' </summary>
    Dim _AreaManagerPeriod, _HeadOfficePeriod, _AutomaticApprovalPeriod As Integer

#End Region

End Class
