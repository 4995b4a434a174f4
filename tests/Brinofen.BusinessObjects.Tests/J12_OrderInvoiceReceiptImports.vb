''' <summary>J12: supply order invoices and credit notes with their lines, and the totals reconciliation.</summary>
Public Class J12_OrderInvoiceReceiptImports

    Private Shared Function Lines(ParamArray rows As Object()()) As TransactionSupplyOrderDetailImportList
        Dim table As New DataTable()
        For Each name In {"VendorItemCode", "ItemID", "OrderedQuantity", "InvoiceQuantity", "PurchasePrice", "InvoiceAmount", "InvoiceTaxAmount", "TaxableFlag"}
            table.Columns.Add(name)
        Next
        For Each row In rows
            table.Rows.Add(row)
        Next
        Return New TransactionSupplyOrderDetailImportList(table.CreateDataReader())
    End Function

    ''' <summary>
    ''' Headers builds three documents: an invoice of 115 with 15 tax, a credit note of -55 with -5
    ''' tax and no invoice number, and an invoice of 10 with no tax for entity 102. The columns are
    ''' untyped, so every value goes into the table as text and is parsed by the list.
    ''' </summary>
    Private Shared Function Headers() As TransactionSupplyOrderImportList
        Dim table As New DataTable()
        For Each name In {"InvoiceType", "InvoiceNumber", "EntityID", "VendorCode", "VendorID", "InvoiceDate", "PurchaseOrderDate", "TotalAmount", "TaxAmount", "EntityTaxRate"}
            table.Columns.Add(name)
        Next
        table.Rows.Add("Invoice", "INV-1", 101, "SYS", 4, "2024-03-01", "2024-02-27", "115", "15", "0.15")
        table.Rows.Add("CreditNote", Nothing, 101, "SYS", 4, "2024-03-02", "2024-02-27", "-55", "-5", "0.15")
        table.Rows.Add("Invoice", "INV-3", 102, "SYS", 4, "2024-03-03", "2024-02-28", "10", "0", "0.15")
        Return New TransactionSupplyOrderImportList(table.CreateDataReader())
    End Function

    <Fact>
    Public Sub J12_Invoices_and_credit_notes_reconcile_their_lines_and_an_unknown_item_fails_the_document()
        Dim documents = Headers()
        ' The invoice reconciles: its line amounts 60 + 40 = 100 equal the total less tax, 115 -
        ' 15 = 100, and its line taxes 9 + 6 = 15 match its tax of 15.
        documents(0).LineItems = Lines({"M-1", 9, 10, 10, "6", "60", "9", True}, {"B-2", 12, 4, 4, "10", "40", "6", True})
        ' The credit note does not reconcile: its single line is -40, while its total less tax is
        ' -55 - (-5) = -50. This gives the -40 against -50 message expected below.
        documents(1).LineItems = Lines({"M-1", 9, -5, -5, "8", "-40", "-5", True})
        ' X-9 has no ItemID, so the item cannot be matched and the third document is expected to
        ' fail.
        documents(2).LineItems = Lines({"X-9", Nothing, 1, 1, "10", "10", "0", False})
        ' Record numbers run from 1 here so the messages can be told apart; a record left unset
        ' reports itself as #0.
        For i As Integer = 0 To 2
            documents(i).RecordNumber = i + 1
        Next

        ' The credit note stays valid even though its mismatch text is listed among its errors,
        ' followed by a success-with-warnings line. The expected texts, with their stray
        ' parenthesis and spacing, are kept exactly as the import writes them.
        Assert.Equal({True, True, False}, documents.Select(Function(d) d.IsValid))
        Assert.Empty(documents(0).ValidationErrors)
        Assert.Equal({"Import Record #2: Total of Line Items -40 does not equal Document Total -50)",
                      "Import Record #2 : Import success with warnings - OrderNo : , OrderDate : " & documents(1).PurchaseOrderDate.ToString() & ", InvoiceNo :   StoreNo :  "},
                     documents(1).ValidationErrors.Select(Function(e) e.Text))
        ' Line items are counted from 0 in the messages, and the message ends with a trailing
        ' space.
        Assert.Equal("Import Record #3, Line Item #0: Unrecognised Vendor Item Code X-9 ", documents(2).ValidationErrors.First().Text)

        ' An unknown item let through by the InsertVendorEntityItem directive keeps an earlier error.
        Dim line = Lines({Nothing, Nothing, 1, 1, "10", "10", "0", False})(0)
        line.ItemCodeItemID = 7
        line.ExternalValidator = New RejectingValidator("ItemCode", "InsertVendorEntityItem")
        Assert.False(line.IsValid)
        Assert.Equal("Import Record #0, Line Item #0: Missing Vendor Item Code", line.ValidationErrors.Single().Text)
    End Sub

    <Fact>
    Public Sub J12_EnterpriseOrderImport_without_vendor_or_quantities_reports_both()
        ' The order has dates, a store and an item but no vendor and no quantities. The test
        ' expects both gaps, vendor first and then quantities, and an empty identifier.
        Dim order As New EnterpriseOrderImport(New Hashtable From {{"OrderDate", #3/1/2024#}, {"DeliveryDate", #3/2/2024#},
            {"StoreNumber", New List(Of String) From {"12"}}, {"ItemCode", New List(Of String) From {"A1"}}})
        Assert.False(order.IsValid)
        Assert.Equal({"Import Record #0: Missing Vendor Number", "Import Record #0: Missing quantities"}, order.ValidationErrors.Select(Function(e) e.Text))
        Assert.Equal("", order.RecordIdentifier)
    End Sub

    <Fact>
    Public Sub J12_A_receipt_advice_without_an_order_number_is_refused()
        ' The advice has its dates and an empty line list, so only the missing order number can
        ' make it invalid.
        Dim advice As New ReceiptAdviceImport(New Hashtable From {{"ReceiptIssueDate", New Date(2024, 3, 1)}, {"DeliveryDate", New Date(2024, 3, 1, 9, 30, 0)}}) With {.LineItems = New ReceiptAdviceDetailImportList()}
        Assert.False(advice.IsValid)
        Assert.Contains("Import Record #0: Missing Order Number", advice.ValidationErrors.Select(Function(e) e.Text))
    End Sub

    <Fact>
    Public Sub J12_An_invoice_without_its_tax_amount_is_checked_without_overflow()
        ' The column list leaves out TaxAmount entirely, and the test expects the invoice to stay
        ' valid rather than fail while checking its totals.
        Dim documents As New TransactionSupplyOrderImportList(StoredRows.Table(
            "InvoiceType,InvoiceNumber,EntityID,VendorCode,VendorID,InvoiceDate,PurchaseOrderDate,TotalAmount,EntityTaxRate",
            {"Invoice", "INV-1", 101, "SYS", 4, "2024-03-01", "2024-02-27", "115", "0.15"}).CreateDataReader())
        Assert.True(documents(0).IsValid)
    End Sub

    <Fact>
    Public Sub J12_A_credit_note_missing_its_total_or_its_tax_reports_instead_of_overflowing()
        ' A credit note with a tax amount but no total is expected to be invalid and to name the
        ' missing total.
        Dim noTotal As New TransactionSupplyOrderCreditNoteImport(New Hashtable From {{"TaxAmount", 5D}})
        Assert.False(noTotal.IsValid)
        Assert.Contains("Import Record #0: Missing Invoice Total", noTotal.ValidationErrors.Select(Function(e) e.Text))
        ' The reverse case, a total with no tax, is expected only to be invalid; its message is
        ' not checked.
        Dim noTax As New TransactionSupplyOrderCreditNoteImport(New Hashtable From {{"TotalAmount", 55D}})
        Assert.False(noTax.IsValid)
    End Sub

End Class
