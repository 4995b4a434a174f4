' Holds one labour ruleset: the module it belongs to, the zone, entity or employee it is scoped
' to, and its rule groups. The rule groups are stored as XML and rebuilt as objects each time
' RuleData is assigned. RuleData's setter first removes groups whose xsi:type is not among the
' module's configured RuleGroupTypes. It then deserialises the rest and points each group's Parent
' back at this ruleset. SerialiseRuleGroups goes the other way and writes only the groups whose
' parent sits at this ruleset's Level. Validate, ValidateByName and ProcessRules pass a subject to
' the groups that implement the matching interface, while CacheKey and the equality operators
' reduce a ruleset to strings for caching and comparison.
Imports System.Collections.Generic
Imports System.Data.SqlTypes
Imports System.Linq
Imports System.IO
Imports System.Xml
Imports Brinofen.Common.Collections
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Serialization.SerializationHelper
Imports Brinofen.Configuration.Rules
Imports Brinofen.BusinessObjects.Labour
Imports RENVATEC.Utilities
Imports System.Text

Namespace BaseSystem.Rules

    ''' <summary>
    ''' Zone scoping excludes entity and employee scoping: the three id setters throw if a zone is
    ''' combined with either one, while entity and employee may be set together, which Level reads
    ''' as an employee ruleset.
    ''' </summary>
    <Serializable()> _
    Public Class LabourRulesetBase
        Inherits ValidatableEntityBase
        Implements ILabourRuleset


        Private _ruleSetName As String
        Private _zone As System.Nullable(Of Integer)
        Private _entityId As System.Nullable(Of Long)
        Private _employeeId As System.Nullable(Of Long)

        Private _ruleGroups As RuleGroupCollection
        Private _labourRulesetId As System.Nullable(Of Integer)
        ''' <summary>
        ''' Not carried by binary serialisation, so a deserialised instance has RuleData Nothing
        ''' while the serialised _ruleGroups survive.
        ''' </summary>
        <NonSerialized()> _
        Private _ruleData As SqlXml
        Private _errors As MxEventList = New MxEventList

        ''' <summary>
        ''' Built lazily from AnalyserType by the Analyser property and dropped whenever
        ''' AnalyserType changes.
        ''' </summary>
        <NonSerialized()> _
        Private _analyser As ILabourAnalyser
        Private _analyserType As String

        ''' <summary>
        ''' Cache behind RuleGroupTypes, filled once from the factory for the current module; later
        ''' ModuleId changes do not refresh it.
        ''' </summary>
        <NonSerialized()>
        Private _extraTypes As List(Of System.Type)

        Private _moduleId As Integer

        Public Sub New()
        End Sub


        ''' <summary>
        ''' Each column is optional and falls back to the given default. ModuleId is read first
        ''' because assigning RuleData deserialises through RuleGroupTypes, which depends on the
        ''' module. ZoneId is read before EntityId and EmployeeId, so a row carrying a zone together
        ''' with either of them makes their setters throw InvalidOperationException.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader)

            Me.ModuleId = MxDataUtility.TryGetValueFromReader(Of Integer)(reader, "ModuleId", 0)
            Me.LabourRulesetId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "RulesetId", Nothing)
            Me.ZoneId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Integer))(reader, "ZoneId", Nothing)
            Me.EntityId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "EntityId", Nothing)
            Me.EmployeeId = MxDataUtility.TryGetValueFromReader(Of System.Nullable(Of Long))(reader, "EmployeeId", Nothing)
            Me.Name = MxDataUtility.TryGetValueFromReader(Of String)(reader, "Name", Nothing)
            Me.RuleData = MxDataUtility.TryGetXmlValueFromReader(reader, "Ruledata", Nothing)
            Me.AnalyserType = MxDataUtility.TryGetValueFromReader(Of String)(reader, "AnalyserType", Nothing)
        End Sub

        Public Property ModuleId As Integer
            Get
                Return _moduleId
            End Get
            Set(ByVal value As Integer)
                _moduleId = value
            End Set
        End Property

        Public Property RuleModule As RuleModule Implements ILabourRuleset.RuleModule
            Get
                ' The stored integer is cast to the enum and the setter stores the enum's integer,
                ' so ModuleId and RuleModule are two views of one value.
                Return CType(ModuleId, RuleModule)
            End Get
            Set(value As RuleModule)
                ModuleId = value
            End Set
        End Property

        Public Property LabourRulesetId As System.Nullable(Of Integer) Implements ILabourRuleset.LabourRulesetId
            Get
                Return _labourRulesetId
            End Get
            Set(ByVal value As System.Nullable(Of Integer))
                _labourRulesetId = value
            End Set
        End Property
        ''' <summary>
        ''' Two Nothing values are equal, and one Nothing is unequal. Otherwise both sides reduce to
        ''' the id text followed by the raw XML, e.g. id 5 with "&lt;A/&gt;" gives "5&lt;A/&gt;";
        ''' a ruleset with no RuleData gives the id text alone.
        ''' </summary>
        Public Shared Shadows Operator =(ByVal ruleSet1 As LabourRulesetBase, ByVal ruleSet2 As LabourRulesetBase) As Boolean
            ' Exactly one side Nothing is unequal; the both-Nothing case is left to the next
            ' check.
            If ruleSet1 Is Nothing AndAlso ruleSet2 IsNot Nothing OrElse ruleSet1 IsNot Nothing AndAlso ruleSet2 Is Nothing Then
                Return False
            End If

            If IsNothing(ruleSet1) AndAlso IsNothing(ruleSet2) Then
                Return True
            End If


            ' + binds tighter than =, so each side is concatenated in full before the two strings
            ' are compared; a Nothing id contributes empty text.
            Return (ruleSet1.LabourRulesetId.ToString + If(ruleSet1.RuleData IsNot Nothing, ruleSet1.RuleData.Value, "") = ruleSet2.LabourRulesetId.ToString + If(ruleSet2.RuleData IsNot Nothing, ruleSet2.RuleData.Value, ""))


        End Operator

        Public Shared Shadows Operator <>(ByVal ruleSet1 As LabourRulesetBase, ByVal ruleSet2 As LabourRulesetBase) As Boolean
            ' Plain negation of =, so the same Nothing handling applies.
            Return Not ruleSet1 = ruleSet2
        End Operator

        ''' <summary>
        ''' Represents a unique serialised key that can be used to identify cached items based on their current configuration.
        ''' </summary>
        ''' <value>
        ''' The cache key.
        ''' </value>
        Public ReadOnly Property CacheKey() As String Implements ILabourRuleset.CacheKey
            Get
                ' Parts are appended only for ids that have values, and the rule group key follows
                ' with no separator; module 1, zone 3 and a group key of 1234 give
                ' "LabourRulesetBase_ruleModule1_zone31234".
                Dim builder As StringBuilder = New StringBuilder

                builder.AppendFormat("LabourRulesetBase_ruleModule{0}", Me.ModuleId)

                If Me.ZoneId.HasValue Then
                    builder.AppendFormat("_zone{0}", Me.ZoneId.Value)
                End If

                If Me.EntityId.HasValue Then
                    builder.AppendFormat("_entity{0}", Me.EntityId.Value)
                End If

                If Me.EmployeeId.HasValue Then
                    builder.AppendFormat("_employee{0}", Me.EmployeeId.Value)
                End If

                builder.Append(Me.RuleGroups.Key)

                Return builder.ToString

            End Get
        End Property
        ''' <summary>
        ''' An xml block containing serialised representations of the collection of rulegroups
        ''' </summary>
        ''' <value>a SqlXml value containing the serialised ruledata</value>
        <Xml.Serialization.XmlIgnore()> _
        Public Property RuleData() As SqlXml
            Get
                Return _ruleData
            End Get
            Set(ByVal value As SqlXml)
                ' The raw XML is kept as given, inactive groups included, so the getter and the
                ' equality operators see the unfiltered text.
                _ruleData = value
                ' Assigning Nothing keeps whatever groups are already loaded.
                If value IsNot Nothing Then
                    ' set our attributes from the stored groups.
                    Dim data As SqlXml = IgnoreInactiveRules(value)

                    ' Replaces any previously loaded groups; RuleGroupTypes supplies the concrete
                    ' group types the serialiser has to know about.
                    _ruleGroups = XmlDeserialise(Of RuleGroupCollection)(data.CreateReader(), Me.RuleGroupTypes.ToArray())

                    ' Set parent on the instantiated rule groups
                    For Each ruleGroup As RuleGroupBase In _ruleGroups
                        ' Parent is excluded from XML, so it is restored here; FindByLevel skips
                        ' groups without one.
                        ruleGroup.Parent = Me
                    Next
                End If
            End Set
        End Property

        ''' <summary>
        ''' returns the zone this ruleset applies to 
        ''' </summary>
        Public Property ZoneId() As System.Nullable(Of Integer) Implements ILabourRuleset.ZoneId
            Get
                Return _zone
            End Get
            Set(ByVal value As System.Nullable(Of Integer))
                ' Clearing the zone is always allowed; a value is refused while an entity or
                ' employee is set.
                If value.HasValue Then
                    If Me.EntityId.HasValue OrElse Me.EmployeeId.HasValue Then
                        ThrowExceptionForInvalidProperties()
                    End If
                End If
                _zone = value
            End Set
        End Property

        Public ReadOnly Property Level As RulesetLevel Implements ILabourRuleset.Level
            Get
                ' Named ruleset: no id holds a value above its type's minimum, and the name is
                ' neither empty nor "Global" (case-insensitive). A ruleset named "Summer" with no
                ' ids is NamedRuleSet, while one named "global" falls through to Global.
                If Not (ZoneId.GetValueOrDefault(Integer.MinValue) > Integer.MinValue Or
                        EntityId.GetValueOrDefault(Long.MinValue) > Long.MinValue Or
                        EmployeeId.GetValueOrDefault(Long.MinValue) > Long.MinValue) _
                   AndAlso Not (String.IsNullOrEmpty(Name) OrElse String.Compare(Name, "Global", True) = 0) Then

                    Return RulesetLevel.NamedRuleSet
                End If

                ' Employee level needs both ids; EmployeeId 7 on its own skips this and, with no
                ' entity or zone, ends at Global.
                If EmployeeId.HasValue AndAlso EntityId.HasValue Then
                    Return RulesetLevel.Employee
                End If

                ' Entity is checked before zone, though the setters keep the two from being set
                ' together.
                If EntityId.HasValue Then
                    Return RulesetLevel.Entity
                ElseIf ZoneId.HasValue Then
                    Return RulesetLevel.Zone
                Else
                    Return RulesetLevel.Global
                End If
            End Get
        End Property

        ''' <summary>
        '''  returns the employee this ruleset applies to 
        ''' </summary>
        Public Property EmployeeId As System.Nullable(Of Long) Implements ILabourRuleset.EmployeeId
            Get
                Return _employeeId
            End Get
            Set(ByVal value As System.Nullable(Of Long))
                ' Same zone rule as EntityId; an employee may sit alongside an entity.
                If value.HasValue Then
                    If Me.ZoneId.HasValue Then
                        ThrowExceptionForInvalidProperties()
                    End If
                End If
                _employeeId = value
            End Set
        End Property

        ''' <summary>
        '''  returns the entity this ruleset applies to.
        ''' </summary>
        Public Property EntityId() As System.Nullable(Of Long) Implements ILabourRuleset.EntityId
            Get
                Return _entityId
            End Get
            Set(ByVal value As System.Nullable(Of Long))
                If value.HasValue Then
                    If Me.ZoneId.HasValue Then
                        ThrowExceptionForInvalidProperties()
                    End If
                End If
                _entityId = value
            End Set
        End Property

        ''' <summary>
        ''' Returns the name that the rule set has been saved as.
        ''' </summary>
        Public Property Name As String Implements ILabourRuleset.Name
            Get
                Return _ruleSetName
            End Get
            Set(ByVal value As String)
                _ruleSetName = value
            End Set
        End Property

        Public ReadOnly Property RuleGroups As RuleGroupCollection Implements ILabourRuleset.RuleGroups
            Get
                ' Created on first read, so callers never get Nothing.
                If _ruleGroups Is Nothing Then
                    _ruleGroups = New RuleGroupCollection
                End If
                Return _ruleGroups
            End Get
        End Property

        ''' <summary>
        ''' Used to create a copy of the current ruleset.
        ''' </summary>
        ''' <returns>a copy</returns>
        Public Function Copy() As LabourRulesetBase
            ' Copied by an XML round trip with the same extra group types, so the copy holds only
            ' what the XML serialiser writes; RuleData and each group's Parent are marked
            ' XmlIgnore.
            Return XmlDeserialise(Of LabourRulesetBase)(XmlSerialise(Of LabourRulesetBase)(Me, RuleGroupTypes.ToArray), RuleGroupTypes.ToArray)
        End Function

        ''' <summary>
        ''' Serialises the rule groups of the current level into the rule data.
        ''' </summary>
        Public Sub SerialiseRuleGroups()

            ' Groups are kept only if their Parent is at this ruleset's Level, and the result goes
            ' through the RuleData setter, which deserialises it again. Afterwards RuleGroups
            ' holds just those groups, each parented to this ruleset, and the others are gone.
            RuleData = XmlSerialiseToSqlXml(RuleGroups.FindByLevel(Level), RuleGroupTypes.ToArray)
        End Sub

