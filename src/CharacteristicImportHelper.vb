' Checks and describes one characteristic import record held behind an ICharacteristicImport.
' GetRecordIdentifier flattens the record's six hierarchy name/value pairs and six attribute
' name/value pairs into a single line of text. Validate applies two rules: hierarchy levels must
' be filled without gaps from level 1 up to the deepest filled level, and every named attribute
' needs a value. Validate keeps going after a failure, so one call can add several error events to
' the caller's list.
Imports System.Text
Imports Brinofen.Common.Domain

Public Class CharacteristicImportHelper

  ''' <summary>
  ''' Set once by the constructor. Both methods read its properties at call time, so they reflect
  ''' the record's current values.
  ''' </summary>
  Private _importer As ICharacteristicImport

  Public Sub New(ByVal importer As ICharacteristicImport)
    _importer = importer
  End Sub

  ''' <summary>
  ''' Every field is written as "Label: value |" in a fixed order with no space before the next
  ''' label, so the result ends in a pipe, e.g. "HierarchicalLevel1Name: Region
  ''' |HierarchicalLevel1Value: North |..."; a Nothing property formats as empty text.
  ''' </summary>
  Public Function GetRecordIdentifier() As String
    Dim response As New StringBuilder

    response.AppendFormat("HierarchicalLevel1Name: {0} |", _importer.HierarchicalLevel1Name)
    response.AppendFormat("HierarchicalLevel1Value: {0} |", _importer.HierarchicalLevel1Value)
    response.AppendFormat("HierarchicalLevel2Name: {0} |", _importer.HierarchicalLevel2Name)
    response.AppendFormat("HierarchicalLevel2Value: {0} |", _importer.HierarchicalLevel2Value)
    response.AppendFormat("HierarchicalLevel3Name: {0} |", _importer.HierarchicalLevel3Name)
    response.AppendFormat("HierarchicalLevel3Value: {0} |", _importer.HierarchicalLevel3Value)
    response.AppendFormat("HierarchicalLevel4Name: {0} |", _importer.HierarchicalLevel4Name)
    response.AppendFormat("HierarchicalLevel4Value: {0} |", _importer.HierarchicalLevel4Value)
    response.AppendFormat("HierarchicalLevel5Name: {0} |", _importer.HierarchicalLevel5Name)
    response.AppendFormat("HierarchicalLevel5Value: {0} |", _importer.HierarchicalLevel5Value)
    response.AppendFormat("HierarchicalLevel6Name: {0} |", _importer.HierarchicalLevel6Name)
    response.AppendFormat("HierarchicalLevel6Value: {0} |", _importer.HierarchicalLevel6Value)
    response.AppendFormat("Attribute1Name: {0} |", _importer.Attribute1Name)
    response.AppendFormat("Attribute1Value: {0} |", _importer.Attribute1Value)
    response.AppendFormat("Attribute2Name: {0} |", _importer.Attribute2Name)
    response.AppendFormat("Attribute2Value: {0} |", _importer.Attribute2Value)
    response.AppendFormat("Attribute3Name: {0} |", _importer.Attribute3Name)
    response.AppendFormat("Attribute3Value: {0} |", _importer.Attribute3Value)
    response.AppendFormat("Attribute4Name: {0} |", _importer.Attribute4Name)
    response.AppendFormat("Attribute4Value: {0} |", _importer.Attribute4Value)
    response.AppendFormat("Attribute5Name: {0} |", _importer.Attribute5Name)
    response.AppendFormat("Attribute5Value: {0} |", _importer.Attribute5Value)
    response.AppendFormat("Attribute6Name: {0} |", _importer.Attribute6Name)
    response.AppendFormat("Attribute6Value: {0} |", _importer.Attribute6Value)

    Return response.ToString
  End Function

  Public Function Validate(ByVal validationErrors As MxEventList) As Boolean
    Dim isValid As Boolean = True

    ' Levels are listed deepest first: index 0 is level 6 and index 5 is level 1, so the level
    ' number of an index is 6 minus the index.
    Dim hierarichalLevels As String() = New String() {_importer.HierarchicalLevel6Value, _
                                                      _importer.HierarchicalLevel5Value, _
                                                      _importer.HierarchicalLevel4Value, _
                                                      _importer.HierarchicalLevel3Value, _
                                                      _importer.HierarchicalLevel2Value, _
                                                      _importer.HierarchicalLevel1Value}
    ' The first non-empty entry found is the deepest filled level, and every shallower level after
    ' it must be filled. Trace: level 1 "A", level 2 empty and level 3 "C" give the array empty,
    ' empty, empty, "C", empty, "A". The loop stops at i = 3; nextLevel 4 is empty and is reported
    ' as level 6 - 4 = 2, and nextLevel 5 passes. If all levels are empty, nothing is reported.
    For i As Integer = 0 To UBound(hierarichalLevels)
      ' In VB string comparison Nothing equals an empty string, so an unset level counts as empty.
      If hierarichalLevels(i) <> "" Then

        For nextLevel As Integer = i + 1 To UBound(hierarichalLevels)
          If hierarichalLevels(nextLevel) = "" Then
            isValid = False
            validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Hierarchy Level {1} not defined but has subsequent level(s) defined.", _
                                                                           _importer.RecordNumber, UBound(hierarichalLevels) + 1 - nextLevel)))
          End If
        Next
        ' Only the deepest filled level starts the check; the entries after it were already
        ' covered by the inner loop.
        Exit For
      End If

    Next

    ' A value without a name passes; only a name with an empty or Nothing value fails. Each of the
    ' six attributes is checked on its own, so several messages can be added for one record.
    If _importer.Attribute1Name <> "" AndAlso _importer.Attribute1Value = "" Then
      isValid = False
      validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Atttribute {1} has no value.", _
                                                                     _importer.RecordNumber, _importer.Attribute1Name)))
    End If
    If _importer.Attribute2Name <> "" AndAlso _importer.Attribute2Value = "" Then
      isValid = False
      validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Atttribute {1} has no value.", _
                                                                     _importer.RecordNumber, _importer.Attribute2Name)))
    End If
    If _importer.Attribute3Name <> "" AndAlso _importer.Attribute3Value = "" Then
      isValid = False
      validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Atttribute {1} has no value.", _
                                                                     _importer.RecordNumber, _importer.Attribute3Name)))
    End If
    If _importer.Attribute4Name <> "" AndAlso _importer.Attribute4Value = "" Then
      isValid = False
      validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Atttribute {1} has no value.", _
                                                                     _importer.RecordNumber, _importer.Attribute4Name)))
    End If
    If _importer.Attribute5Name <> "" AndAlso _importer.Attribute5Value = "" Then
      isValid = False
      validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Atttribute {1} has no value.", _
                                                                     _importer.RecordNumber, _importer.Attribute5Name)))
    End If
    If _importer.Attribute6Name <> "" AndAlso _importer.Attribute6Value = "" Then
      isValid = False
      validationErrors.Add(New MxEvent(MxEvent.EventType.Error, String.Format("Import Record #{0}: Atttribute {1} has no value.", _
                                                                     _importer.RecordNumber, _importer.Attribute6Name)))
    End If

    ' True only when none of the rules above added an error.
    Return isValid

  End Function

End Class
