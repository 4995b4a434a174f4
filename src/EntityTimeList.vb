' Holds EntityTime objects in a list that starts empty, copies another sequence or takes every
' remaining row of an IDataReader. It offers an EntityBase list view, an
' MxBusinessObjectDataReader over the items, and a copy with new element instances.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityTimeList
	Inherits List(Of EntityTime)

#Region " Class Member Declarations "
   '--none--
#End Region

#Region " Constructors "

#Region " Default "
   Public Sub New()
     MyBase.New()
   End Sub
   Public Sub New(collection As IEnumerable(Of EntityTime))
       MyBase.New(collection)
   End Sub
#End Region

#Region " IDataReader "

   Public Sub New(ByVal reader As IDataReader)

     Me.New(reader, True)

   End Sub

   ''' <summary>
   ''' Reads until Read returns False; the Finally closes the reader only when closeAfterRead is
   ''' True and it is still open, including when building an item throws.
   ''' </summary>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
     MyBase.New()

     ' Must advanced to next record because
     '   ExecuteReader positions just before 
     '   start of stream.
     '
     Dim i As EntityTime
     Try
       While reader.Read
         i = New EntityTime(reader, False)

         MyBase.Add(i)
       End While
     Finally
       If Not reader.IsClosed Then
         If closeAfterRead Then reader.Close()
       End If
     End Try
   End Sub

#End Region


#End Region

#Region " Base Object List Conversion Support "

   Public Function ToBaseList() As List(Of EntityBase)
     Return New List(Of EntityBase)(ToArray())
   End Function


   Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityTime)

     Return New MxBusinessObjectDataReader(Of EntityTime)(Me, EntityTime.ReaderPropertyInformation())

   End Function


   ''' <summary>
   ''' Each element goes through the EntityTime constructor that takes an EntityTime, so the
   ''' returned list holds new objects, not this list's references.
   ''' </summary>
   Public Function Copy() As EntityTimeList
     Dim copyCommunitiesList As New EntityTimeList

     For Each time As EntityTime In Me
       Dim newTime As New EntityTime(time)

       copyCommunitiesList.Add(newTime)
     Next

     Return copyCommunitiesList
   End Function

#End Region

 End Class
