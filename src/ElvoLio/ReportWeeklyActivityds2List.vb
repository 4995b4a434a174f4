' Builds a typed list of ReportWeeklyActivityds2 records from an IDataReader or a DataTable. It
' can hand the same items back as a general MxBusinessObject list or as an
' MxBusinessObjectDataReader.
Imports System.Data
Imports RENVATEC.Utilities
Imports RENVATEC.Utilities.PropertyInfoCollection


Namespace ElvoLio
#Region "Base"

    <Serializable()> _
    Public Class ReportWeeklyActivityds2List
        Inherits System.Collections.Generic.List(Of ReportWeeklyActivityds2)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal reader As IDataReader, Optional closeAfterRead As Boolean = True)
            MyBase.New()
            Try
                ' Each Read advances to the next record and adds one item, so an empty result
                ' gives an empty list. The Finally closes the reader even if a row fails, but only
                ' when closeAfterRead is True, so a caller passing False keeps its reader open.
                While reader.Read
                    Me.Add(New ReportWeeklyActivityds2(reader, False))
                End While
            Finally
                If Not reader.IsClosed Then
                    If closeAfterRead Then
                        reader.close()
                    End If
                End If
            End Try
        End Sub

        Public Sub New(ByVal table As DataTable)
            MyBase.new()
            Dim row As DataRow
            ' Rows are added in table order; a table with no rows yields an empty list.
            For Each row In table.Rows
                Me.Add(New ReportWeeklyActivityds2(row))
            Next
        End Sub

        Public Function ToBusinessObjectList() As System.Collections.Generic.List(Of MxBusinessObject)
            ' The new list holds the same item references, so adding or removing entries there
            ' leaves this list unchanged.
            Return New System.Collections.Generic.List(Of MxBusinessObject)(Me.ToArray)
        End Function

        ''' <summary>
        '''     Creates a reader from a collection of business object instances.
        ''' </summary>
        ''' <returns>
        '''     A <see cref="MxBusinessObjectDataReader" /> to enumerate the business objects
        '''     of the list.
        ''' </returns>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of ReportWeeklyActivityds2)
            Return New MxBusinessObjectDataReader(Of ReportWeeklyActivityds2)(Me, ReportWeeklyActivityds2.ReaderPropertyInformation())
        End Function

    End Class
#End Region
End Namespace
