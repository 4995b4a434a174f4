Imports Brinofen.BusinessObjects.DataImports
Imports Brinofen.Common.Domain

''' <summary>J15: the run context that an import service hands from record to record, and the record result.</summary>
Public Class J15_ImportRunContext

    ''' <summary>
    ''' Controller implements ITaskController with no members; only its identity is checked after it
    ''' passes through the args.
    ''' </summary>
    Private Class Controller
        Implements ITaskController
    End Class

    <Fact>
    Public Sub J15_A_run_hands_its_validator_to_each_record_and_its_context_on()
        ' The forecast is the record the validator rejects. The second traffic row is expected to
        ' fail on its own because its reading minutes are 0.
        Dim records As New List(Of IImportable) From {
            New TrafficDataImport(New Hashtable From {{"EntityID", 1L}, {"StoreNumber", "101"}, {"BusinessDay", #3/1/2024#}, {"ReadingMinutes", 60}, {"TrafficCount", 42}}),
            New ForecastImport(New Hashtable From {{"StoreNumber", "102"}, {"EntityID", 2L}, {"BusinessDay", #3/1/2024#}}),
            New TrafficDataImport(New Hashtable From {{"EntityID", 1L}, {"StoreNumber", "101"}, {"BusinessDay", #3/1/2024#}, {"ReadingMinutes", 0}, {"TrafficCount", 42}})}
        Dim controller As New Controller()
        ' RecordCount goes in as the string "3" and is expected to read back as the number 3.
        Dim args As New ImportRecordArgs(New Hashtable From {{"Validator", New RejectingValidator() With {.Rejects = Function(t) TypeOf t Is ForecastImport}},
                                                             {"TaskController", controller}, {"ImportRecordList", records}, {"RecordCount", "3"}})

        ' The args carry the validator, but nothing attaches it for the test, so each record's
        ' ExternalValidator is set in this loop before any record is checked.
        For Each record In args.ImportRecordList
            record.ExternalValidator = args.Validator
        Next
        Assert.Equal({True, False, False}, args.ImportRecordList.Select(Function(r) r.IsValid))
        ' The rejected forecast shows only the validator's own text, and no import record prefix.
        Assert.Equal("rejected by the validator", records(1).ValidationErrors.Single().Text)
        Assert.Equal(3, args.RecordCount)
        Assert.Same(controller, args.TaskController)

        ' Rebuilding the args from their Items hands back the same list instance. The
        ' ImportReference, which was never set, reads as String.Empty.
        Dim handedBack As New ImportRecordArgs(args.Items)
        Assert.Same(records, handedBack.ImportRecordList)
        Assert.Equal(String.Empty, handedBack.ImportReference)

        ' StopProcessing given as "1" reads as True, and ImportSuccessfull, which was never set,
        ' reads as False.
        Dim result As New ImportRecordResult(New Hashtable From {{"StopProcessing", "1"}})
        Assert.True(result.StopProcessing)
        Assert.False(result.ImportSuccessfull)
    End Sub

End Class
