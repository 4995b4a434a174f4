Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

''' <summary>
''' Manages a list of AppSettings objects.
''' </summary>
''' <remarks>Created from XSLT template</remarks>
<Serializable()> Public Class AppSettingsList
   Inherits List(Of AppSettings)

#Region "Constructors"

   ''' <summary>
   ''' Creates a new instance of AppSettingsList.
   ''' </summary>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New()
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettingsList.
   ''' </summary>
   ''' <param name="collection">The collection of AppSettings objects to add to the collection</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal collection As IEnumerable(Of AppSettings))
      MyBase.New(collection)
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettingsList.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader)
      ' The single-argument form always closes the reader after the last row.
      Me.New(reader, True)
   End Sub

   ''' <summary>
   ''' Creates a new instance of AppSettingsList.
   ''' </summary>
   ''' <param name="reader">The IDataReader containing the values</param>
   ''' <param name="closeAfterRead">Whether to close the IDataReader after loading the list.</param>
   ''' <remarks>Created from XSLT template</remarks>
   Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
      Try
         While (reader.Read)
            ' False is required here, because AppSettings closes the reader when closeAfterRead is
            ' True. That would close it after the first row and cut the load short.
            MyBase.Add(New AppSettings(reader, False))
         End While
      Finally
         ' see if it should be closed.
         If Not reader.IsClosed Then
            If closeAfterRead Then reader.Close()
         End If
      End Try
   End Sub

#End Region

#Region "Methods"

   ''' <summary>
   ''' Returns a list of the EntityBase objects from this collection. This is a shallow copy operation.
   ''' </summary>
   ''' <returns>A List(Of EntityBaseobject)</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
      ' The elements are shared with this list, not copied.
      Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
   End Function

   ''' <summary>
   ''' Creates an IDataReader that can be used to pass Business Object data to the SQL bulk loader for inserts.
   ''' </summary>
   ''' <returns>An IDataReader</returns>
   ''' <remarks>Created from XSLT template</remarks>
   Public Function CreateReader() As MxBusinessObjectDataReader(Of AppSettings)
      ' The bulk loader receives columns in the order set by AppSettings.PropertyInformation.
      Return New MxBusinessObjectDataReader(Of AppSettings)(Me, AppSettings.ReaderPropertyInformation)
   End Function
#End Region

End Class
