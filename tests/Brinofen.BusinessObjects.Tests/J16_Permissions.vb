''' <summary>J16: task permissions granted, revoked and checked through Permission and BusinessUser.</summary>
Public Class J16_Permissions

    <Fact>
    Public Sub J16_A_user_holds_the_tasks_granted_to_it_and_none_past_the_words_it_has()
        ' Task permissions and web service permissions are both granted through the same
        ' SetPermission on the user's Permission.
        Dim user As New BusinessUser() With {.Permission = New Permission()}
        For Each task In {Permission.Task.InventoryCount_CanAccess, Permission.Task.SalesBudget_CanDelete, Permission.Task.Administration_DailyChecksum_CanAccess}
            user.Permission.SetPermission(task, True)
        Next
        user.Permission.SetPermission(Permission.WebServicePermissionEnum.WebService_Loyalty_CanPing, True)

        Assert.True(user.HasPermission(Permission.Task.InventoryCount_CanAccess))
        Assert.True(user.HasPermission(Permission.Task.SalesBudget_CanDelete))
        Assert.True(user.HasPermission(Permission.Task.Administration_DailyChecksum_CanAccess))
        Assert.True(user.HasPermission(Permission.WebServicePermissionEnum.WebService_Loyalty_CanPing))
        ' Granting CanPing does not grant CanAccess in the same web service area.
        Assert.False(user.HasPermission(Permission.WebServicePermissionEnum.WebService_Loyalty_CanAccess))
        Assert.False(user.HasPermission(Permission.Task.LabourSetup_Global))

        ' ClearAll removes every grant. The permission has 31 words of 64 bits, which hold task
        ' numbers 0 to 1983, so 31 * 64 = 1984 is the first number refused.
        user.Permission.ClearAll()
        Assert.False(user.HasPermission(Permission.Task.SalesBudget_CanDelete))
        ' A task number past the 31 words is refused before any word changes.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() user.Permission.SetPermission(31 * 64, True))
    End Sub

    <Fact>
    Public Sub J16_Revoking_a_task_clears_its_own_bit_only_even_the_top_bit_of_a_word()
        ' Three tasks are granted, so revoking one of them can be shown to leave the other two in
        ' place.
        Dim permission As New Permission()
        permission.SetPermission(Permission.Task.TimeAndAttendance_CanAccessExports, True)
        permission.SetPermission(Permission.Task.TimeAndAttendance_CanViewAbsences, True)
        permission.SetPermission(Permission.Task.LabourSetup_Global, True)

        permission.SetPermission(Permission.Task.LabourSetup_Global, False)
        Assert.False(permission.HasPermission(Permission.Task.LabourSetup_Global))
        Assert.True(permission.HasPermission(Permission.Task.TimeAndAttendance_CanAccessExports))
        Assert.True(permission.HasPermission(Permission.Task.TimeAndAttendance_CanViewAbsences))

        ' After CanAccessExports is revoked, the value SetPermission returns must be 2 ^ 60
        ' (1152921504606846976), a Long with a single bit set.
        Assert.Equal(CLng(2 ^ 60), permission.SetPermission(Permission.Task.TimeAndAttendance_CanAccessExports, False))
        Assert.False(permission.HasPermission(Permission.Task.TimeAndAttendance_CanAccessExports))
    End Sub

    <Fact>
    Public Sub J16_AllPermissions_grants_every_task_and_web_service_permission()
        ' AllPermissions is reached through the type itself and holds both tasks and web service
        ' permissions. Assigned to a user, it answers through HasPermission like any other
        ' permission.
        Assert.True(Permission.AllPermissions.HasPermission(Permission.Task.TimeAndAttendance_CanAccessExports))
        Assert.True(Permission.AllPermissions.HasPermission(Permission.Task.Administration_DailyChecksum_CanAccess))
        Assert.True(Permission.AllPermissions.HasPermission(Permission.WebServicePermissionEnum.WebService_Loyalty_CanAddCardAndCustomer))
        Assert.True(New BusinessUser() With {.Permission = Permission.AllPermissions}.HasPermission(Permission.Task.LabourSetup_Global))
    End Sub

End Class
