' Loads product property templates from a data reader, one per row, and hands the list back either
' as base entities or as a reader over its items.
Imports System.Collections.Generic
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Extensions


#If TARGET_DB <> "INFORMIX" Then
Imports System.Data.SqlClient
#Else
Imports IBM.Data.Informix
#End If

Namespace ProductManager

    <Serializable()> _
    Public Class ProductPropertyTemplateList
        Inherits List(Of ProductPropertyTemplate)

        Public Sub New()
            MyBase.New
        End Sub

        ''' <summary>
        ''' Closes the reader after reading.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Rows are read until Read returns False. The Finally block closes the reader even when a
        ''' row fails, but only if closeAfterRead is set and the reader is still open, so passing
        ''' False leaves the reader with the caller.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New
            Try
                Do While reader.Read = True
                    Me.Add(New ProductPropertyTemplate(reader, False))
                Loop
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.Close
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductPropertyTemplate)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ProductPropertyTemplate)(Me, ProductPropertyTemplate.ReaderPropertyInformation())
        End Function

    End Class

End Namespace
