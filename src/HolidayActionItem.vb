''' <summary>
''' Wraps an existing ActionItem as a holiday item by passing it to the base constructor and then
''' marking it as a pay adjustment. It returns fixed type-name strings for the control and the
''' processor that handle it.
''' </summary>
Public Class HolidayActionItem
    Inherits ActionItem

    Public Enum HolidayTypeEnum
        <RENVATEC.Utilities.EnumDescriptionAttribute("Other")> Other = 0
        <RENVATEC.Utilities.EnumDescriptionAttribute("Public Holiday")> PublicHoliday = 1
        <RENVATEC.Utilities.EnumDescriptionAttribute("School Holidays")> SchoolHolidays = 2
    End Enum

    Public Sub New(ByVal actionItem As ActionItem)
        MyBase.New(actionItem)

        ' Assigned after the base constructor runs, so this value replaces any ActionTypeID set
        ' there.
        ActionTypeID = ActionType.PayAdjustment
    End Sub

#Region " Properties "

    ''' <summary>
    ''' A plain type name, returned as a string rather than a Type.
    ''' </summary>
    Public Overrides ReadOnly Property ActionItemControlType() As String
        Get
            Return "HolidayActionItemControl"
        End Get
    End Property

    Public Overrides ReadOnly Property ActionItemProcessorType() As String
        Get
            Return "HolidayActionItemProcessor"
        End Get
    End Property

#End Region

End Class
