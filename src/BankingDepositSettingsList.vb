Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports System.Data.SqlClient

''' <summary>
''' List of BankingDepositSettings entities
''' </summary>
<Serializable()>
Public Class BankingDepositSettingsList
    Inherits List(Of BankingDepositSettings)

    Public Sub New()
        Call MyBase.New()
    End Sub

    Public Sub New(collection As System.Collections.Generic.IEnumerable(Of BankingDepositSettings))
        Call MyBase.New(collection)
    End Sub

    Public Sub New(reader As IDataReader)
        MyClass.New(reader, True)
    End Sub

    ''' <summary>
    ''' Calls Read before each row, so rows the caller has already read are skipped. Each item
    ''' is built with closeAfterRead False so the shared reader stays open for the next row.
    ''' </summary>
    Public Sub New(reader As IDataReader, closeAfterRead As Boolean)
        Try
            While reader.Read()
                Call MyBase.Add(New BankingDepositSettings(reader, False)) 'Mark this as false so we can keep reading till we hit the last record.
            End While
        Finally
            ' The reader is closed only when the caller asked for it, so passing False leaves the
            ' caller responsible for closing it.
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    Call reader.Close()
                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Converts the list to a list of base object list.
    ''' </summary>
    ''' <returns></returns>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(ToArray())
    End Function

    ''' <summary>
    ''' The reader walks this list using the property information that BankingDepositSettings
    ''' supplies.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of BankingDepositSettings)
        Return New MxBusinessObjectDataReader(Of BankingDepositSettings)(Me, BankingDepositSettings.ReaderPropertyInformation())
    End Function

End Class
