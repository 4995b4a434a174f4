' Gathers PettyCashSubType entities, either from an existing sequence or by reading every
' remaining row of an IDataReader. It gives them back as a List(Of EntityBase) or as an
' MxBusinessObjectDataReader paired with PettyCashSubType.ReaderPropertyInformation.
Imports Brinofen.Common.Domain

Namespace Sales
    <Serializable()> _
    Public Class PettyCashSubTypeList
        Inherits List(Of PettyCashSubType)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of PettyCashSubType))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Builds each row with closeAfterRead False so the reader survives the loop. The Finally
        ''' closes it only when closeAfterRead is True and it is still open, including after an
        ''' exception. No rows gives an empty list.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            MyBase.New()
            Try
                While reader.Read
                    MyBase.Add(New PettyCashSubType(reader, False))
                End While
            Finally
                If reader.IsClosed = False Then
                    If closeAfterRead Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Copies the element references into a new list, so list membership is independent but the
        ''' entities are shared.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return New List(Of EntityBase)(ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PettyCashSubType)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PettyCashSubType)(Me, PettyCashSubType.ReaderPropertyInformation())
        End Function

    End Class
End Namespace
