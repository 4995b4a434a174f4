Imports System.IO
Imports System.Security.Principal
Imports System.Threading
Imports System.Web

''' <summary>
''' J17: the current user comes from the request's ASP.NET profile, else from an MxPrincipal on the thread.
''' Outside a hosted web application Mono's System.Web reads the profile properties from the host process's
''' config (xunit.console.exe here), which defines no "BusinessUser", so a request goes on to the thread's
''' principal, whose MxProfile holds its user in memory.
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
            Assert.Null(MxProfile.Properties("BusinessUser"))
            HttpContext.Current = New HttpContext(New HttpRequest("", "http://localhost/", ""), New HttpResponse(New StringWriter()))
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
            HttpContext.Current = Nothing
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
