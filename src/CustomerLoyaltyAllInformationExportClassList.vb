' Loads rows from a data reader into a typed list of CustomerLoyaltyAllInformationExportClass
' entries, and gives a shared-reference base list, a data-reader view and an element-by-element
' copy of that list.
Imports Brinofen.Common.Domain


<Serializable()> _
Public Class CustomerLoyaltyAllInformationExportClassList
	Inherits List(Of CustomerLoyaltyAllInformationExportClass)

	Public Sub New()
           MyBase.New()
	End Sub  

	Public Sub New(ByVal reader As IDataReader)
		Me.New(reader, True)
	End Sub

	Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
           MyBase.New()
           Try
               ' Each element is built with closeAfterRead False, so this constructor alone
               ' decides when the reader closes. The Finally closes it even if building an element
               ' throws, but only when the caller asked for it.
               While reader.Read
                   Me.Add(New CustomerLoyaltyAllInformationExportClass(reader, False))
               End While
           Finally
               If Not reader.IsClosed AndAlso closeAfterRead Then reader.Close()
           End Try
	End Sub

       Public Function ToBaseList() As List(Of EntityBase)
           ' ToArray copies references only, so the returned list shares these entities.
           Return New List(Of EntityBase)(Me.ToArray)
       End Function

       Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerLoyaltyAllInformationExportClass)
           Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of CustomerLoyaltyAllInformationExportClass)(Me, CustomerLoyaltyAllInformationExportClass.ReaderPropertyInformation)
       End Function

       Public Function Copy() As CustomerLoyaltyAllInformationExportClassList
           Dim result As New CustomerLoyaltyAllInformationExportClassList
           For Each item As CustomerLoyaltyAllInformationExportClass In Me
               result.Add(New CustomerLoyaltyAllInformationExportClass(item))
           Next
           Return result
       End Function
End Class
