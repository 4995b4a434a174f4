''' <summary>
''' Fills a list of SchedulePayScaleType from every remaining row of an IDataReader, closing the
''' reader in a Finally block even if a row fails, and can copy its items into a list of
''' MxBusinessObject.
''' </summary>
<Serializable()> _
Public Class SchedulePayScaleTypeList
    Inherits System.Collections.Generic.List(Of Brinofen.BusinessObjects.SchedulePayScaleType)

#Region "Constructors\Destructor"

    Public Sub New()

    End Sub

    Public Sub New(ByVal reader As IDataReader)
        Try
            Do While (reader.Read)
                MyBase.Add(New SchedulePayScaleType(reader, False))
            Loop
        Finally
            If Not reader.IsClosed Then reader.Close()
        End Try
    End Sub

#End Region

    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

End Class
