' Holds a void type record, with its code, description and date added, as an entity, plus a list
' of such entities. Setters store only changed values, clear the cached Items dictionary and call
' OnPropertyChanged, while constructors fill fields directly from arguments, a reader row or a
' dictionary. The list class reads every row of a reader into entities and can expose the list
' again as a data reader shaped by PropertyInformation.
Imports System.Collections.Generic
Imports System.Data
Imports System.Reflection
Imports System.Xml.Serialization

Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities

Namespace Sales

    <Serializable()> _
    Public Class VoidType
        Inherits EntityBase

#Region " Class Member Declarations "
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _voidTypeID As Short
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _pollPOSID As Long
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _code As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _description As String
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private _dateAdded As Date
        <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
        Private Shared _empty As VoidType
        ''' <summary>
        ''' Cache for Items; each changing setter sets it to Nothing so the dictionary is rebuilt
        ''' from the current fields on the next read.
        ''' </summary>
        Private _items As Dictionary(Of String, Object)
#End Region

#Region " Public Interface "

        ''' <summary>
        ''' A boxed Short is never Nothing, so only the Equals comparison decides: 3 to 4 stores and
        ''' notifies, 3 to 3 does nothing.
        ''' </summary>
        Public Overridable Property VoidTypeID() As Short
            Get
                Return _VoidTypeID
            End Get
            Set(ByVal Value As Short)
                If (CObj(_voidTypeID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _voidTypeID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_voidTypeID) Is Nothing) Then
                    _VoidTypeID = Value

                    _items = Nothing
                    OnPropertyChanged("VoidTypeID")
                End If
            End Set
        End Property

        Public Overridable Property PollPOSID() As Long
            Get
                Return _PollPOSID
            End Get
            Set(ByVal Value As Long)
                If (CObj(_pollPOSID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _pollPOSID.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_pollPOSID) Is Nothing) Then
                    _PollPOSID = Value

                    _items = Nothing
                    OnPropertyChanged("PollPOSID")
                End If
            End Set
        End Property

        Public Overridable Property Code() As String
            Get
                Return _Code
            End Get
            Set(ByVal Value As String)
                ' The Nothing checks run first so Equals is only called when _code has a value;
                ' Nothing to Nothing raises nothing, and String.Equals is ordinal and
                ' case-sensitive, so "a" to "A" counts as a change.
                If (_code Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso _code.Equals(value) = False) OrElse (value Is Nothing AndAlso Not _code Is Nothing) Then
                    _Code = Value

                    _items = Nothing
                    OnPropertyChanged("Code")
                End If
            End Set
        End Property

        Public Overridable Property Description() As String
            Get
                Return _Description
            End Get
            Set(ByVal Value As String)
                If (_description Is Nothing AndAlso Not value Is Nothing) OrElse (Not value Is Nothing AndAlso _description.Equals(value) = False) OrElse (value Is Nothing AndAlso Not _description Is Nothing) Then
                    _Description = Value

                    _items = Nothing
                    OnPropertyChanged("Description")
                End If
            End Set
        End Property

        Public Overridable Property DateAdded() As Date
            Get
                Return _DateAdded
            End Get
            Set(ByVal Value As Date)
                ' Date.Equals compares ticks only, so two dates with the same ticks but a
                ' different Kind count as equal and raise no change.
                If (CObj(_dateAdded) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse (Not CObj(value) Is Nothing AndAlso _dateAdded.Equals(value) = False) OrElse (CObj(value) Is Nothing AndAlso Not CObj(_dateAdded) Is Nothing) Then
                    _DateAdded = Value

                    _items = Nothing
                    OnPropertyChanged("DateAdded")
                End If
            End Set
        End Property

#End Region

#Region " Constructors "
        Public Sub New()
        End Sub

        Public Sub New( _
        ByVal voidTypeID As Short , _
        ByVal pollPOSID As Long , _
        ByVal code As String , _
        ByVal description As String , _
        ByVal dateAdded As Date)

            _voidTypeID = voidTypeID
            _pollPOSID = pollPOSID
            _code = code
            _description = description
            _dateAdded = dateAdded
        End Sub

        ''' <summary>
        ''' The single-argument form closes the reader after reading this row.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads the current row without advancing the reader, so the caller must call Read first.
        ''' </summary>
        Public Sub New(ByVal reader As System.Data.IDataReader, ByVal closeAfterRead As Boolean)
            _voidTypeID = DataHelper.TryGetValueFromReader(Of Short)(reader, "VoidTypeID", Short.MinValue)
            _pollPOSID = DataHelper.TryGetValueFromReader(Of Long)(reader, "PollPOSID", Long.MinValue)
            ' The fallback passed for strings is Nothing here, whereas the dictionary constructor
            ' and Empty use String.Empty, so Code read from a reader may be Nothing where one from
            ' a dictionary is empty.
            _code = DataHelper.TryGetValueFromReader(Of String)(reader, "Code", Nothing)
            _description = DataHelper.TryGetValueFromReader(Of String)(reader, "Description", Nothing)
            ' The DateAdded fallback is MxConstants.DATETIME_NULL, the same value Empty uses.
            _dateAdded = DataHelper.TryGetValueFromReader(Of Date)(reader, "DateAdded", MxConstants.DATETIME_NULL)
            ' Closing ends reading for all later rows, so VoidTypeList passes False.
            If closeAfterRead = True Then reader.Close()
        End Sub

        Public Sub New(ByVal dictionary As System.Collections.IDictionary)
            _voidTypeID = DataHelper.TryGetValueFromDictionary(Of Short)(dictionary, "VoidTypeID", Short.MinValue)
            _pollPOSID = DataHelper.TryGetValueFromDictionary(Of Long)(dictionary, "PollPOSID", Long.MinValue)
            ' Strings fall back to String.Empty here, matching Empty.
            _code = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Code", String.Empty)
            _description = DataHelper.TryGetValueFromDictionary(Of String)(dictionary, "Description", String.Empty)
            _dateAdded = DataHelper.TryGetValueFromDictionary(Of Date)(dictionary, "DateAdded", MxConstants.DATETIME_NULL)
        End Sub

#End Region

#Region " IMxBusinessObject Implementation "
        ''' <summary>
        ''' Skipped by XML serialization; keys follow the property names in PropertyInformation
        ''' order, and values are captured when the dictionary is built.
        ''' </summary>
        <XmlIgnore()> Public Overrides ReadOnly Property Items() As System.Collections.Generic.Dictionary(Of String, Object)
            Get
                If (_items Is Nothing) Then
                    _items = New Dictionary(Of String, Object)
                    _items.Add("VoidTypeID", _voidTypeID)
                    _items.Add("PollPOSID", _pollPOSID)
                    _items.Add("Code", _code)
                    _items.Add("Description", _description)
                    _items.Add("DateAdded", _dateAdded)
                End If
                Return (_items)
            End Get
        End Property

#End Region

#Region " Public Shared Methods "
        ''' <summary>
        ''' Shared across all callers and created once, so a change made to it is seen by every
        ''' later caller.
        ''' </summary>
        Public Shared ReadOnly Property Empty() As VoidType
            Get
                If _empty Is Nothing Then
                    Dim emptyInstance As New VoidType()
                    With emptyInstance
                        .VoidTypeID = Short.MinValue
                        .PollPOSID = Long.MinValue
                        .Code = String.Empty
                        .Description = String.Empty
                        .DateAdded = MxConstants.DATETIME_NULL
                    End With
                    ' _empty is assigned only after all sentinel values are set on the local
                    ' instance.
                    _empty = emptyInstance
                End If
                Return _empty
            End Get
        End Property

        ''' <summary>
        ''' Builds a new collection per call via reflection; a misspelled name would add Nothing,
        ''' because Type.GetProperty returns Nothing when no property matches.
        ''' </summary>
        Public Shared Function PropertyInformation() As PropertyInfoCollection
            Dim _propertyList As New PropertyInfoCollection()
            Dim type As Type = GetType(VoidType)
            _propertyList.Add(type.GetProperty("VoidTypeID"))
            _propertyList.Add(type.GetProperty("PollPOSID"))
            _propertyList.Add(type.GetProperty("Code"))
            _propertyList.Add(type.GetProperty("Description"))
            _propertyList.Add(type.GetProperty("DateAdded"))
            Return (_propertyList)
        End Function

        Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
            Return (PropertyInformation())
        End Function

#End Region
    End Class


    <Serializable()> _
    Public Class VoidTypeList
        Inherits List(Of VoidType)

#Region " Constructors "
        Public Sub New()
        End Sub

        Public Sub New(ByVal collection As IEnumerable(Of VoidType))
            MyBase.New(collection)
        End Sub

        Public Sub New(ByVal reader As IDataReader)
            Me.New(reader, True)
        End Sub

        ''' <summary>
        ''' Reads every remaining row into a VoidType, passing False so each entity leaves the
        ''' reader open for the next row.
        ''' </summary>
        Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
            ' The Finally block runs even when a row fails to convert, so with closeAfterRead True
            ' the reader is closed on both success and failure.
            Try
                While reader.Read()
                    Me.Add(New VoidType(reader, False))
                End While
            Finally
                ' IsClosed is checked first so an already closed reader is not closed again.
                If reader.IsClosed = False Then
                    If closeAfterRead = True Then
                        reader.Close()
                    End If
                End If
            End Try
        End Sub
#End Region

        ''' <summary>
        ''' Builds a new list holding the same entity references, typed as EntityBase.
        ''' </summary>
        Public Function ToBaseList() As List(Of EntityBase)
            Return (New List(Of EntityBase)(Me.ToArray()))
        End Function

        ''' <summary>
        ''' Columns of the returned reader come from ReaderPropertyInformation, in its order.
        ''' </summary>
        Public Function CreateReader() As MxBusinessObjectDataReader(Of VoidType)
            Return (New MxBusinessObjectDataReader(Of VoidType)(Me, VoidType.ReaderPropertyInformation()))
        End Function

    End Class
End Namespace
