' Represents a training qualification with an ID, a name, a code, a description, an external flag,
' two durations and the ID of an equivalent qualification. Its setters act only when the value
' actually changes; they then clear the cached Items dictionary and call OnPropertyChanged with
' the property name. Instances come from positional arguments, a data reader row, a dictionary, or
' another instance. The copy path goes through the setters, while the other constructors assign
' fields directly. ReaderPropertyInformation is the property list that TrainingQualificationList
' hands to its data reader.
Imports System.Data
Imports System.Reflection
Imports Brinofen.Common.Domain
Imports RENVATEC.Utilities
Imports Brinofen.Common.Data.DataHelper

<Serializable()> _
Public Class TrainingQualification
    Inherits EntityBase


#Region "private variabales"
    Private _trainingQualificationID As Integer
    Private _name As String
    Private _code As String
    Private _description As String
    Private _isExternal As Boolean
    Private _learningDuration As Integer
    Private _validDuration As Integer
    Private _equivalentQualificationID As Integer

#End Region

#Region "public properties"

    Public Overridable Property TrainingQualificationID() As Integer
        Get
            Return _trainingQualificationID
        End Get
        Set(ByVal value As Integer)
            ' For a value type, CObj always boxes to a non-Nothing object, so the first and third
            ' clauses are always False and the test reduces to Not
            ' _trainingQualificationID.Equals(value). For example, setting 7 when the field holds
            ' 7 does nothing, while setting 8 stores it, clears Items and calls OnPropertyChanged.
            If CObj(_trainingQualificationID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _trainingQualificationID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_trainingQualificationID) IsNot Nothing) Then
                _trainingQualificationID = value
                _items = Nothing
                OnPropertyChanged("TrainingQualificationID")
            End If
        End Set
    End Property

    Public Overridable Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            ' AndAlso binds tighter than OrElse, so the clauses read: field Nothing and value set,
            ' or both set and different, or value Nothing and field set. When the first clause is
            ' True it short-circuits before _name.Equals is reached, which avoids calling Equals
            ' on a Nothing field. String.Equals is ordinal and case-sensitive, so changing Abc to
            ' abc counts as a change, while Nothing to Nothing does not.
            If _name Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _name.Equals(value)) OrElse _
                (value Is Nothing AndAlso _name IsNot Nothing) Then
                _name = value
                _items = Nothing
                OnPropertyChanged("Name")
            End If
        End Set
    End Property
    Public Overridable Property Code() As String
        Get
            Return _code
        End Get
        Set(ByVal value As String)
            If _code Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _code.Equals(value)) OrElse _
                (value Is Nothing AndAlso _code IsNot Nothing) Then
                _code = value
                _items = Nothing
                OnPropertyChanged("Code")
            End If
        End Set
    End Property
    Public Overridable Property Description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            If _description Is Nothing AndAlso value IsNot Nothing OrElse _
                (value IsNot Nothing AndAlso Not _description.Equals(value)) OrElse _
                (value Is Nothing AndAlso _description IsNot Nothing) Then
                _description = value
                _items = Nothing
                OnPropertyChanged("Description")
            End If
        End Set
    End Property

    Public Overridable Property IsExternal() As Boolean
        Get
            Return _isExternal
        End Get
        Set(ByVal value As Boolean)
            ' As with the other value-type setters, only a different Boolean passes this test, so
            ' assigning False to a fresh instance skips OnPropertyChanged.
            If CObj(_isExternal) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _isExternal.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_isExternal) IsNot Nothing) Then
                _isExternal = value
                _items = Nothing
                OnPropertyChanged("IsExternal")
            End If
        End Set
    End Property

    Public Overridable Property LearningDuration() As Integer
        Get
            Return _learningDuration
        End Get
        Set(ByVal value As Integer)
            If CObj(_learningDuration) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _learningDuration.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_learningDuration) IsNot Nothing) Then
                _learningDuration = value
                _items = Nothing
                OnPropertyChanged("LearningDuration")
            End If
        End Set
    End Property
    Public Overridable Property ValidDuration() As Integer
        Get
            Return _validDuration
        End Get
        Set(ByVal value As Integer)
            If CObj(_validDuration) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _validDuration.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_validDuration) IsNot Nothing) Then
                _validDuration = value
                _items = Nothing
                OnPropertyChanged("ValidDuration")
            End If
        End Set
    End Property
    Public Overridable Property EquivalentQualificationID() As Integer
        Get
            Return _equivalentQualificationID
        End Get
        Set(ByVal value As Integer)
            If CObj(_equivalentQualificationID) Is Nothing AndAlso CObj(value) IsNot Nothing OrElse _
                (CObj(value) IsNot Nothing AndAlso Not _equivalentQualificationID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso CObj(_equivalentQualificationID) IsNot Nothing) Then
                _equivalentQualificationID = value
                _items = Nothing
                OnPropertyChanged("EquivalentQualificationID")
            End If
        End Set
    End Property
