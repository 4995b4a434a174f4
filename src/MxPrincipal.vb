Imports System
Imports System.Web
Imports System.Security.Principal

''' <summary>
''' Principal that carries an MxProfile, so that MxProfile.Current can find a profile through
''' Thread.CurrentPrincipal.
''' </summary>
Public Class MxPrincipal
  Implements IPrincipal

  Sub New(ByVal identity As IIdentity, ByVal mxProfile As MxProfile)
    Me._identity = identity
    Me._mxProfile = mxProfile
  End Sub

  ''' <summary>
  ''' Always False, so role checks against this principal never grant a role.
  ''' </summary>
  Public Function IsInRole(ByVal role As String) As Boolean Implements System.Security.Principal.IPrincipal.IsInRole
    Return False
  End Function

  Private _identity As System.Security.Principal.IIdentity
  Public ReadOnly Property Identity() As System.Security.Principal.IIdentity Implements System.Security.Principal.IPrincipal.Identity
    Get
      Return _identity
    End Get
  End Property

  Private _mxProfile As MxProfile
  Public ReadOnly Property Profile() As MxProfile
    Get
      Return _mxProfile
    End Get
  End Property


End Class
