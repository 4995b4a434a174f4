Option Strict On

Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

Namespace Sales
   Partial Public Class SellingSkillsReportLine
      Inherits EntityBase

   End Class
End Namespace
