' Holds EntityCharacteristic rows in a List and moves them between an IDataReader, a plain
' EntityBase list and a business-object reader used for bulk insert. The reader constructor steps
' through the rows and builds each item without closing the reader. It then closes the reader once
' in Finally, and only if closeAfterRead is True and the reader is still open.
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace BaseSystem.Characteristics
    ''' <summary>
    ''' EntityCharacteristicList holds a collection of the EntityCharacteristics
    ''' </summary>
    <Serializable()> _
    Public Class EntityCharacteristicList
        Inherits System.Collections.Generic.List(Of EntityCharacteristic)

        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of EntityCharacteristic))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While reader.Read
                    Me.Add(New EntityCharacteristic(reader, False))
                End While
            Finally
                ' Finally runs even when building an item throws, so a reader passed with True is
                ' still closed on failure.
                If Not reader.IsClosed Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        Public Function ToBaseList() As System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)
            Return New System.Collections.Generic.List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As MxBusinessObjectDataReader(Of EntityCharacteristic)
            Return New MxBusinessObjectDataReader(Of EntityCharacteristic)(Me, EntityCharacteristic.ReaderPropertyInformation)
        End Function

        Public Function Copy() As EntityCharacteristicList
            Dim newList As New EntityCharacteristicList()
            For Each item As EntityCharacteristic In Me
                ' Each item is rebuilt through the copy constructor, so changing an entry in the
                ' copy leaves the original list's entry untouched.
                newList.Add(New EntityCharacteristic(item))
            Next

            Return newList
        End Function


    End Class
End Namespace
