''' <summary>
''' Keeps LoyaltyVoucherImport records in a typed list filled from a data reader or from an existing
''' sequence. The list can be turned into an EntityBase list, into a data reader over its items, or
''' into a copy.
''' </summary>
<Serializable()> _
Public Class LoyaltyVoucherImportList
    Inherits System.Collections.Generic.List(Of LoyaltyVoucherImport)

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' The elements of collection are added in enumeration order, and a Nothing collection throws
    ''' ArgumentNullException from List.
    ''' </summary>
    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of Brinofen.BusinessObjects.LoyaltyVoucherImport))
        MyBase.New(collection)
    End Sub


    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                MyBase.Add(New LoyaltyVoucherImport(reader, False))
            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
        Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltyVoucherImport)
        ' Builds the reader from this list together with the element type's
        ' ReaderPropertyInformation.
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltyVoucherImport)(Me, LoyaltyVoucherImport.ReaderPropertyInformation())
    End Function

    Public Function Copy() As LoyaltyVoucherImportList
        Dim copyList As New LoyaltyVoucherImportList()
        For Each item As LoyaltyVoucherImport In Me
            copyList.Add(New LoyaltyVoucherImport(item))
        Next

        Return copyList
    End Function

End Class
