' Extends the generated web product view with derived values: a cached list of child products,
' date-window checks for featured and promotional status, and date or time parts split from the
' meeting timestamps. Child products load only for a product whose code equals its parent code.
' The featured and promotional checks read the server clock on every access, so their result can
' change between calls.
Namespace WebInfo
'''<summary>
'''Business logic for Web information CalmedorWebProductView class.
'''</summary>
<Serializable()> _
Public Class CalmedorWebProductView
	Inherits CALNENIX.API.Generated.WebInfo.CalmedorWebProductView

#Region " Constructors "
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub 'New

	'''<summary>
	'''Standard business object methods
	'''</summary>
	Public Sub New()
		MyBase.New()
	End Sub 'New

	Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
		MyBase.New(Container)
	End Sub 'New

	Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub 'New

	Public Sub New(ByVal Schema As Core.ISchema)
		MyBase.New(Schema)
	End Sub 'New

#End Region

#Region " Sub Products "

	Private moSubProducts As CALNENIX.API.WebInfo.ICalmedorWebProductViewList = Nothing

	Public Overrides ReadOnly Property SubProducts() As CALNENIX.API.WebInfo.ICalmedorWebProductViewList
		Get
			' Only a top-level product loads children, and only on first access; any other product
			' gets Nothing, and a loaded list is never refreshed.
			If ProductCode = ParentProduct AndAlso moSubProducts Is Nothing Then
				moSubProducts = GetCollection(Enumerations.NamespaceEnum.WebInfo, "CalmedorWebProductViewList")
				moSubProducts.Filter.Add("parent_product", ProductCode)
				' The parent row shares its own parent_product value, so this filter keeps it out
				' of its own child list.
				moSubProducts.Filter.Add(New Core.FilterItem("product_code <> parent_product "))
				moSubProducts.SortProperties.Add("MeetingStartDate", Enumerations.SortDirection.Ascending)
				moSubProducts.Fill()
			End If

			Return moSubProducts
		End Get
	End Property

#End Region

#Region " Featured & Promotional "

	Public Overrides ReadOnly Property IsFeatured As Boolean
		Get
			Dim dCurrentDate As Date = [Global].App.ServerDateTime

			IsFeatured = False

			' Both bounds are inclusive, and a null end date leaves the feature window open-ended
			' once the begin date has passed.
			If SpecialFeatureFlag AndAlso dCurrentDate >= SpecialFeatureBeginDate Then
				If dCurrentDate <= SpecialFeatureEndDate OrElse Common.Functions.IsNullDate(SpecialFeatureEndDate) Then
					IsFeatured = True
				End If
			End If
		End Get
	End Property

	Public Overrides ReadOnly Property IsPromotional As Boolean
		Get
			Dim dCurrentDate As Date = [Global].App.ServerDateTime

			IsPromotional = False

			' Uses the same window rule as IsFeatured, applied to the promotion fields.
			If SpecialPromoFlag AndAlso dCurrentDate >= SpecialPromoBeginDate Then
				If dCurrentDate <= SpecialPromoEndDate OrElse Common.Functions.IsNullDate(SpecialPromoEndDate) Then
					IsPromotional = True
				End If
			End If
		End Get
	End Property

#End Region

	Public Overrides ReadOnly Property StartDate() As Date
		Get
			' Drops the time part, so a meeting starting at 14:30 yields that day at 00:00.
			Return MeetingStartDate.Date
		End Get
	End Property

	Public Overrides ReadOnly Property MeetingStartTime() As TimeSpan
		Get
			' Pairs with StartDate to split MeetingStartDate into its date and its time of day.
			Return MeetingStartDate.TimeOfDay
		End Get
	End Property

	Public Overrides ReadOnly Property MeetingEndTime() As TimeSpan
		Get
			Return MeetingEndDate.TimeOfDay
		End Get
	End Property

End Class
End Namespace
