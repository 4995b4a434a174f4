Namespace Global.RENVATEC.Utilities

    ''' <summary>
    ''' Writes the application's log entries through System.Diagnostics.Trace, whose listeners the application's
    ''' .config file sets. A message is formatted with its arguments when it has any.
    ''' </summary>
    Public Class MxLogger

        Public Enum LogCategory
            General
            BusinessObjects
            ConfigurationSettings
        End Enum

        Public Enum EventId
            [Error]
            MissingData
            InvalidConfiguration
        End Enum

        Public Enum LogPriority
            BusinessProcessDebugging
            MissingData
        End Enum

        ''' <summary>
        ''' Without arguments the message is used as is, so its braces need no escaping. With
        ''' arguments, braces act as placeholders, and a bad placeholder makes String.Format throw
        ''' FormatException.
        ''' </summary>
        Private Shared Function Format(ByVal message As String, ByVal args As Object()) As String
            If args Is Nothing OrElse args.Length = 0 Then Return message
            Return String.Format(message, args)
        End Function

        Private Shared Function Entry(ByVal category As LogCategory, ByVal id As EventId, ByVal priority As Integer, ByVal title As String, ByVal extendedProperties As IDictionary, ByVal message As String, ByVal args As Object()) As String
            ' Title "Load", category BusinessObjects, id MissingData, priority 2 and message "x"
            ' give "Load [BusinessObjects/MissingData, priority 2]: x". The enums print by name.
            Dim text As String = String.Format("{0} [{1}/{2}, priority {3}]: {4}", title, category, id, priority, Format(message, args))
            If extendedProperties IsNot Nothing Then
                ' Each extended property adds one line, "key = value", in the dictionary's
                ' enumeration order.
                For Each key As Object In extendedProperties.Keys
                    text &= String.Format("{0}{1} = {2}", Environment.NewLine, key, extendedProperties(key))
                Next
            End If
            Return text
        End Function

        Public Shared Sub LogError(ByVal category As LogCategory, ByVal id As EventId, ByVal priority As Integer, ByVal title As String, ByVal extendedProperties As IDictionary, ByVal message As String, ByVal ParamArray args As Object())
            Trace.TraceError(Entry(category, id, priority, title, extendedProperties, message, args))
        End Sub

        Public Shared Sub LogWarning(ByVal category As LogCategory, ByVal id As EventId, ByVal priority As Integer, ByVal title As String, ByVal extendedProperties As IDictionary, ByVal message As String, ByVal ParamArray args As Object())
            Trace.TraceWarning(Entry(category, id, priority, title, extendedProperties, message, args))
        End Sub

        Public Shared Sub LogInformationToTrace(ByVal priority As LogPriority, ByVal message As String, ByVal ParamArray args As Object())
            ' The priority here is a LogPriority printed by name in brackets, not the integer used
            ' by Entry. The message is formatted beforehand, so Trace fills only {0} and {1}.
            Trace.TraceInformation("[{0}] {1}", priority, Format(message, args))
        End Sub

        Public Shared Sub LogWarningToTrace(ByVal priority As LogPriority, ByVal message As String, ByVal ParamArray args As Object())
            Trace.TraceWarning("[{0}] {1}", priority, Format(message, args))
        End Sub

        Public Shared Sub LogWarningToTrace(ByVal message As String, ByVal ParamArray args As Object())
            ' Only this overload writes the message with no bracketed prefix.
            Trace.TraceWarning(Format(message, args))
        End Sub

    End Class

End Namespace
