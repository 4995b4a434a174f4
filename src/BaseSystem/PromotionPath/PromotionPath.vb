Option Strict On
Option Explicit On

Imports System.Data
Imports System.Xml.Serialization
Imports Brinofen.Common
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports RENVATEC.Utilities
Imports System.Reflection

Namespace BaseSystem.PromotionPath

''' <summary>
''' A named promotion path. Int64.MinValue for the ID marks no value. The name is Nothing from a
''' reader default and String.Empty from a dictionary default or Empty.
''' </summary>
<Serializable()> _
Public Class PromotionPath
    Inherits EntityBase
#Region "Properties"
    Public Overridable Property PromotionPathID() As System.Int64
        Get
            Return _promotionPathID
        End Get
        Set(ByVal value As System.Int64)
            ' CObj on a Long never gives Nothing, so only the Equals test can pass. Only a real
            ' change notifies listeners and drops the Items cache.
            If (CObj(Me._promotionPathID) Is Nothing AndAlso Not CObj(value) Is Nothing) OrElse _
                (Not CObj(value) Is Nothing AndAlso Not Me._promotionPathID.Equals(value)) OrElse _
                (CObj(value) Is Nothing AndAlso Not CObj(Me._promotionPathID) Is Nothing) Then
                Me._promotionPathID = value
                _items = Nothing
                OnPropertyChanged("PromotionPathID")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _promotionPathID As System.Int64

    Public Overridable Property PromotionPathName() As System.String
        Get
            Return _promotionPathName
        End Get
        Set(ByVal value As System.String)
            ' This test does not fail on Nothing. The comparison is ordinal, so a change of case
            ' alone counts as a change.
            If (Me._promotionPathName Is Nothing AndAlso Not value Is Nothing) OrElse _
                (Not value Is Nothing AndAlso Not Me._promotionPathName.Equals(value)) OrElse _
                (value Is Nothing AndAlso Not Me._promotionPathName Is Nothing) Then
                Me._promotionPathName = value
                _items = Nothing
                OnPropertyChanged("PromotionPathName")
            End If
        End Set
    End Property

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Dim _promotionPathName As System.String

#End Region

#Region "Constructors"

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PromotionPath"></see> object.
    ''' This constructor is used by NHibernate.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PromotionPath"></see> object with supplied values.
    ''' </summary>
    ''' <param name="promotionPathID"></param>
    ''' <param name="promotionPathName">
    ''' 
    ''' Name of Promotion Path
    ''' </param>
    Sub New(ByVal promotionPathID As System.Int64, ByVal promotionPathName As System.String)
        MyBase.New()

        ' Direct field assignment, so building the object raises no PropertyChanged.
        Me._promotionPathID = promotionPathID

        Me._promotionPathName = promotionPathName

    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PromotionPath"></see> object with supplied values from the <see cref="System.Data.IDataReader"></see>.  
    ''' </summary>
    ''' <param name="reader">Data Reader to initialize object with.</param>
    Public Sub New(ByVal reader As IDataReader)
        Me.New(reader, True)
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PromotionPath"></see> object with supplied values from the <see cref="System.Data.IDataReader"></see>.  
    ''' </summary>
    ''' <param name="reader">Data Reader to initialize object with.</param>
    ''' <param name="closeAfterRead">True if the DataReader should be closed after mapping, other wise False.  True is the default in <see cref="New(reader as IDataReader)"/></param>
    Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
        MyBase.New()

        ' The reader must already be on a row, because Read is never called here.
        _promotionPathID = DataHelper.TryGetValueFromReader(Of System.Int64)(reader, "PromotionPathID", Int64.MinValue)
        _promotionPathName = DataHelper.TryGetValueFromReader(Of System.String)(reader, "PromotionPathName", CType(Nothing, System.String))

        ' True closes the reader after this one row.
        If closeAfterRead Then reader.Close()
    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PromotionPath"></see> object with supplied values from the <see cref="IDictionary"></see>.  
    ''' </summary>
    ''' <param name="dictionary">Dictionary to initialize object with, the names must match the property names.</param>
    Public Sub New(ByVal dictionary As IDictionary)
        MyBase.New()

        _promotionPathID = DataHelper.TryGetValueFromDictionary(Of System.Int64)(dictionary, "PromotionPathID", Int64.MinValue)

        ' The default here is String.Empty, while the reader constructor uses Nothing.
        _promotionPathName = DataHelper.TryGetValueFromDictionary(Of System.String)(dictionary, "PromotionPathName", String.Empty)

    End Sub 'New

    ''' <summary>
    ''' Initializes a new instance of the <see cref="PromotionPath"></see> object by copying the <paramref name="source">PromotionPath</paramref>.
    ''' </summary>
    ''' <param name="source">Object to copy.</param>
    Public Sub New(ByVal source As PromotionPath)
        MyBase.New()

        ' Goes through the setters, so PropertyChanged fires for each value that differs from a
        ' new object's.
        Me.PromotionPathID = source.PromotionPathID

        Me.PromotionPathName = source.PromotionPathName

    End Sub 'New

#End Region

#Region "EntityBase Implementation"

    <XmlIgnore()> _
    Public Overrides ReadOnly Property Items() As Dictionary(Of String, Object)
        Get
            ' Cached after the first build. Callers get that same dictionary until a setter
            ' changes a value.
            If (_items Is Nothing) Then
                ' Add entity properties to exposed dictionary.
                _items = New Dictionary(Of String, Object)()
                _items.Add("PromotionPathID", _promotionPathID)
                _items.Add("PromotionPathName", _promotionPathName)
            End If
            Return _items
        End Get
    End Property

    Private _items As Dictionary(Of String, Object)

#End Region

#Region "Empty Object Instance"

    <DebuggerBrowsable(DebuggerBrowsableState.Never)> _
    Private Shared _empty As PromotionPath

    ''' <summary>
    ''' Returns an empty instance of <see cref="PromotionPath"></see>.
    ''' </summary>
    Public Shared ReadOnly Property Empty() As PromotionPath
        Get
            ' One shared instance is returned to every caller, so changing it affects every user
            ' of Empty.
            If (_empty Is Nothing) Then
                Dim emptyInstance As New PromotionPath()
                With emptyInstance
                    .PromotionPathID = Int64.MinValue
                    .PromotionPathName = String.Empty
                End With
                _empty = emptyInstance
            End If
            Return _empty
        End Get
    End Property

#End Region
#Region "PropertyInfo"

    ''' <summary>
    ''' Retrieves PropertyInfoCollection
    ''' </summary>
    Public Shared Function PropertyInformation() As PropertyInfoCollection
        Dim propCol As PropertyInfoCollection = New PropertyInfoCollection
        Dim t As Type = GetType(PromotionPath)

        ' The names must match the properties, because GetProperty returns Nothing otherwise.
        propCol.Add(t.GetProperty("PromotionPathID"))
        propCol.Add(t.GetProperty("PromotionPathName"))

        Return propCol
    End Function ' PropertyInformation

    ''' <summary>
    ''' Retrieves PropertyInfoCollection
    ''' </summary>
    Public Shared Function ReaderPropertyInformation() As PropertyInfoCollection
        Return PropertyInformation()
    End Function ' ReaderPropertyInformation

#End Region
End Class ' PromotionPath

End Namespace
