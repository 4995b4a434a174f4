' Holds AccountExportTransferFranchisee records filled from every row of an IDataReader, and can
' copy them into a list typed as MxBusinessObject.
Imports System.Collections.Generic

#Region " AccountExportTransferFranchiseeList "
<Serializable()> _
Public Class AccountExportTransferFranchiseeList
    Inherits List(Of AccountExportTransferFranchisee)
#Region " Public constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        While reader.Read()
            ' Passing False keeps the reader open for the next Read; the reader is closed once,
            ' after the loop ends.
            Me.Add(New AccountExportTransferFranchisee(reader, False))
        End While
        If Not reader.IsClosed Then
            reader.Close()
        End If
    End Sub
#End Region

#Region "conversion methods"

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function
#End Region

End Class
#End Region
