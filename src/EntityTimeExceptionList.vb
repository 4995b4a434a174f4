' Holds EntityTimeException records built empty, from an existing sequence, or by reading every
' row of a data reader. The list can be turned into a base-type list, a data reader, or a copy.
Imports System.Collections.Generic
Imports System.Data
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Xml.Serialization


<Serializable()> _
Public Class EntityTimeExceptionList
    Inherits List(Of EntityTimeException)

#Region "CONSTRUCTOR(S) AND FINALIZER(s)"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of EntityTimeException))
        ' Only the item references are copied, so the records themselves are shared with the
        ' sequence.
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    '''     Creates a new object from a data reader. If closeAfterRead is sent as false,
    '''     then the caller is responsible for closing the reader after calling this constructor.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        ' Fill the list here for the time being...
        Try
            While reader.Read()
                ' Passing False keeps the reader open for the next Read. Rows loaded this way
                ' leave both channel lists as Nothing.
                Me.Add(New EntityTimeException(reader, False))
            End While
        Finally
            If reader.IsClosed = False Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "CONVERSION TO OTHER COLLECTIONS"

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray())
    End Function

#End Region

#Region "CREATING READERS FOR LISTS"

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityTimeException)
        Return New MxBusinessObjectDataReader(Of EntityTimeException)(Me, EntityTimeException.ReaderPropertyInformation())
    End Function

#End Region

#Region "Copy"
    Public Function Copy() As EntityTimeExceptionList
        Dim newList As New EntityTimeExceptionList()
        For Each item As EntityTimeException In Me
            ' Each record gets a new object, but the copy constructor shares the child channel
            ' lists with the original.
            newList.Add(New EntityTimeException(item))
        Next
        Return newList
    End Function

#End Region

End Class
