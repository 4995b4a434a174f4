Imports System.Security.Principal
Imports System.Threading

''' <summary>
''' J17: the current user comes from the request's ASP.NET profile, else from an MxPrincipal on the thread.
''' The request path needs a hosted web application: outside one, Mono's System.Web reads its configuration
''' from the host process (xunit.console.exe) and puts its own configuration system in place for the whole
''' AppDomain, which other jobs' configuration sections then no longer reach. So these tests run without a
''' request, and the thread's MxPrincipal carries an MxProfile that holds its user in memory.
''' </summary>
Public Class J17_CurrentUser

    Private Class HeldProfile
        Inherits MxProfile
        Public Overrides Property BusinessUser As BusinessUser
    End Class

    Private Shared Function Principal(ByVal user As BusinessUser) As MxPrincipal
        Return New MxPrincipal(New GenericIdentity("someone"), New HeldProfile() With {.BusinessUser = user})
    End Function

    <Fact>
    Public Sub J17_The_thread_principal_gives_the_user_and_a_signed_out_one_gives_the_system_user()
        Dim saved = Thread.CurrentPrincipal
        Try
            For Each user In {New BusinessUser() With {.UserID = 42, .UserName = "ann"}, New BusinessUser() With {.UserID = 7, .UserName = "bob"}}
                Thread.CurrentPrincipal = Principal(user)
                Assert.Same(CType(Thread.CurrentPrincipal, MxPrincipal).Profile, MxProfile.Current)
                Assert.Same(user, MxProfile.CurrentUser)
                Assert.Same(user, MxProfile.CurrentOrSystemUser)
            Next

            ' UserID 0 means nobody is signed in: the profile is still current, the user falls back to System.
            Thread.CurrentPrincipal = Principal(New BusinessUser() With {.UserID = 0, .UserName = "nobody"})
            Assert.NotNull(MxProfile.Current)
            Assert.Null(MxProfile.CurrentUser)
            Assert.Equal("System", MxProfile.CurrentOrSystemUser.UserName)
            Assert.Equal(0L, MxProfile.CurrentOrSystemUser.UserID)
        Finally
            Thread.CurrentPrincipal = saved
        End Try
    End Sub

    <Fact>
    Public Sub J17_Without_a_request_or_an_MxPrincipal_there_is_no_current_profile()
        Dim saved = Thread.CurrentPrincipal
        Try
            Thread.CurrentPrincipal = New GenericPrincipal(New GenericIdentity("ann"), Nothing)
            Assert.Null(MxProfile.Current)
            Assert.Null(MxProfile.CurrentUser)
            Assert.Equal(1L, MxProfile.CurrentOrSystemUser.EntityID)
            Thread.CurrentPrincipal = Principal(Nothing)
            Assert.Null(MxProfile.CurrentUser)
        Finally
            Thread.CurrentPrincipal = saved
        End Try
    End Sub

End Class
