Namespace Global.Brinofen.XsltExports.BusinessObjects

    ''' <summary>
    ''' One place that an XSLT export task sends its output to.
    ''' </summary>
    <Serializable()> _
    Public Class XsltExportDestination

    End Class

End Namespace
