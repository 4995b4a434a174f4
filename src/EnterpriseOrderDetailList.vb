' Holds an ordered list of EnterpriseOrderDetail rows, filled from a data reader and exposed again
' as a base list, a data reader or a copy. The reader constructor builds one detail per Read and
' passes False so no row closes the reader; closing is left to the Finally block.
Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities

<Serializable()> Public Class EnterpriseOrderDetailList
    Inherits System.Collections.Generic.List(Of EnterpriseOrderDetail)


#Region " Constructors "


    Public Sub New()
        MyBase.New()
    End Sub


    Public Sub New(ByVal reader As IDataReader)

        Me.New(reader, True)

    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read

                Me.Add(New EnterpriseOrderDetail(reader, False))

            End While
        Finally
            ' Runs even if building a row throws. The IsClosed check skips a reader that is
            ' already closed, and a reader is closed only when closeAfterRead asks for it.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try

    End Sub


#End Region

#Region " Methods and Functions "


    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of EnterpriseOrderDetail)
        Return New MxBusinessObjectDataReader(Of EnterpriseOrderDetail)(Me, EnterpriseOrderDetail.ReaderPropertyInformation)
    End Function

    ''' <summary>
    ''' Builds each element through the copy constructor, and the fields hold only values and
    ''' strings, so editing the copy leaves the original untouched.
    ''' </summary>
    Public Function Copy() As EnterpriseOrderDetailList
        Dim l As New EnterpriseOrderDetailList

        For Each item As EnterpriseOrderDetail In Me
            l.Add(New EnterpriseOrderDetail(item))
        Next

        Return l
    End Function

#End Region

End Class
