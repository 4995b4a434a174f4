' Holds an ordered list of Form instances, read one per row from a data reader. It can be turned
' into an MxBusinessObject list, into an MxBusinessObjectDataReader over
' Form.ReaderPropertyInformation, or into a copy made of cloned forms.
Imports System.Collections.Generic
Imports RENVATEC.Utilities

Namespace BaseSystem.Forms

<Serializable()> _
Public Class FormList
    Inherits List(Of Form)

#Region " Constructors "

    ''' <summary>
    ''' Basic Constructor
    ''' </summary>
    Public Sub New()
        'nothing
    End Sub

    ''' <summary>
    ''' Read All FormList from a DataReader
    ''' </summary>
    ''' <param name="reader"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            While (reader.Read())
                ' Passing False keeps the reader open across rows.
                Me.Add(New Form(reader, False))
            End While
        Finally
            ' Closes only when requested and still open, and this also runs after a row throws.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " To Array Methods "

    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        ' The new list holds the same Form instances, not copies.
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of Form)
        Return New MxBusinessObjectDataReader(Of Form)(Me, Form.ReaderPropertyInformation)
    End Function

#End Region

#Region " Other Methods "

    Public Function Copy() As FormList
        Dim newList As New FormList
        For Each item As Form In Me
            ' The clone constructor gives the copy its own Form instances.
            newList.Add(New Form(item))
        Next
        Return newList
    End Function

#End Region

End Class

End Namespace
