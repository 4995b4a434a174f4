''' <summary>
''' Holds ReportSavedParameters objects, one per reader row. The Finally closes the reader only when
''' closeAfterRead is True and the reader is still open, which includes the case where an item
''' constructor throws. ToBaseList and CreateReader present the same items as base entities or as a
''' reader over ReportSavedParameters.ReaderPropertyInformation.
''' </summary>
<Serializable()> _
Public Class ReportSavedParametersList
    Inherits List(Of ReportSavedParameters)

#Region " Constructors "

    Public Sub New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        Try
            While reader.Read
                Me.Add( _
                    New ReportSavedParameters(reader, False))

            End While
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub

#End Region

#Region " Methods "

    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportSavedParameters)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of ReportSavedParameters)( _
            Me, ReportSavedParameters.ReaderPropertyInformation)
    End Function

#End Region

End Class
