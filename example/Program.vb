Imports System.Data
Imports Brinofen.BusinessObjects

''' <summary>
''' Loads zones from a table's reader through ZoneList, as the services do with a database reader, then hands
''' them back through CreateReader (as a bulk copy would) and prints what that reader gives.
''' </summary>
Module Program

    Sub Main()
        Dim table As New DataTable()
        table.Columns.Add("ZoneId", GetType(Integer))
        table.Columns.Add("Zone", GetType(String))
        table.Columns.Add("ZoneType", GetType(String))
        table.Columns.Add("ZoneTypeId", GetType(Integer))
        table.Rows.Add(1, "North", "Retail", 7)
        table.Rows.Add(2, "South", "Retail", 7)
        table.Rows.Add(3, "Airport", DBNull.Value, DBNull.Value)

        Dim zones As New ZoneList(table.CreateDataReader())
        Console.WriteLine("Loaded {0} zones", zones.Count)

        Using reader As IDataReader = zones.CreateReader()
            While reader.Read()
                Dim fields As New List(Of String)
                For i As Integer = 0 To reader.FieldCount - 1
                    fields.Add(String.Format("{0}={1}", reader.GetName(i), If(reader.IsDBNull(i), "NULL", reader.GetValue(i))))
                Next
                Console.WriteLine(String.Join(", ", fields))
            End While
        End Using
    End Sub

End Module
