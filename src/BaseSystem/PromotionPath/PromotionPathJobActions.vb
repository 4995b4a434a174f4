' Represents one row linking a promotion path job to a target job ID and a numeric action code, as
' an entity with change notification and a cached dictionary of its values. An instance can be
' built from explicit values, from the current row of a data reader, from a dictionary, or by
' copying another instance. The reader and dictionary constructors use each type's MinValue when a
' value is unavailable, and the shared Empty instance uses the same MinValue values. Every
' property setter clears the Items cache and raises PropertyChanged only when the value actually
' changes. PropertyInformation fixes the column set and order that a business-object data reader
' over these entities exposes.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Xml.Serialization
Imports Brinofen.Common.Consts
Imports Brinofen.Common.Domain
Imports Brinofen.Common.Data
Imports Brinofen.Common.Validation

Namespace BaseSystem.PromotionPath

    <Serializable()>
    Public Class PromotionPathJobActions
                Inherits EntityBase

#Region "PROPERTIES"
                <DebuggerBrowsable(DebuggerBrowsableState.Never)>
                Private _promotionPathJobActionId As Long

                <DebuggerBrowsable(DebuggerBrowsableState.Never)>
                Private _promotionPathJobID As Long

                <DebuggerBrowsable(DebuggerBrowsableState.Never)>
                Private _toJobID As Integer

                <DebuggerBrowsable(DebuggerBrowsableState.Never)>
                Private _jobAction As Int16

                Public Overridable Property PromotionPathJobActionId As Long
                        Get
                                Return _promotionPathJobActionId
                        End Get
                        Set(ByVal value As Long)
                                ' Boxing a Long never yields Nothing, so only the Equals branch
                                ' can pass: writing the same ID again raises no notification and
                                ' keeps the cache.
                                If (CObj(_promotionPathJobActionId) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _promotionPathJobActionId.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_promotionPathJobActionId) IsNot Nothing)) Then
                                        _promotionPathJobActionId = value
                                        ' Clearing the cache here keeps Items consistent with the
                                        ' fields; every setter in this class repeats this step.
                                        _items = Nothing
                                        OnPropertyChanged("PromotionPathJobActionId")
                                End If
                        End Set
                End Property

                Public Overridable Property PromotionPathJobID As Long
                        Get
                                Return _promotionPathJobID
                        End Get
                        Set(ByVal value As Long)
                                If (CObj(_promotionPathJobID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _promotionPathJobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_promotionPathJobID) IsNot Nothing)) Then
                                        _promotionPathJobID = value
                                        _items = Nothing
                                        OnPropertyChanged("PromotionPathJobID")
                                End If
                        End Set
                End Property

                Public Overridable Property ToJobID As Integer
                        Get
                                Return _toJobID
                        End Get
                        Set(ByVal value As Integer)
                                If (CObj(_toJobID) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _toJobID.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_toJobID) IsNot Nothing)) Then
                                        _toJobID = value
                                        _items = Nothing
                                        OnPropertyChanged("ToJobID")
                                End If
                        End Set
                End Property

                Public Overridable Property JobAction As Int16
                        Get
                                Return _jobAction
                        End Get
                        Set(ByVal value As Int16)
                                If (CObj(_jobAction) Is Nothing AndAlso CObj(value) IsNot Nothing) OrElse ((CObj(value) IsNot Nothing AndAlso Not _jobAction.Equals(value)) OrElse (CObj(value) Is Nothing AndAlso CObj(_jobAction) IsNot Nothing)) Then
                                        _jobAction = value
                                        _items = Nothing
                                        OnPropertyChanged("JobAction")
                                End If
                        End Set
                End Property
#End Region

