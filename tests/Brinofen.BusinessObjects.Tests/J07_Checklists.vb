''' <summary>J07: checklist answers are shown by their answer mode, and an instance keeps its own details.</summary>
Public Class J07_Checklists

    ''' <summary>
    ''' Sets only the answer mode and the two answer fields; nothing else on the detail is filled.
    ''' </summary>
    Private Shared Function Detail(ByVal mode As CheckedListDetail.AnswerMode, ByVal text As String, ByVal number As Double?) As CheckedListInstanceDetail
        Return New CheckedListInstanceDetail() With {.AnswerType = mode, .TextAnswer = text, .NumericAnswer = number}
    End Function

    <Fact>
    Public Sub J07_Answer_formats_every_answer_mode()
        ' Text, Date and DateTime show TextAnswer as stored. Number, Temperature and Percent
        ' format NumericAnswer, adding " °" or " %" to the last two. YesNo shows 1 as Yes and 0 as
        ' No.
        Assert.Equal("Clean", Detail(CheckedListDetail.AnswerMode.Text, "Clean", Nothing).Answer)
        Assert.Equal("4.5", Detail(CheckedListDetail.AnswerMode.Number, Nothing, 4.5).Answer)
        Assert.Equal("3 °", Detail(CheckedListDetail.AnswerMode.Temperature, Nothing, 3).Answer)
        Assert.Equal("85 %", Detail(CheckedListDetail.AnswerMode.Percent, Nothing, 85).Answer)
        Assert.Equal("Yes", Detail(CheckedListDetail.AnswerMode.YesNo, Nothing, 1).Answer)
        Assert.Equal("No", Detail(CheckedListDetail.AnswerMode.YesNo, Nothing, 0).Answer)
        Assert.Equal("2026-03-01", Detail(CheckedListDetail.AnswerMode.Date, "2026-03-01", Nothing).Answer)
        Assert.Equal("2026-03-01 10:15", Detail(CheckedListDetail.AnswerMode.DateTime, "2026-03-01 10:15", Nothing).Answer)
        ' A numeric mode with no number shows an empty string. An AnswerMode value that has no
        ' case, such as 99 cast in, throws NotImplementedException.
        Assert.Equal("", Detail(CheckedListDetail.AnswerMode.Number, Nothing, Nothing).Answer)
        Assert.Throws(Of NotImplementedException)(Function() Detail(CType(99, CheckedListDetail.AnswerMode), "x", Nothing).Answer)
    End Sub

    <Fact>
    Public Sub J07_AddDetails_keeps_the_details_of_this_instance()
        ' The candidate ids are 1, 2, 1 and 3. AddDetails keeps only those whose
        ' CheckedListInstanceID equals the instance's, so both id-1 entries stay and the duplicate
        ' is not collapsed.
        Dim candidates As New CheckedListInstanceDetailList()
        For Each id In {1, 2, 1, 3}
            candidates.Add(New CheckedListInstanceDetail() With {.CheckedListInstanceID = id})
        Next
        Dim instance As New CheckedListInstance() With {.CheckedListInstanceID = 1}
        instance.AddDetails(candidates)
        Assert.Equal(2, instance.Details.Count)
        Assert.All(instance.Details, Sub(d) Assert.Equal(1, d.CheckedListInstanceID))
    End Sub

End Class
