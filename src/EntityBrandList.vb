' A typed list of EntityBrand that can be filled from a data reader, turned into a base-type list
' or a reader, and duplicated.
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> _
Public Class EntityBrandList
    Inherits System.Collections.Generic.List(Of EntityBrand)

#Region " Constructors "

    Public Sub New()

    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)

        Try
            While reader.Read
                ' Each row becomes one EntityBrand built with closeAfterRead False, so only this
                ' list decides when the reader is closed.
                MyBase.Add(New EntityBrand(reader, False))
            End While
        Finally
            ' Runs even when building a row throws. It closes the reader only when it is still
            ' open and closing was requested.
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try

    End Sub

#End Region


#Region " Methods "
    Public Function ToBaseList() As List(Of EntityBase)

        ' The new list holds the same element objects as this one.
        Return New List(Of EntityBase)(Me.ToArray)

    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityBrand)
        Return New MxBusinessObjectDataReader(Of EntityBrand)(Me, EntityBrand.ReaderPropertyInformation)
    End Function

    Public Overloads Function Copy() As EntityBrandList

        Dim destinationList As New EntityBrandList

        For Each brand As EntityBrand In Me
            ' Each element is rebuilt through the copy constructor, so editing the copy leaves the
            ' original entries untouched.
            destinationList.Add(New EntityBrand(brand))
        Next

        Return destinationList

    End Function

#End Region

End Class
