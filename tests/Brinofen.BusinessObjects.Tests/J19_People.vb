''' <summary>J19: user names, the system user and lookups; customer names and birthday flags; an employee's age.</summary>
Public Class J19_People

    Private Shared Function UserTable() As DataTable
        Dim table As New DataTable()
        For Each column In {"UserID", "UserName", "FirstName", "LastName", "EmployeeID"}
            table.Columns.Add(column)
        Next
        ' UserTable's columns are added without a type, so they are string columns. Users 42 and
        ' 10 share the name Ann Lee and employee 900. Bob has no employee, which gives the lookups
        ' below a tie and a null to handle.
        table.Rows.Add(42, "ann", "Ann", "Lee", 900)
        table.Rows.Add(9, "bob", "Bob", "Ray", DBNull.Value)
        table.Rows.Add(10, "ann2", "Ann", "Lee", 900)
        Return table
    End Function

    <Fact>
    Public Sub J19_Users_load_show_their_names_sort_by_name_and_are_found_by_employee()
        Dim users As New BusinessUserList(UserTable().CreateDataReader())
        ' FullName is "First Last - UserID", listed in load order. FirstandLastName and
        ' DisplayName leave out the ID.
        Assert.Equal({"Ann Lee - 42", "Bob Ray - 9", "Ann Lee - 10"}, users.Select(Function(u) u.FullName))
        Assert.Equal("Bob Ray", users(1).FirstandLastName)
        Assert.Equal("Ann Lee", users(0).DisplayName)
        ' Two users carry employee 900, and the lookup returns the first loaded, user 42 at index
        ' 0.
        Assert.Same(users(0), users.FindByEmployeeId(900))
        ' Bob's DBNull employee ID is expected to be found as Long.MinValue, so a null ID reads as
        ' that value.
        Assert.Same(users(1), users.FindByEmployeeId(Long.MinValue))
        Assert.Null(users.FindByEmployeeId(901))

        ' The two Ann Lee rows tie on name. The expected order puts 10 ahead of 42, so the tie is
        ' not settled by load order.
        users.Sort(AddressOf BusinessUser.CompareBusinessUserByName)
        Assert.Equal({10L, 42L, 9L}, users.Select(Function(u) u.UserID))

        ' A new table and reader are made because the first reader was read to its end.
        Dim full As New FullUserList(UserTable().CreateDataReader())
        Assert.Equal(42L, full.FindFirstByEmployeeId(900).UserID)
        Assert.Equal("Bob Ray", full(1).DisplayName)

        ' The shared Empty user has no name to show; the system user is a fixed record.
        Assert.Equal(String.Empty, BusinessUser.Empty.FullName)
        Assert.Equal(String.Empty, BusinessUser.Empty.FirstandLastName)
        ' The system user shows ID 0 in its name but has EntityID 1.
        Assert.Equal("System User - 0", BusinessUser.System.FullName)
        Assert.Equal(1L, BusinessUser.System.EntityID)
    End Sub

    <Fact>
    Public Sub J19_Customer_names_site_and_dates()
        ' Every value is passed as a string keyed by its column name. The customer turns "5", "17"
        ' and "2020-02-03" into numbers and a date.
        Dim ann As New CustomerInformation(New Hashtable From {{"CustomerInformationID", "5"}, {"CustomerFirstName", "Ann"}, {"CustomerLastName", "Lee"},
                                                               {"CustomerName", "A. Lee"}, {"AlternateFirstName", "Anna"}, {"ExternalEntityID", "17"},
                                                               {"CustomerSince", "2020-02-03"}})
        Assert.Equal("Ann Lee", ann.FullName)
        Assert.Equal("Lee Ann", ann.LastNameFirstName)
        ' The ID comes first here, the opposite of BusinessUser.FullName.
        Assert.Equal("5 - Ann Lee", ann.FullNameWithID)
        ' AlternateFirstName is set but there is no alternate last name, so AlternateName falls
        ' back to CustomerName.
        Assert.Equal("A. Lee", ann.AlternateName)
        ann.AlternateLastName = "Li"
        Assert.Equal("Anna Li", ann.AlternateName)
        ' The external ID serves only while EntityID is unset. Once EntityID is 3, the internal ID
        ' wins.
        Assert.Equal(17L, ann.InternalOrExternalEntityId)
        ann.EntityID = 3
        Assert.Equal(3L, ann.InternalOrExternalEntityId)
        Assert.Equal(#2/3/2020#, ann.RegisteredDate.Value)
        Assert.Null(ann.DateOfBirth)
        Assert.Null(CustomerInformation.Empty.InternalOrExternalEntityId)
        Assert.Null(CustomerInformation.Empty.RegisteredDate)
    End Sub

    <Fact>
    Public Sub J19_A_partial_birthday_is_kept_as_1904_with_flags_and_a_full_one_wins()
        Dim customer As New CustomerInformation(New Hashtable())
        ' A day of 0 means only the month is known. The date is kept in 1904, a leap year, so a
        ' known 29 February still fits. The flag is 2 for month only and 3 once the day is known
        ' too.
        customer.SetBirthdayFlags(0, 7)
        Assert.Equal(#7/1/1904#, customer.Birthday)
        Assert.Equal(2S, customer.BirthdayFlag)
        Assert.False(customer.BirthdayDaySpecified)

        customer = New CustomerInformation(New Hashtable())
        customer.SetBirthdayFlags(29, 2)
        Assert.Equal(#2/29/1904#, customer.Birthday)
        Assert.Equal(3S, customer.BirthdayFlag)
        Assert.True(customer.BirthdayDaySpecified)

        ' A stored full birthday (flag 1) is not overwritten by the partial one: 6 May 1990 stays.
        ' The flag still rises to 7.
        customer = New CustomerInformation(New Hashtable From {{"Birthday", "1990-05-06"}, {"BirthdayFlag", "1"}})
        customer.SetBirthdayFlags(15, 3)
        Assert.Equal(#5/6/1990#, customer.DateOfBirth.Value)
        Assert.Equal(7S, customer.BirthdayFlag)
    End Sub

    <Fact>
    Public Sub J19_An_employee_age_runs_from_the_date_of_birth_to_now()
        Dim born As Date = Date.Today.AddYears(-30)
        Dim employee As New Employee() With {.DateOfBirth = born}
        ' Date.Now keeps moving, so Age is bounded by readings taken before and after it.
        Dim before As TimeSpan = Date.Now - born
        Dim age As TimeSpan = employee.Age.Value
        Assert.InRange(age, before, Date.Now - born)
        Assert.Null(New Employee().Age)
    End Sub

End Class
