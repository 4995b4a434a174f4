Imports System.Configuration
Imports System.Security.Principal
Imports System.Threading
Imports System.Web
Imports System.Web.Profile

''' <summary>
''' J17: the current user comes from the request's ASP.NET profile, else from an MxPrincipal on the thread.
''' The request path needs a hosted web application: outside one, Mono's System.Web reads its configuration
''' from the host process (xunit.console.exe) and puts its own configuration system in place for the whole
''' AppDomain, which other jobs' configuration sections then no longer reach. So the request runs in an
''' AppDomain of its own, set up as a web application; the other tests run without a request, and the
''' thread's MxPrincipal carries an MxProfile that holds its user in memory.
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

    ''' <summary>Loads empty profiles and opens no database (of its base only Initialize runs); what a request sets stays on its
    ''' HttpContext's profile.</summary>
    Public Class HeldProfiles
        Inherits SqlProfileProvider
        Public Overrides Function GetPropertyValues(context As SettingsContext, properties As SettingsPropertyCollection) As SettingsPropertyValueCollection
            Dim values As New SettingsPropertyValueCollection()
            For Each p As SettingsProperty In properties
                values.Add(New SettingsPropertyValue(p))
            Next
            Return values
        End Function
    End Class

    ''' <summary>Plays a request for "ann" in an AppDomain set up as Mono's ASP.NET host sets up a web application's.</summary>
    Public Class RequestRunner
        Inherits MarshalByRefObject
        Public Function Run(ByVal userID As Long) As String
            Thread.CurrentPrincipal = Principal(New BusinessUser() With {.UserID = 7, .UserName = "bob"})
            HttpContext.Current = New HttpContext(New Hosting.SimpleWorkerRequest("default.aspx", "", New IO.StringWriter()))
            HttpContext.Current.User = New GenericPrincipal(New GenericIdentity("ann"), Nothing)
            Dim profile As New MxProfile(HttpContext.Current.Profile) With {.BusinessUser = New BusinessUser() With {.UserID = userID, .UserName = "ann"}}
            Return MxProfile.CurrentUser.UserName & " " & MxProfile.CurrentOrSystemUser.UserName & " " & (MxProfile.Current.ProfileBase Is profile.ProfileBase)
        End Function
    End Class

    <Fact>
    Public Sub J17_A_request_profile_user_wins_over_the_thread_principal_and_UserID_0_falls_back_to_it()
        Dim site = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName
        Dim web = <configuration><system.web><profile enabled="true" defaultProvider="held">
                      <providers><clear/><add name="held" type="Brinofen.BusinessObjects.Tests.J17_CurrentUser+HeldProfiles, Brinofen.BusinessObjects.Tests" connectionStringName="LocalSqlServer"/></providers>
                      <properties><add name="BusinessUser" type="Brinofen.BusinessObjects.BusinessUser, Brinofen.BusinessObjects"/></properties>
                  </profile></system.web></configuration>
        web.Save(IO.Path.Combine(site, "web.config"))
        Dim domain = AppDomain.CreateDomain("J17 site", Nothing, New AppDomainSetup() With {.ApplicationBase = AppDomain.CurrentDomain.BaseDirectory})
        Try
            ' What Mono's ApplicationHost sets: the site's virtual and physical paths, and that web.config is read from there.
            domain.SetData(".appVPath", "/")
            domain.SetData(".appPath", site)
            domain.SetData(".:!MonoAspNetHostedApp!:.", "yes")
            Dim runner = CType(domain.CreateInstanceAndUnwrap(GetType(RequestRunner).Assembly.FullName, GetType(RequestRunner).FullName), RequestRunner)
            Assert.Equal("ann ann True", runner.Run(42))
            Assert.Equal("bob bob False", runner.Run(0))
        Finally
            AppDomain.Unload(domain)
            IO.Directory.Delete(site, True)
        End Try
    End Sub

End Class
