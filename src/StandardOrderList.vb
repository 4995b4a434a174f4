' Loads StandardOrder objects from a data reader. It then hands them out as a list of
' MxBusinessObject, or wraps the list itself as an MxBusinessObjectDataReader using
' StandardOrder.ReaderPropertyInformation.
Imports System.Collections.Generic
Imports System.Data
Imports RENVATEC.Utilities

<Serializable()> _
Public Class StandardOrderList
    Inherits System.Collections.Generic.List(Of StandardOrder)

#Region "Constructors\Destructor"

    Public Sub New()

    End Sub ' end sub new

    Public Sub New(ByVal reader As System.Data.IDataReader, Optional ByVal closeAfterRead As Boolean = True)
        Try
            Do While (reader.Read)
                ' False keeps each StandardOrder from closing the reader mid-loop; the Finally
                ' block decides on closing once, and runs even if a row throws.
                MyBase.Add(New StandardOrder(reader, False))
            Loop
        Finally
            If (Not (reader.IsClosed)) Then
                If (closeAfterRead) Then
                    reader.Close()
                End If
            End If
        End Try
    End Sub ' end sub new

#End Region

#Region "Public Methods"

    Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
        ' The new list is a separate list, but it holds the same StandardOrder objects.
        Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
    End Function

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of StandardOrder)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of StandardOrder)(Me, StandardOrder.ReaderPropertyInformation)
    End Function

#End Region

End Class ' end class StandardOrderList
