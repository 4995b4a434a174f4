' Reads CashUpSettings rows from a reader into a list and converts it to a base-typed list or a
' data reader over its items.
Imports System.Xml.Serialization
Imports RENVATEC.Utilities
Imports Brinofen.Common.Domain


#Region "CashUpSettingsList"
<Serializable()> _
Public Class CashUpSettingsList
    Inherits List(Of CashUpSettings)

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        ' The one-argument form always closes the reader afterwards.
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        'Get the resultSet and convert it into a list
        Try
            While reader.Read
                Me.Add(New CashUpSettings(reader, False))
            End While
        Finally
            'close the reader if necessary
            If Not reader.IsClosed Then
                ' Closing is skipped when the reader is already closed, or when the caller keeps
                ' ownership of it by passing False.
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region "Methods"

    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of CashUpSettings)
        Return New MxBusinessObjectDataReader(Of CashUpSettings)(Me, CashUpSettings.ReaderPropertyInformation())
    End Function

#End Region

End Class
#End Region
