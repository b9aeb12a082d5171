' Builds the display text for a customer coupon's value, either a currency amount or a percentage,
' depending on the value rule code. The text is computed on first read and cached in a private
' field.
Namespace CustomerInfo
<Serializable()> _
Public Class CustomerCouponWithAmountView : Inherits CALNENIX.API.Generated.CustomerInfo.CustomerCouponWithAmountView

#Region "Private variables"

    ''' <summary>
    ''' Holds the built text; while it is Nothing or empty, the next read rebuilds it.
    ''' </summary>
    Dim _CouponValue As String = Nothing
#End Region

#Region "Constructors"

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Public Properties"
    Public Overrides ReadOnly Property CouponValue As String
        Get
            ' After the first non-empty build, later changes to the amount or percent are not
            ' reflected.
            If String.IsNullOrEmpty(_CouponValue) Then
                ' An AMOUNT rule (case-insensitive) gives the organization's currency code
                ' followed by the amount. Any other rule gives the percent followed by "%", so 15
                ' gives "15%".
                If String.Equals(ValueRuleCode.Code, "AMOUNT", StringComparison.InvariantCultureIgnoreCase) Then
                    _CouponValue = CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.BusinessContext.OrgId).CurrencyCodeString & Convert.ToString(Me.ValueAmount)
                Else
                    _CouponValue = Convert.ToString(Me.ValuePercent) & "%"
                End If
            End If
            Return _CouponValue
        End Get
    End Property
#End Region

End Class
End Namespace
