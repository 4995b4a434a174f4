Imports Brinofen.Common.Domain

''' <summary>
''' A store's banking header, as OfflineBankingRecord carries it. No file of this code names its columns, so it holds
''' none.
''' </summary>
<Serializable()> _
Public Class Banking
    Inherits EntityBase

    Public Sub New()
    End Sub

End Class
