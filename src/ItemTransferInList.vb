''' <summary>
''' Represents List of transfer-ins
''' </summary>
''' <remarks>
''' This class actually is composed of collection of <see cref="ItemTransferIn">Brinofen Item transfer ins</see>. 
''' </remarks>    
<Serializable()> _
Public Class ItemTransferInList
    Inherits List(Of ItemTransferIn)

#Region " Constructors "
    ''' <summary>
    ''' Initializes an instance of this class
    ''' </summary>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Initializes an instance of this class
    ''' </summary>
    Public Sub New(ByVal collection As IEnumerable(Of ItemTransferIn))
        ' The elements are copied into a new list. Later adds or removals on the source
        ' collection do not affect this one.
        MyBase.New(collection)
    End Sub
#End Region

#Region " Data Reader Constructor "
    ''' <summary>
    ''' Initializes an instance of List of <see cref="ItemTransferIn">ItemTransferIn</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>        
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Initializes an instance of List of <see cref="ItemTransferIn">ItemTransferIn</see> object from the supplied data reader
    ''' </summary>
    ''' <param name="reader">Data reader that holds the data to copy</param>
    ''' <param name="closeAfterRead">Flag indicates whether reader object will be closed after this operation</param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' Each row becomes one item, and no rows gives an empty list. Items are built with
        ' False so that none of them closes the shared reader mid-loop.
        Try
            Do While reader.Read()
                Me.Add(New ItemTransferIn(reader, False))
            Loop
        Finally
            ' When closeAfterRead is False, the reader stays open and remains the caller's to
            ' close.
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
        ' This returns a separate list. Adding to or removing from it leaves this list
        ' unchanged.
        Return New List(Of Common.Domain.EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Returns a typed data reader for this collection of objects. 
    ''' </summary>
    ''' <returns>A <see cref="RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemTransferIn)">typed</see> 
    ''' <see cref="IDataReader">data reader</see> for this collection of objects.</returns>        
    ''' <seealso cref="ReaderPropertyInformation()"/>
    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemTransferIn)
        ' The columns come from ItemTransferIn.ReaderPropertyInformation, so the reader
        ' exposes only those properties.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ItemTransferIn)(Me, ItemTransferIn.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Creates a copy of this list
    ''' </summary>
    ''' <returns>Newly created copy of this list</returns>
    ''' <remarks>
    ''' This method creates deep copy of the list by calling the clone method on each 
    ''' <see cref="ItemTransferIn">ItemTransferIn</see> object. The created list will contain
    ''' the cloned objects.
    ''' </remarks>
    Public Function Copy() As ItemTransferInList
        Dim newList As New ItemTransferInList
        For Each item As ItemTransferIn In Me
            ' The copy constructor makes a new ItemTransferIn for each element.
            newList.Add(New ItemTransferIn(item))
        Next
        Return newList
    End Function

End Class
