' Holds a list of NumberRangeAccountsLink objects filled from every row of an IDataReader, and
' converts back to a base-type list or to a reader described by
' NumberRangeAccountsLink.PropertyInformation.
Imports System.Collections.Generic
Imports System.Xml.Serialization
Imports RENVATEC.Utilities

#Region "NumberRangeAccountsLink"


<Serializable()> _
Public Class NumberRangeAccountsLinkList
    Inherits List(Of NumberRangeAccountsLink)

    Public Sub New()
        MyBase.new()
    End Sub

    ''' <summary>
    ''' Each item is built with closeAfterRead False so the reader stays open across rows; it is
    ''' closed only after the last row.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        While reader.Read
            MyBase.Add(New NumberRangeAccountsLink(reader, False))
        End While
        If Not reader.IsClosed Then reader.Close()
    End Sub

#Region "Conversions/Accessors"
    Public Function ToBusinessObjectList() As List(Of MxBusinessObject)
        Return New List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As MxBusinessObjectDataReader(Of NumberRangeAccountsLink)
        Return New MxBusinessObjectDataReader(Of NumberRangeAccountsLink)(Me, NumberRangeAccountsLink.PropertyInformation)
    End Function
#End Region
End Class

#End Region
