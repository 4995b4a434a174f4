' Holds SmartSelector objects in a typed List and fills it from a data reader, one object per row.
' Copy makes new objects through the SmartSelector copy constructor. ToBusinessObjectList puts the
' same objects in a list typed as MxBusinessObject. CreateReader builds a data reader over the
' list with SmartSelector.ReaderPropertyInformation.
Imports System.Data
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common
Imports Brinofen.Common.Data
Imports Brinofen.Common.Functions


''' <summary>
   ''' Contains a strongly typed <see cref="List"></see> of SmartSelector objects.
   ''' </summary>
<Serializable()> Public Class SmartSelectorList

       Inherits List(Of SmartSelector)

#Region " Constructors "

       Sub New()


       End Sub

       ''' <summary>
       ''' Each row is built with closeAfterRead False, so the reader stays open across the loop.
       ''' The Finally block runs even if a row throws, and it closes the reader only when
       ''' closeAfterRead (True by default) is set and the reader is still open.
       ''' </summary>
       Sub New( _
           ByVal reader As IDataReader, _
           Optional ByVal closeAfterRead As Boolean = True)

           Try
               While reader.Read
                   Add(New SmartSelector(reader, False))
               End While
           Finally
               If reader.IsClosed = False Then
                   If closeAfterRead = True Then reader.Close()
               End If
           End Try

       End Sub

#End Region

#Region " ToBusinessObjectList "
       ''' <summary>
       ''' Converts to a generic list of MxBusinessObjects.
       ''' </summary>
       Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
           Return New List(Of MxBusinessObject)(ToArray)
       End Function
#End Region

#Region " CreateReader "

       Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SmartSelector)

           Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SmartSelector)(Me, SmartSelector.ReaderPropertyInformation)

       End Function
#End Region

#Region " Copy "
       Public Shadows Function Copy() As SmartSelectorList

           Dim _l As New SmartSelectorList

           For Each _item As SmartSelector In Me

               _l.Add(New SmartSelector(_item))

           Next

           Return _l

       End Function
#End Region

End Class
