Imports CALNENIX.API.Core
Imports CALNENIX.Common
Imports CALNENIX.API.ApplicationInfo

Namespace OrderInfo
    ''' <summary>
    ''' Web and mobile display text for a free-shipping promotion. Its display range may not overlap
    ''' those of other texts in the same collection or in the database.
    ''' </summary>
    <Serializable()> Public Class OrderFreeShippingText
        Inherits CALNENIX.API.Generated.OrderInfo.OrderFreeShippingText

#Region "Constructors"

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

#End Region

#Region "Overridable methods"

        Public Overrides Sub Validate()
            MyBase.Validate()
            ' At least one of the two first lines must be filled.
            GenericError.Assert(String.IsNullOrEmpty(WebLine1Text) AndAlso String.IsNullOrEmpty(MobileLine1Text), Me, "NoText", "Please provide free-shipping promotion text for either web or mobile or both.")
            ' An empty end date means the text is shown indefinitely, so there is no order to
            ' check.
            InvalidDateIssue.Assert(WebDisplayEndDate <> Nothing AndAlso WebDisplayBeginDate > WebDisplayEndDate, Me, "Display To Date cannot be less than Display From Date.")
            InvalidDateSetupIssue.Assert(IsDatesOverlapping(), Me, String.Format("This free-shipping promotion's date range overlaps with other free-shipping promotion. Please correct the date(s).", Environment.NewLine))
        End Sub

#End Region

#Region "Private methods"

        ''' <summary>
        ''' Checks siblings in the container first, including unsaved ones, then the database.
        ''' Returns True on the first overlap found.
        ''' </summary>
        Private Function IsDatesOverlapping() As Boolean

            ' Check the general rule, any range overlap will get from below conditions
            '
            ' For new FS start date N1 (x/9), there are 2 conditions to consider:
            '   1: Start date is within existing FS  N1 (m1 ~ end) where existing FS end date is m2 and start date is m1
            '   2: Start date is before with existing FS N1 (start ~ m2) where existing FS start date is m1, end date is m2
            ' Method: For existing FS, to check whether the FS date range overlaps with our date range, we just need to check whether start date is between existing date range
            Dim dtEndDate As Date
            ' An open end is compared as Date.MaxValue.
            If WebDisplayEndDate = Nothing Then
                dtEndDate = Date.MaxValue
            Else
                dtEndDate = WebDisplayEndDate
            End If
            ' Items are late-bound as Object, so every container item must expose these members.
            ' An unset end on the other item is Date.MinValue and counts as open. This test finds
            ' this start inside another range; the next finds this end inside one, or another start
            ' inside this range.
            Dim result As Boolean = Me.Container.Cast(Of Object)().FirstOrDefault(Function(obj) FreeShippingTextId <> obj.FreeShippingTextId AndAlso WebDisplayBeginDate >= obj.WebDisplayBeginDate AndAlso (obj.WebDisplayEndDate = Date.MinValue OrElse WebDisplayBeginDate <= obj.WebDisplayEndDate)) IsNot Nothing

            ' For new FS end date N2 (x/21), there are 3 conditions to consider
            ' 1: End date is within existing  N2 (m1 ~ m2)
            ' 2: End date is after existing  N2 (m1 ~ end)
            ' 3: Date is not after existing so within the date range  N2 (start ~ m2)
            ' Method: Again, we check whether end date is between existing date range, and whether existing start date is within our range

            If Not result Then
                result = Me.Container.Cast(Of Object)().FirstOrDefault(Function(obj) FreeShippingTextId <> obj.FreeShippingTextId AndAlso ((dtEndDate >= obj.WebDisplayBeginDate AndAlso (obj.WebDisplayEndDate = Date.MinValue OrElse dtEndDate <= obj.WebDisplayEndDate)) OrElse (obj.WebDisplayBeginDate >= WebDisplayBeginDate AndAlso obj.WebDisplayBeginDate <= dtEndDate))) IsNot Nothing
            End If

            ' The database is queried only when the sibling check found nothing and the parent is
            ' not an organization unit.
            If Not result AndAlso ParentObject IsNot Nothing AndAlso Not TypeOf ParentObject Is IApplicationOrganizationUnit Then
                ' get existing free shipping text with an id other than this object
                Dim sql As String = String.Format("SELECT FREE_SHIPPING_TEXT_ID FROM ORD_FREE_SHIPPING_TEXT WHERE FREE_SHIPPING_TEXT_ID <> {2} AND ({0} BETWEEN WEB_DISPLAY_BEGIN_DATE AND ISNULL(WEB_DISPLAY_END_DATE, '31-DEC-9999') OR {1} BETWEEN WEB_DISPLAY_BEGIN_DATE AND ISNULL(WEB_DISPLAY_END_DATE, '31-DEC-9999') OR WEB_DISPLAY_BEGIN_DATE BETWEEN {0} AND {1}) ", Functions.QuoteString(Functions.InvariantDateFormat(WebDisplayBeginDate)), Functions.QuoteString(Functions.InvariantDateFormat(dtEndDate)), FreeShippingTextId)
                ' A Long result of 0 equals Nothing, so only a non-zero id counts as an overlap.
                result = CommonHelper.ExecuteSQLAndReturnSingleValue(Of Long)(sql) <> Nothing
            End If

            Return result
        End Function

#End Region

    End Class
End Namespace
