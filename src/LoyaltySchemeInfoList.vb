''' <summary>
''' Collects LoyaltySchemeInfo records, either from an enumerable or by reading every remaining row
''' of an IDataReader, and returns them as an EntityBase list, as a business-object data reader over
''' PropertyInformation's properties, or as a copy whose items are new instances.
''' </summary>
<Serializable()> _
Public Class LoyaltySchemeInfoList
    Inherits List(Of LoyaltySchemeInfo)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal collection As IEnumerable(Of LoyaltySchemeInfo))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Each row is built with closeAfterRead False so the loop keeps the reader open; the Finally
    ''' closes it only when requested and still open, even if building a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While (reader.Read())
                MyBase.Add(New LoyaltySchemeInfo(reader, False))
            End While
        Finally
            If (reader.IsClosed = False) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeInfo)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of LoyaltySchemeInfo)(Me, LoyaltySchemeInfo.ReaderPropertyInformation())
    End Function

    Public Function Copy() As LoyaltySchemeInfoList
        Dim list As New LoyaltySchemeInfoList()

        For Each item As LoyaltySchemeInfo In Me
            list.Add(New LoyaltySchemeInfo(item))
        Next

        Return list
    End Function
End Class
