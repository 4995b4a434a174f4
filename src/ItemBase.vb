Imports RENVATEC.Utilities, Brinofen.Common.Domain
Imports System.data
