#Region " Imports "

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Xml
Imports RENVATEC.Utilities

#End Region

''' <summary>
''' A list of UserReport entries. It loads from a data reader, copies item by item, and can be
''' read back as a data reader.
''' </summary>
<Serializable()> _
Public Class UserReportList
    Inherits List(Of UserReport)

#Region " Constructors "
    Public Sub New()
    End Sub


#End Region

#Region " Data Reader Constructor "
    ''' <summary>
    ''' Initializes an instance of List of <see cref="UserReport">UserReport</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>        
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes an instance of List of <see cref="UserReport">UserReport</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>
    ''' <param name="closeAfterRead">Flag indicates whether reader object will be closed after this operation</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row becomes one UserReport, and no rows gives an empty list. Passing False
        ' keeps the reader open for the next row.
        Try
            Do While reader.Read()
                Me.Add(New UserReport(reader, False))
            Loop
        Finally
            ' When closeAfterRead is False, the reader is left open for the caller to close.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Copies list of objects of this type to <see cref="Brinofen.Common.Domain.EntityBase">EntityBase</see>
    ''' objects.
    ''' </summary>        
    Public Function ToBaseList() As List(Of Common.Domain.EntityBase)
        ' The returned list is separate. Changing its membership does not affect this list.
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Returns a typed data reader for this collection of objects. 
    ''' </summary>
    ''' <returns>A <see cref="RENVATEC.Utilities.MxBusinessObjectDataReader(Of UserReport)">typed</see> 
    ''' <see cref="IDataReader">data reader</see> for this collection of objects.</returns>        
    ''' <seealso cref="ReaderPropertyInformation()"/>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of UserReport)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of UserReport)(Me, UserReport.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of this list
    ''' </summary>
    ''' <returns>Newly created copy of this list</returns>
    ''' <remarks>
    ''' This method creates deep copy of the list by calling the clone method on each 
    ''' <see cref="UserReport">UserReport</see> object. The created list will contain
    ''' the cloned objects.
    ''' </remarks>
    Public Function Copy() As UserReportList
        Dim newList As New UserReportList
        For Each item As UserReport In Me
            ' Each element is rebuilt through the UserReport copy constructor, so the copy
            ' holds new instances.
            newList.Add(New UserReport(item))
        Next
        Return newList
    End Function
End Class
