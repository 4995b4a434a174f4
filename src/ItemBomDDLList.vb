' Loads ItemBomDDL objects from a data reader, one per row, and can expose them as a list of
' MxBusinessObject.
Imports System
Imports RENVATEC.Utilities
Imports System.Collections.Generic
Imports Brinofen.Common.Security

Imports Microsoft.VisualBasic

<Serializable()>
Public Class ItemBomDDLList
    Inherits List(Of ItemBomDDL)

#Region " Class Constructors "
    Public Sub New()
        MyBase.New()

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()

        While reader.Read()
            ' False keeps the reader open for the next row; it is closed below once Read returns
            ' False.
            MyBase.Add(New ItemBomDDL(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

#End Region

#Region " Overridden Functions "

#Region " MxBusinessObjects List "
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray)
    End Function

#End Region

#End Region

End Class
