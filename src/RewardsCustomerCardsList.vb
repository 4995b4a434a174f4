' Holds RewardsCustomerCards objects in a typed List and can fill it from a data reader, one
' object per row. Copy returns a new list of new objects made through the RewardsCustomerCards
' copy constructor. ToBaseList returns a new list over the same objects, typed as EntityBase.
' CreateReader wraps this list with RewardsCustomerCards.ReaderPropertyInformation.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports Brinofen.Common.Data


''' <summary>
   ''' Contains a strongly typed <see cref="List"></see> of Rewards Customer Card objects.
   ''' </summary>
<Serializable()> Public Class RewardsCustomerCardsList

       Inherits List(Of RewardsCustomerCards)

#Region " Constructors "

       Sub New()


       End Sub

       Sub New(ByVal collection As IEnumerable(Of RewardsCustomerCards))
           MyBase.New(collection)
       End Sub

       Sub New(ByVal reader As IDataReader)
           Me.New(reader, True)
       End Sub

       ''' <summary>
       ''' Each row is passed on with False for closing. The Finally block runs even when a row
       ''' throws, and it closes the reader only when closeAfterRead is True and the reader is still
       ''' open; with False the caller must close it.
       ''' </summary>
       Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)

           Try
               While reader.Read

                   Add(New RewardsCustomerCards(reader, False))

               End While
           Finally
               If reader.IsClosed = False Then
                   If closeAfterRead = True Then reader.Close()
               End If
           End Try

       End Sub

#End Region

#Region " ToBaseList "

       Public Function ToBaseList() As List(Of EntityBase)

           Return New List(Of EntityBase)(ToArray)

       End Function

#End Region

#Region " CreateReader "

       Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of RewardsCustomerCards)

           Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of RewardsCustomerCards)(Me, RewardsCustomerCards.ReaderPropertyInformation)

       End Function

#End Region

#Region " Copy "
       ''' <summary>
       ''' Copy List Items.
       ''' </summary>
       Public Shadows Function Copy() As RewardsCustomerCardsList

           Dim _l As New RewardsCustomerCardsList

           For Each _item As RewardsCustomerCards In Me

               _l.Add(New RewardsCustomerCards(_item))

           Next

           Return _l

       End Function
#End Region

End Class
