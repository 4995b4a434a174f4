' Typed list of VendorItemEntityRule that can be filled from every row of an IDataReader, widened
' to an EntityBase list, or exposed again as a data reader over its items.
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data
Imports Brinofen.Common.Domain

<Serializable()> _
Public Class VendorItemEntityRuleList
    Inherits System.Collections.Generic.List(Of VendorItemEntityRule)

    Public Sub New()

    End Sub

    Public Sub New(ByVal collection As System.Collections.Generic.IEnumerable(Of VendorItemEntityRule))
        MyBase.New(collection)
    End Sub

    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub

    ''' <summary>
    ''' Rows are built with closeAfterRead False so the reader stays open for the next Read; the
    ''' Finally block closes it once, only if closeAfterRead is True and it is still open, even when
    ''' a row throws.
    ''' </summary>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While reader.Read()
                Me.Add(New VendorItemEntityRule(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then
                If closeAfterRead Then
                    reader.Close()
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Copies the references into a new list, so the items themselves are shared with this list.
    ''' </summary>
    Public Function ToBaseList() As List(Of EntityBase)
        Return New List(Of EntityBase)(Me.ToArray)
    End Function

    ''' <summary>
    ''' Uses ReaderPropertyInformation as the property set the reader exposes.
    ''' </summary>
    Public Function CreateReader() As MxBusinessObjectDataReader(Of VendorItemEntityRule)
        Return New MxBusinessObjectDataReader(Of VendorItemEntityRule)(Me, VendorItemEntityRule.ReaderPropertyInformation)
    End Function

End Class
