' Turns every remaining row of an IDataReader into a VendorEntity, building each with
' closeAfterRead False so the reader stays open across rows. The list can be copied into a list
' typed by the base class, or exposed again as a data reader whose columns come from
' VendorEntity.ReaderPropertyInformation.
Imports System.Data
Imports Brinofen.Common.Domain

<Serializable()>
Public Class VendorEntityList
    Inherits System.Collections.Generic.List(Of VendorEntity)

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of VendorEntity))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()
        Try
            While reader.Read()
                MyBase.Add(New VendorEntity(reader, False))
            End While
        Finally
            ' Runs even if a row fails to load; a reader that is already closed is left alone, and
            ' passing False leaves closing to the caller.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Custom Methods "

    Public Function ToBaseList() As System.Collections.Generic.List(Of EntityBase)
        Return New System.Collections.Generic.List(Of EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorEntity)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of VendorEntity)(Me, VendorEntity.ReaderPropertyInformation)
    End Function

#End Region

End Class