#End Region

#Region "constructors and initialisation"

    Public Sub New()
        ' intentionally left blank
    End Sub

    ''' <summary>
    ''' Assigns the fields directly, so no OnPropertyChanged calls happen during construction.
    ''' </summary>
    Public Sub New(ByVal trainingQualificationID As Integer, ByVal name As String, ByVal code As String, ByVal description As String, ByVal isExternal As Boolean, ByVal learningDuration As Integer, ByVal validDuration As Integer, ByVal equivalentQualificationID As Integer)
        _trainingQualificationID = trainingQualificationID
        _name = name
        _code = code
        _description = description
        _isExternal = isExternal
        _learningDuration = learningDuration
        _validDuration = validDuration
        _equivalentQualificationID = equivalentQualificationID

    End Sub

    ''' <summary>
    ''' Closes the reader after reading the current row; callers looping over rows use the
    ''' two-argument form with False, as TrainingQualificationList does.
    ''' </summary>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub

    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        ' TryGetValueFromReader is reached unqualified through the imported DataHelper module. The
        ' string fallbacks here are Nothing, while the dictionary constructor and Empty use
        ' String.Empty, so the two sources can yield different values wherever the fallback
        ' applies.
        _trainingQualificationID = TryGetValueFromReader(Of Integer)(reader, "TrainingQualificationID", Integer.MinValue)
        _name = TryGetValueFromReader(Of String)(reader, "Name", Nothing)
        _code = TryGetValueFromReader(Of String)(reader, "Code", Nothing)
        _description = TryGetValueFromReader(Of String)(reader, "Description", Nothing)
        _isExternal = TryGetValueFromReader(Of Boolean)(reader, "IsExternal", False)
        _learningDuration = TryGetValueFromReader(Of Integer)(reader, "LearningDuration", Integer.MinValue)
        _validDuration = TryGetValueFromReader(Of Integer)(reader, "ValidDuration", Integer.MinValue)
        _equivalentQualificationID = TryGetValueFromReader(Of Integer)(reader, "EquivalentQualificationID", Integer.MinValue)

        ' Only the current row is read and Read is never called here, so the caller must already
        ' have advanced the reader.
        If closeAfterRead Then reader.Close()
    End Sub

    Public Sub New(ByVal dictionary As IDictionary)
        _trainingQualificationID = TryGetValueFromDictionary(Of Integer)(dictionary, "TrainingQualificationID", Integer.MinValue)
        _name = TryGetValueFromDictionary(Of String)(dictionary, "Name", String.Empty)
        _code = TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
        _description = TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
        _isExternal = TryGetValueFromDictionary(Of Boolean)(dictionary, "IsExternal", False)
        _learningDuration = TryGetValueFromDictionary(Of Integer)(dictionary, "LearningDuration", Integer.MinValue)
        _validDuration = TryGetValueFromDictionary(Of Integer)(dictionary, "ValidDuration", Integer.MinValue)
        _equivalentQualificationID = TryGetValueFromDictionary(Of Integer)(dictionary, "EquivalentQualificationID", Integer.MinValue)

    End Sub

    ''' <summary>
    ''' Goes through the setters, so on the new instance each value that differs from the field
    ''' default calls OnPropertyChanged. For example, a source with ID 7, Name Nothing and
    ''' IsExternal False fires only for TrainingQualificationID among those three, since 0 differs
    ''' from 7 while Nothing and False match the defaults. A Nothing source throws at the first
    ''' property read.
    ''' </summary>
    Public Sub New(ByVal source As TrainingQualification)
        TrainingQualificationID = source.TrainingQualificationID
        Name = source.Name
        Code = source.Code
        Description = source.Description
        IsExternal = source.IsExternal
        LearningDuration = source.LearningDuration
        ValidDuration = source.ValidDuration
        EquivalentQualificationID = source.EquivalentQualificationID

    End Sub

