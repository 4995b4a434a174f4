' Identifies one forecast record by entity, date and content type, plus a sales item or inventory
' item id that counts only for its matching content type. Equality compares only the fields that
' the content type uses, ordering looks at the date alone, and ToString joins the same key fields
' with underscores.
Namespace Projections
<Serializable()> Public Structure ForecastingIdType
  Public EntityId As Long
  Public [Date] As DateTime
  Public ItemId As Long
  Public SalesItemId As Long
  Public ContentType As ProjectionContentType

  ''' <summary>
  ''' The sales item id comes before the item id here, unlike the order of the field declarations.
  ''' </summary>
  Public Sub New(ByVal initEntityId As Long, ByVal initDate As DateTime, ByVal initSalesItemId As Long, ByVal initItemId As Long, ByVal initContentType As ProjectionContentType)
    EntityId = initEntityId
    [Date] = initDate
    SalesItemId = initSalesItemId
    ItemId = initItemId
    ContentType = initContentType
  End Sub

  ''' <summary>
  ''' The content types must match first, so two SalesSummary ids with equal EntityId and Date are
  ''' equal even when their ItemId values differ. A content type outside the three handled ones
  ''' never compares equal, even to itself.
  ''' </summary>
  Public Shared Operator =(ByVal forecastId1 As ForecastingIdType, ByVal forecastId2 As ForecastingIdType) As Boolean

    If forecastId1.ContentType <> forecastId2.ContentType Then Return False

    Select Case forecastId1.ContentType
      Case ProjectionContentType.SalesSummary
        Return (forecastId1.EntityId = forecastId2.EntityId And forecastId1.Date = forecastId2.Date)
      Case ProjectionContentType.SalesItem
        Return (forecastId1.EntityId = forecastId2.EntityId And forecastId1.Date = forecastId2.Date And forecastId1.SalesItemId = forecastId2.SalesItemId)
      Case ProjectionContentType.InventoryItem
        Return (forecastId1.EntityId = forecastId2.EntityId And forecastId1.Date = forecastId2.Date And forecastId1.ItemId = forecastId2.ItemId)
      Case Else
        Return False
    End Select

  End Operator

  ''' <summary>
  ''' Mirrors the equality rule case by case, so an unhandled content type is always unequal.
  ''' </summary>
  Public Shared Operator <>(ByVal forecastId1 As ForecastingIdType, ByVal forecastId2 As ForecastingIdType) As Boolean

    If forecastId1.ContentType <> forecastId2.ContentType Then Return True

    Select Case forecastId1.ContentType
      Case ProjectionContentType.SalesSummary
        Return (forecastId1.EntityId <> forecastId2.EntityId Or forecastId1.Date <> forecastId2.Date)
      Case ProjectionContentType.SalesItem
        Return (forecastId1.EntityId <> forecastId2.EntityId Or forecastId1.Date <> forecastId2.Date Or forecastId1.SalesItemId <> forecastId2.SalesItemId)
      Case ProjectionContentType.InventoryItem
        Return (forecastId1.EntityId <> forecastId2.EntityId Or forecastId1.Date <> forecastId2.Date Or forecastId1.ItemId <> forecastId2.ItemId)
      Case Else
        Return True
    End Select

  End Operator

  ''' <summary>
  ''' Only Date is compared, so two ids with different entities can be neither greater nor less than
  ''' each other.
  ''' </summary>
  Public Shared Operator >(ByVal forecastId1 As ForecastingIdType, ByVal forecastId2 As ForecastingIdType) As Boolean
    Return forecastId1.Date > forecastId2.Date
  End Operator

  Public Shared Operator <(ByVal forecastId1 As ForecastingIdType, ByVal forecastId2 As ForecastingIdType) As Boolean
    Return forecastId1.Date < forecastId2.Date
  End Operator

  ''' <summary>
  ''' The key keeps the date only to whole seconds, so two ids that differ below a second get the
  ''' same text while = still treats them as different. For example, EntityId 7 with SalesItemId 3
  ''' and type SalesItem gives "7_", a 14-digit timestamp, then "_3_SalesItem".
  ''' </summary>
  Public Overloads Function ToString() As String
    Select Case ContentType
      Case ProjectionContentType.SalesSummary
        Return EntityId.ToString & "_" & [Date].ToString("yyyyMMddHHmmss") & "_" & ProjectionContentType.SalesSummary.ToString
      Case ProjectionContentType.SalesItem
        Return EntityId.ToString & "_" & [Date].ToString("yyyyMMddHHmmss") & "_" & SalesItemId.ToString & "_" & ProjectionContentType.SalesItem.ToString
      Case ProjectionContentType.InventoryItem
        Return EntityId.ToString & "_" & [Date].ToString("yyyyMMddHHmmss") & "_" & ItemId.ToString & "_" & ProjectionContentType.InventoryItem.ToString
      Case Else
        Return ""
    End Select
  End Function

End Structure
End Namespace
