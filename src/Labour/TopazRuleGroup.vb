Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports Brinofen.BusinessObjects.BaseSystem.Rules

Namespace Labour
    ''' <summary>
    ''' A labour rule group as stored in a row: its name and sequence.
    ''' </summary>
    <Serializable()> _
    Public Class TopazRuleGroup
        Inherits RuleGroupBase

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads the current row only; pass closeAfterRead False while more rows follow.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            Name = DataHelper.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            Sequence = DataHelper.TryGetValueFromReader(Of Integer)(reader, "Sequence", 999)
            If closeAfterRead Then reader.Close()
        End Sub

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Dim info As New PropertyInfoCollection()
            info.Add(GetType(TopazRuleGroup).GetProperty("Name"))
            info.Add(GetType(TopazRuleGroup).GetProperty("Sequence"))
            Return info
        End Function

    End Class
End Namespace
