Namespace Sales


    ''' <summary>
    ''' List of PriceTemplateDetail built from a reader. Adds export-reader, snapshot and
    ''' element-by-element copy helpers.
    ''' </summary>
    <Serializable()>
    Public Class PriceTemplateDetailList
        Inherits List(Of PriceTemplateDetail)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads every remaining row, so an empty reader yields an empty list. Each row passes
        ''' False, and the reader is closed only here, after the loop, when closeAfterRead is True
        ''' and it is still open.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Try
                While (reader.Read())
                    Me.Add(New PriceTemplateDetail(reader, False))
                End While
            Finally
                If (Not reader.IsClosed) Then
                    If (closeAfterRead) Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub

        ''' <summary>
        ''' Typed list to untyped list of Domain objects
        ''' </summary>
        ''' <returns>
        ''' Returns a List of Domain objects
        ''' </returns>
        Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
            ' This is a snapshot of the current items. Items added to this list later do not
            ' appear in it.
            Return New List(Of Brinofen.Common.Domain.EntityBase)(Me.ToArray)
        End Function

        Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of PriceTemplateDetail)
            Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of PriceTemplateDetail)(Me, PriceTemplateDetail.ReaderPropertyInformation)
        End Function

        ''' <summary>
        ''' Provide a deep clone of this instance of the PriceTemplateDetailList
        ''' </summary>
        ''' <returns>
        ''' Returns a deep clone of this instance of the PriceTemplateDetailList.
        ''' </returns>
        Public Function Copy() As PriceTemplateDetailList
            ' Setup
            Dim retVal As New PriceTemplateDetailList

            ' Copy All of instances from current list using Copy Constructor
            For Each f As PriceTemplateDetail In Me
                ' Each element goes through the PriceTemplateDetail(f) constructor, so the new
                ' list holds new instances rather than shared references.
                retVal.Add(New PriceTemplateDetail(f))
            Next

            Return retVal
        End Function

    End Class

End Namespace