#End Region

#Region "members"

    ''' <summary>
    ''' Cache behind Items, cleared by every setter that detects a change.
    ''' </summary>
    Private _items As Dictionary(Of String, Object)
    <Xml.Serialization.XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Generic.Dictionary(Of String, Object)
        Get
            ' Rebuilt lazily from the fields; string entries may hold Nothing when the instance
            ' came from a reader or was never assigned. The keys match the property names, which
            ' the dictionary constructor reads back.
            If _items Is Nothing Then
                _items = New Dictionary(Of String, Object)
                _items.Add("TrainingQualificationID", _trainingQualificationID)
                _items.Add("Name", _name)
                _items.Add("Code", _code)
                _items.Add("Description", _description)
                _items.Add("IsExternal", _isExternal)
                _items.Add("LearningDuration", _learningDuration)
                _items.Add("ValidDuration", _validDuration)
                _items.Add("EquivalentQualificationID", _equivalentQualificationID)
            End If
            Return _items
        End Get
    End Property

#End Region

#Region "shared methods"

    ''' <summary>
    ''' One shared instance is created on first access and returned to every caller. Its setters run
    ''' against a fresh object, so Name, Code and Description change from Nothing to String.Empty
    ''' and call OnPropertyChanged, while IsExternal stays False and calls nothing.
    ''' </summary>
    Private Shared _empty As TrainingQualification
    Public Shared ReadOnly Property Empty() As TrainingQualification
        Get
            If _empty Is Nothing Then
                Dim emptyInstance As New TrainingQualification
                With emptyInstance
                    .TrainingQualificationID = Integer.MinValue
                    .Name = String.Empty
                    .Code = String.Empty
                    .Description = String.Empty
                    .IsExternal = False
                    .LearningDuration = Integer.MinValue
                    .ValidDuration = Integer.MinValue
                    .EquivalentQualificationID = Integer.MinValue
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

    ''' <summary>
    ''' Returns a new collection on each call, in the same order as Items. GetProperty yields
    ''' Nothing for a name with no matching public property, so property renames must be mirrored
    ''' here.
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim pic As New PropertyInfoCollection
        Dim t As Type = GetType(TrainingQualification)

        pic.Add(t.GetProperty("TrainingQualificationID"))
        pic.Add(t.GetProperty("Name"))
        pic.Add(t.GetProperty("Code"))
        pic.Add(t.GetProperty("Description"))
        pic.Add(t.GetProperty("IsExternal"))
        pic.Add(t.GetProperty("LearningDuration"))
        pic.Add(t.GetProperty("ValidDuration"))
        pic.Add(t.GetProperty("EquivalentQualificationID"))

        Return pic
    End Function

    ''' <summary>
    ''' Returns exactly what PropertyInformation returns. TrainingQualificationList.CreateReader
    ''' goes through this function, so a different column set for readers would be defined here
    ''' without touching PropertyInformation.
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function
#End Region

End Class
