''' <summary>
''' Keeps LoyaltyPollingInformation items in an ordinary list that can be widened to a base-type
''' list or served as a data reader.
''' </summary>
<Serializable()> _
Public Class LoyaltyPollingInformationList
    Inherits System.Collections.Generic.List(Of LoyaltyPollingInformation)

    Public Sub New()
        MyBase.New()
    End Sub

#Region "ToBaseList"
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function
#End Region

#Region " CreateReader "
    ''' <summary>
    ''' Takes the reader's properties, and their order, from
    ''' LoyaltyPollingInformation.ReaderPropertyInformation.
    ''' </summary>
    Public Function CreateReader() As Renvatec.Utilities.MxBusinessObjectDataReader(Of LoyaltyPollingInformation)
        Return New Renvatec.Utilities.MxBusinessObjectDataReader(Of LoyaltyPollingInformation)(Me, LoyaltyPollingInformation.ReaderPropertyInformation())
    End Function
#End Region


End Class
