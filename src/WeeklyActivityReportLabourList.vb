Imports System.Collections
Imports System.Xml.Serialization
Imports Brinofen.Common.Domain
''' <summary>
''' List of WeeklyActivityReportLabour that can be loaded from a reader or a DataTable, copied,
''' or exposed as a data reader.
''' </summary>
<Serializable()> _
Public Class WeeklyActivityReportLabourList
    Inherits Generic.List(Of WeeklyActivityReportLabour)
#Region "CONSTRUCTORS"
    ''' <summary>
    ''' Creates a new, empty list of WeeklyActivityReportLabour.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Creates a new list of WeeklyActivityReportLabour and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader)
        Me.New(reader, True)
    End Sub
    ''' <summary>
    ''' Creates a new list of WeeklyActivityReportLabour and fills it with data from an IDataReader.
    ''' </summary>
    ''' <param name="reader">The reader to get the data from.</param>
    ''' <param name="closeAfterRead">Whether or not the reader should be closed before this function exits.</param>
    Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)

        Try
            Do While reader.Read()
                ' Passes False because the item constructor closes the reader when told to, which
                ' would end this loop after one row.
                Me.Add(New WeeklyActivityReportLabour(reader, False))
            Loop
        Finally
            ' With closeAfterRead False, the reader is left open after its last row and the caller
            ' must close it.
            If Not reader.IsClosed AndAlso closeAfterRead Then
                reader.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new list of WeeklyActivityReportLabour and fills it with data from a DataTable.
    ''' </summary>
    ''' <param name="table">The DataTable to get the data from.</param>
    Public Sub New(ByVal table As DataTable)
        ' Adds one item per row in table order; an empty table gives an empty list. The table
        ' itself is not modified.
        For Each row As DataRow In table.Rows
            Me.Add(New WeeklyActivityReportLabour(row))
        Next
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Creates a new, typed list of Entity objects from the existing list of WeeklyActivityReportLabours.
    ''' </summary>
    Public Function ToBaseList() As List(Of Brinofen.Common.Domain.EntityBase)
        Return New List(Of EntityBase)(Me.ToArray())
    End Function

#End Region
#Region "Functions"

    Public Function CreateReader() As RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyActivityReportLabour)
        Return New RENVATEC.Utilities.MxBusinessObjectDataReader(Of WeeklyActivityReportLabour)(Me, WeeklyActivityReportLabour.ReaderPropertyInformation)
    End Function
    ''' <summary>
    ''' Creates a new list of WeeklyActivityReportLabour objects and copies data from the old ist into the new WeeklyActivityReportLabours.
    ''' </summary>
    Public Function Copy() As WeeklyActivityReportLabourList
        Dim new_list As New WeeklyActivityReportLabourList
        For Each item As WeeklyActivityReportLabour In Me
            ' Each copy is a separate instance with the same values. OnPropertyChanged fires
            ' on it during construction.
            new_list.Add(New WeeklyActivityReportLabour(item))
        Next

        Return new_list
    End Function
#End Region
End Class