#Region "CONSTRUCTOR(S)"
                Public Sub New()
                        'do nothing..
                End Sub

	            ''' <summary>
	            ''' Values go straight into the fields, bypassing the setters, so construction
	            ''' raises no PropertyChanged.
	            ''' </summary>
	            Public Sub New(promotionPathJobActionId As Long, _
		                promotionPathJobID As Long, _
		                toJobID As Integer, _
		                jobAction As Int16)
		
		            _promotionPathJobActionId = promotionPathJobActionId
		            _promotionPathJobID = promotionPathJobID
		            _toJobID = toJobID
		            _jobAction = jobAction
				
	            End Sub
	                ''' <summary>
	                ''' Reads only the row the reader is already on and then closes the reader, so
	                ''' it suits a single-row result; the caller must call Read first.
	                ''' </summary>
	                Public Sub New(ByVal reader As IDataReader)
                        Me.New(reader, True)
                End Sub
                Public Sub New(ByVal reader As IDataReader, ByVal closeAfterRead As Boolean)
		
		            ' Long.MinValue, Integer.MinValue and Int16.MinValue act as the "no value"
		            ' fallbacks, the same values Empty holds, so a row that yields no value looks
		            ' like Empty in that column.
		            _promotionPathJobActionId = DataHelper.TryGetValueFromReader(reader, "PromotionPathJobActionId", Long.MinValue)
		            _promotionPathJobID = DataHelper.TryGetValueFromReader(reader, "PromotionPathJobID", Long.MinValue)
		            _toJobID = DataHelper.TryGetValueFromReader(reader, "ToJobID", Integer.MinValue)
		            _jobAction = DataHelper.TryGetValueFromReader(reader, "JobAction", Int16.MinValue)
		
                ' The list types pass False here so that one row's constructor does not close the
                ' reader while more rows remain to be read.
                If closeAfterRead Then reader.Close()
	End Sub

                Public Sub New(ByVal dictionary As IDictionary)
		
		            ' The dictionary keys are the property names, so a dictionary taken from Items
		            ' can be passed back here to rebuild an equal entity.
		            _promotionPathJobActionId = DataHelper.TryGetValueFromDictionary(dictionary, "PromotionPathJobActionId", Long.MinValue)
		            _promotionPathJobID = DataHelper.TryGetValueFromDictionary(dictionary, "PromotionPathJobID", Long.MinValue)
		            _toJobID = DataHelper.TryGetValueFromDictionary(dictionary, "ToJobID", Integer.MinValue)
		            _jobAction = DataHelper.TryGetValueFromDictionary(dictionary, "JobAction", Int16.MinValue)
		
                End Sub
                ''' <summary>
                ''' This copies through the property setters, not the fields, so each value that
                ''' differs from the new instance's zero default raises PropertyChanged; for
                ''' example, a source ToJobID of 5 notifies, while a source ToJobID of 0 does not.
                ''' Passing Nothing as source throws on the first property access.
                ''' </summary>
                Public Sub New(ByVal source As PromotionPathJobActions)
                        PromotionPathJobActionId = source.PromotionPathJobActionId
                        PromotionPathJobID = source.PromotionPathJobID
                        ToJobID = source.ToJobID
                        JobAction = source.JobAction
                End Sub

#End Region

#Region "CUSTOM ENTITY PROPERTIES"

                'Replace "Private" of Items Property with "Protected Overrides" when implementing Customization partial class
                Private _items As Dictionary(Of String, Object)

                <XmlIgnore()>
                Public Overrides ReadOnly Property Items As Dictionary(Of String, Object)
                        Get
                                ' Built lazily on first access and reused until a setter sets it
                                ' back to Nothing.
                                If _items Is Nothing Then
                                        _items = New Dictionary(Of String, Object)()
			
			                            _items.Add("PromotionPathJobActionId", _promotionPathJobActionId)
			                            _items.Add("PromotionPathJobID", _promotionPathJobID)
			                            _items.Add("ToJobID", _toJobID)
			                            _items.Add("JobAction", _jobAction)
			
                                End If
			
                                Return _items
                        End Get
                End Property

#End Region

#Region "EMPTY VALUE"
                <DebuggerBrowsable(DebuggerBrowsableState.Never)>
                Private Shared _empty As PromotionPathJobActions

                Public Shared ReadOnly Property Empty As PromotionPathJobActions
                        Get
                                ' The instance is built on first access; its setters run against
                                ' fields that start at zero, so each MinValue assignment counts as
                                ' a change and clears the cache.
                                If _empty Is Nothing Then
                                        Dim emptyInstance As New PromotionPathJobActions
                                        With emptyInstance
					                            .PromotionPathJobActionId = Long.MinValue
					                            .PromotionPathJobID = Long.MinValue
					                            .ToJobID = Integer.MinValue
					                            .JobAction = Int16.MinValue
                                        End With
                                        _empty = emptyInstance

                                End If
			
                                Return _empty
                        End Get
                End Property
#End Region

#Region "PROPERTY INFORMATION"
                ''' <summary>
                ''' The order of these Add calls sets the column order of readers created by the
                ''' list's CreateReader.
                ''' </summary>
                Public Overloads Shared Function PropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
                        Dim pis As New RENVATEC.Utilities.PropertyInfoCollection()
                        Dim t As Type = GetType(PromotionPathJobActions)
			
                        pis.Add(t.GetProperty("PromotionPathJobActionId"))
			
                        pis.Add(t.GetProperty("PromotionPathJobID"))
			
                        pis.Add(t.GetProperty("ToJobID"))
			
                        pis.Add(t.GetProperty("JobAction"))
			
                        Return pis
                End Function

                ''' <summary>
                ''' The reader exposes exactly the same properties as PropertyInformation.
                ''' </summary>
                Public Overloads Shared Function ReaderPropertyInformation() As RENVATEC.Utilities.PropertyInfoCollection
                    Return PropertyInformation()
                End Function
#End Region

End Class
End Namespace
