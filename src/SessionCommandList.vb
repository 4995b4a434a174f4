' Collects SessionCommand objects from every remaining row of a data reader. It can convert them
' to a list of MxBusinessObject, or wrap them as an MxBusinessObjectDataReader described by
' SessionCommand.ReaderPropertyInformation.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class SessionCommandList
    Inherits System.Collections.Generic.List(Of SessionCommand)

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While reader.Read
                ' False leaves the reader open for the next row; closing is decided once in the
                ' Finally block, which runs even if a row throws.
                MyBase.Add(New SessionCommand(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If (closeAfterRead) Then reader.Close()
            End If
        End Try
    End Sub

    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function


    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of SessionCommand)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of SessionCommand)(Me, SessionCommand.ReaderPropertyInformation)
    End Function

End Class
