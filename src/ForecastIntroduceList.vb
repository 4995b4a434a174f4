' Builds and holds a list of ForecastIntroduce objects: from each remaining reader row with the
' reader closed at the end, as an MxBusinessObject list, wrapped in MxBusinessObjectDataReader, or
' as a separate copy.
#Region " Imports "
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities
#End Region


<Serializable()>
Public Class ForecastIntroduceList
    Inherits List(Of ForecastIntroduce)

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal reader As IDataReader)
        MyBase.New()
        While reader.Read()
            Me.Add(New ForecastIntroduce(reader, False))
        End While

        If reader.IsClosed = False Then
            reader.Close()
        End If
    End Sub

    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of ForecastIntroduce)
        ' Hands this list and ForecastIntroduce's reader property information to the wrapper, so
        ' the wrapper sees later changes to this same list.
        Return New MxBusinessObjectDataReader(Of ForecastIntroduce)(Me, ForecastIntroduce.ReaderPropertyInformation())
    End Function

    ''' <summary>
    ''' The new list is a separate List instance whose entries each come from the ForecastIntroduce
    ''' constructor that takes an existing item.
    ''' </summary>
    Public Function Copy() As ForecastIntroduceList
        Dim copyList As New ForecastIntroduceList
        For Each item As ForecastIntroduce In Me
            copyList.Add(New ForecastIntroduce(item))
        Next
        Return copyList
    End Function

End Class
