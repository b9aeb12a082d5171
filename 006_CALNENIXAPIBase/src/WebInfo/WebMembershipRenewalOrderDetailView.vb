' Adds display formatting to a membership renewal order line. The total amount is shown with its
' currency symbol, or as a fixed word when nothing is owed. It can also be prefixed by the line's
' rate code description.
Namespace WebInfo
<Serializable()>
Public Class WebMembershipRenewalOrderDetailView
    Inherits CALNENIX.API.Generated.WebInfo.WebMembershipRenewalOrderDetailView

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
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property ActualTotalAmountFormatted As String
        Get
            ActualTotalAmountFormatted = "FREE"

            ' Zero or negative amounts keep the default text. An amount of 25, for example,
            ' becomes the currency symbol followed by 25, in the amount's default string form.
            If Me.ActualTotalAmount > 0 Then
                ActualTotalAmountFormatted = CachedApplicationData.ApplicationDataCache.Currency(Me.CurrencyCode).CurrencySymbol & Me.ActualTotalAmount
            End If

            Return ActualTotalAmountFormatted
        End Get
    End Property

    Public Overrides ReadOnly Property ActualTotalAmountWithRCFormatted As String
        Get
            ' The standard rate code, or any code with no description, shows the bare amount. Any
            ' other code puts its description and four spaces before the amount.
            If String.IsNullOrEmpty(Me.RateCode.Description) OrElse Me.RateCodeString = "STD" Then
                Return Me.ActualTotalAmountFormatted
            Else
                Return Me.RateCode.Description & "    " & Me.ActualTotalAmountFormatted
            End If
        End Get
    End Property
#End Region

End Class
End Namespace