#Region "Analyser Properties"

        Public ReadOnly Property Analyser() As ILabourAnalyser Implements ILabourRuleset.Analyser
            Get
                If _analyser Is Nothing Then
                    ' Created on first access from AnalyserType and given a back reference to this
                    ' ruleset.
                    _analyser = RuleFactory.CreateLabourAnalyser(Me.AnalyserType)
                    _analyser.Ruleset = Me
                End If
                Return _analyser
            End Get
        End Property

        Public Property AnalyserType As String
            Get
                Return _analyserType
            End Get
            Set(ByVal value As String)
                _analyserType = value
                ' Clearing the cached analyser makes the next Analyser read build one of the new
                ' type.
                _analyser = Nothing
            End Set
        End Property

#End Region

        ''' <summary>
        ''' Each group implementing IValidator(Of T) runs against the subject in collection order,
        ''' and others are skipped. The result only says whether the subject holds any validation
        ''' results afterwards, so results already present before the call also give True.
        ''' </summary>
        Public Overloads Function Validate(Of T As Brinofen.Common.Domain.IValidatable)(ByVal subject As T) As Boolean Implements ILabourRuleset.Validate
            For Each item As RuleGroupBase In Me.RuleGroups
                Dim validator As IValidator(Of T) = TryCast(item, IValidator(Of T))
                If validator IsNot Nothing Then
                    validator.Validate(subject)
                End If
            Next
            Return subject.ValidationResults.Count > 0
        End Function
        ''' <summary>
        ''' Validates the legislation policy, passing the subject to each rule in the collection.
        ''' </summary>
        ''' <param name="subject">The subject to validate.</param>
        ''' <param name="validateName">The name of legislation policy.</param>
        ''' <returns>
        ''' True if the subject holds validation results (as Validate), false if not.
        ''' </returns>
        ''' <remarks></remarks>
        Public Function ValidateByName(Of T As Brinofen.Common.Domain.IValidatable)(ByVal subject As T, ByVal validateName As String) As Boolean Implements ILabourRuleset.ValidateByName

            ' Works like Validate but limited to groups whose Name equals validateName; an
            ' unmatched name runs nothing, and the result reflects only what the subject already
            ' held.
            For Each item As ILabourRuleGroup In Me.RuleGroups
                Dim validator As IValidator(Of T) = TryCast(item, IValidator(Of T))
                If validator IsNot Nothing Then
                    If item.Name = validateName Then
                        validator.Validate(subject)
                    End If
                End If
            Next
            Return subject.ValidationResults.Count > 0

        End Function

        ''' <summary>
        ''' This isn't really validation - it processes the labour calculations
        ''' </summary>
        ''' <typeparam name="T">Use some kind of envelope type the contains everything the services call in this ruleset configuration will need.
        ''' Typically a collection of Sprocs</typeparam>
        ''' <param name="subject"></param>
        ''' <remarks></remarks>
        Public Sub ProcessRules(Of T)(ByVal subject As T)

            ' Configuration is always read for the Labour module, whatever this ruleset's own
            ' module is.
            Dim rulesConfig As RuleConfigurationSection = RuleFactory.GetRuleConfigurationSection(RuleModule.Labour)

            ' Order comes from the configured Sequence, not from each group's Sequence property;
            ' groups absent from the configuration are never processed.
            For Each groupTypeConfig As RuleGroupConfigurationElement In rulesConfig.ActiveRuleset.RuleGroups.Cast(Of RuleGroupConfigurationElement)().OrderBy(Function(x) x.Sequence)
                ' SingleOrDefault throws if two groups share the name, and a configured name with
                ' no group is skipped.
                Dim result As ILabourRuleGroup = RuleGroups.SingleOrDefault(Function(x) x.Name = groupTypeConfig.Name)
                If IsNothing(result) Then Continue For

                ' Groups that don't implement IRuleProcessor(Of T) for this subject type are
                ' passed over.
                Dim processor As IRuleProcessor(Of T) = TryCast(result, IRuleProcessor(Of T))
                If processor IsNot Nothing Then
                    processor.Process(subject)
                End If

            Next

        End Sub

#Region "Private Helper Methods"

        <Xml.Serialization.XmlIgnore()> _
        Public ReadOnly Property RuleGroupTypes As List(Of System.Type)
            Get
                ' Module-specific list from the factory, reused by RuleData, Copy and
                ' SerialiseRuleGroups.
                If _extraTypes Is Nothing Then
                    _extraTypes = RuleFactory.GetRuleGroupTypes(RuleModule)
                End If

                Return _extraTypes

            End Get
        End Property


        ''' <summary>
        ''' Strip out any inactive rules from ruledata before it gets deserialised by the caller.
        ''' </summary>
        ''' <param name="ruleData">SQL XML from database blob</param>
        ''' <returns>filtered SQL XML (no inactives)</returns>
        ''' <remarks></remarks>
        Private Function IgnoreInactiveRules(ruleData As SqlXml) As SqlXml
            Dim doc As New XmlDocument
            ' No resolver, so external references in the stored XML are not fetched while loading.
            doc.XmlResolver = Nothing
            doc.LoadXml(ruleData.Value)
            ' Only direct RuleGroupBase children of an ArrayOfRuleGroupBase root are examined.
            Dim nodes As XmlNodeList = doc.SelectNodes("/ArrayOfRuleGroupBase/RuleGroupBase")
            For Each node As XmlNode In nodes
                ' Each such element must carry an xsi:type attribute; its value is matched against
                ' the short type Name, not the namespace-qualified name.
                Dim nodetype = node.Attributes("xsi:type").Value
                If RuleGroupTypes _
                            .Where(Function(x) x.Name = nodetype) _
                            .Count() = 0 Then
                    doc.FirstChild.RemoveChild(node)
                    Dim warningMessage = String.Format("Rulegroup {0} not defined in configuration file.", nodetype)
                    ' One warning is logged for each removed group.
                    MxLogger.LogWarning(MxLogger.LogCategory.ConfigurationSettings, MxLogger.EventId.InvalidConfiguration, 1, "RuleGroup not defined", Nothing, warningMessage, Me.EmployeeId, "Null")
                End If
            Next
            ' The filtered document is re-encoded as UTF-8, and the stream is rewound so the
            ' returned SqlXml reads it from the beginning.
            Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(doc.InnerXml)
            Dim xmlStream As Stream = New System.IO.MemoryStream
            xmlStream.Write(bytes, 0, bytes.Length)
            xmlStream.Seek(0, SeekOrigin.Begin)
            Return New SqlXml(xmlStream)
        End Function

        ''' <summary>
        ''' Throws an exeption that tells the calling method that it may not set certain properties
        ''' </summary>
        Private Sub ThrowExceptionForInvalidProperties()
            Throw New InvalidOperationException("You may only set one or none of EmployeeId, EntityId and ZoneId")
        End Sub

#End Region
    End Class
End Namespace
