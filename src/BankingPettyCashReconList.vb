' Builds a list of BankingPettyCashRecon records from the rows of a data reader, one record per
' row. It offers three ways back out: a list typed to the base MxBusinessObject, a
' MxBusinessObjectDataReader over the list, and a copy whose elements are newly constructed from
' the originals.
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports RENVATEC.Utilities

<Serializable()> _
Public Class BankingPettyCashReconList
    Inherits List(Of BankingPettyCashRecon)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        MyBase.New()

        Try
            While reader.Read()
                ' False keeps the record constructor from closing the shared reader, so the loop
                ' can go on to the next row.
                Add(New BankingPettyCashRecon(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then reader.Close()
            End If
        End Try
    End Sub

    ''' <summary> Convert to a list of the base record type, can be used
    ''' to populate a control bound to mx.common.domain.entity for example</summary>
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingPettyCashRecon)
        Return New MxBusinessObjectDataReader(Of BankingPettyCashRecon)(Me, BankingPettyCashRecon.ReaderPropertyInformation)
    End Function


    Public Function Copy() As BankingPettyCashReconList
        Dim a As New BankingPettyCashReconList()
        Dim b As BankingPettyCashRecon
        For Each b In Me
            a.Add(New BankingPettyCashRecon(b))
        Next
        Return a
    End Function

End Class
