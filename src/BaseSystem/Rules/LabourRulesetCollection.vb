' Keeps rulesets keyed by each one's CacheKey and answers queries about their levels. The lowest
' and highest rulesets are chosen by sorting on Level. MergeDown copies into the lowest-level
' ruleset every rule group it lacks from the other levels, then returns that same ruleset.
Namespace BaseSystem.Rules

    Public Class LabourRulesetCollection
        Inherits Common.Collections.KeyedCollection(Of String, ILabourRuleset)

        Public Sub New()
        End Sub

        ''' <summary>
        ''' Reads the reader to its end and adds one LabourRulesetBase per row, in the order the
        ''' rows are read.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)
            While reader.Read
                Me.Add(New LabourRulesetBase(reader))
            End While
        End Sub

        Protected Overrides Function GetKeyForItem(item As ILabourRuleset) As String
            Return item.CacheKey
        End Function

        ''' <summary>
        ''' The lowest-level ruleset is changed in place: groups from higher levels are appended
        ''' after its own, so where two levels hold equal groups, the copy from the lower level is
        ''' the one kept.
        ''' </summary>
        Public Function MergeDown() As ILabourRuleset
            Dim ruleset As ILabourRuleset = Me.FindLowestLevel
            ruleset.RuleGroups.AddRange(Me.RuleGroupsExcept(ruleset.RuleGroups))
            Return ruleset
        End Function

        Public Function ContainsLevel(ByVal level As RulesetLevel) As Boolean
            If Me.Count = 0 Then Return False
            Return Me.Where(Function(rs) rs.Level = level).Count > 0
        End Function

        Public Function FindHighestLevel() As ILabourRuleset
            If Me.Count = 0 Then Return Nothing
            ' OrderBy and OrderByDescending are stable sorts, so when several rulesets share the
            ' winning level, the one added first is returned.
            Return Me.OrderByDescending(Function(rs) rs.Level).Take(1)(0)
        End Function

        Public Function FindLowestLevel() As ILabourRuleset
            If Me.Count = 0 Then Return Nothing
            Return Me.OrderBy(Function(rs) rs.Level).Take(1)(0)
        End Function

        Friend Function RuleGroupsExcept(ByVal groups As RuleGroupCollection) As RuleGroupCollection
            Dim results As New RuleGroupCollection
            For Each ruleset As ILabourRuleset In Me.OrderBy(Function(rs) rs.Level)
                ' Leaving out the groups already gathered, as well as the given ones, stops a
                ' group found in several higher levels from being added twice.
                results.AddRange(ruleset.RuleGroups.Except(groups.Union(results)))
            Next
            Return results
        End Function

        Public Function GetById(ByVal labourRulesetId As Integer) As ILabourRuleset
            Dim results = Me.Where(Function(rs) rs.LabourRulesetId = labourRulesetId).Take(1)
            If results.Count > 0 Then
                Return results(0)
            Else
                Return Nothing
            End If
        End Function

    End Class

End Namespace
