Imports Brinofen.Common.Domain

''' <summary>
''' One result of a data assurance run (DataAssurance.AssuranceResults). No file of this code reads its fields, so it
''' declares none.
''' </summary>
<Serializable()> _
Public Class DataAssuranceResult
    Inherits EntityBase
End Class
