Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.Common.Utilities

Namespace FundRaisingInfo

    ''' <summary>
    ''' Fund-raising product. A linked matching gift product must be active, belong to this
    ''' organization and unit, and not be expired.
    ''' </summary>
    <Serializable()> _
    Public Class FundRaisingProduct
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProduct

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,
                       ByVal context As System.Runtime.Serialization.StreamingContext)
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

#Region "Methods"
        Public Overrides Sub Validate()
            MyBase.Validate()

            ' 1) Make sure the Matching Gift Product is Active, Operating Unit is correct and Expiration Date is empty or after the system date
            ' 2) Some information about the product is copied on to the record so check is made that the data is the
            '    same as when the record was created. They are not usually editable once the record is created
            Dim blnIsInvalid As Boolean
            ' No matching product (id 0), or no info available for it, raises no issue.
            If MatchingGiftProductId > 0 AndAlso MatchingGiftProductInfo IsNot Nothing Then
                blnIsInvalid = True 'Set the record to be invalid, until it passes all the checks below
                If MatchingGiftProductInfo.ValidFlag AndAlso
                    StringsEqual(MatchingGiftProductInfo.OrganizationId, BusinessContext.OrgId) AndAlso
                    StringsEqual(MatchingGiftProductInfo.OrganizationUnitId, BusinessContext.OrgUnitId) AndAlso
                    StringsEqual(MatchingGiftProductInfo.SubsystemString.ToUpper, "FND") AndAlso
                    StringsEqual(MatchingGiftProductInfo.ProductTypeCodeString.ToUpper, "MATCHING_GIFT") AndAlso
                    StringsEqual(MatchingGiftProductInfo.ProductStatusCodeString.ToUpper, "A") Then
                    ' Check that ExpirationDate is empty or not before current date 
                    If MatchingGiftProductInfo.ExpirationDate = Date.MinValue OrElse
                            MatchingGiftProductInfo.ExpirationDate >= [Global].App.ServerDateTime.Date Then
                        blnIsInvalid = False
                    End If
                End If
            End If
            InvalidMatchingProductIDIssue.Assert(blnIsInvalid, Me)
        End Sub

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()

            If ProductInfo IsNot Nothing Then
                ' Products of these types cannot be given a matching gift product.
                MyBase.ReadOnly("MatchingGiftProductId") = StringInArr(ProductInfo.ProductTypeCodeString, New String() {"INKIND", "MATCHING_GIFT", "MEMO", "PLANNEDGIVING", "STOCK"})
                ' Only CASH products may allow recurring gifts.
                MyBase.ReadOnly("AllowRecurringGiftFlag") = ProductInfo.ProductTypeCodeString <> "CASH"
            End If
        End Sub

        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' New rows start with the recurring flag locked until a product is loaded.
            Me.ReadOnly("AllowRecurringGiftFlag") = True
        End Sub
#End Region

#Region "Properties"
        Public Overrides Property AllowRecurringGiftFlag As Boolean
            Get
                Return MyBase.AllowRecurringGiftFlag
            End Get
            Set(value As Boolean)
                ' A product that is not CASH, or no product info at all, forces the flag to False
                ' whatever value is passed.
                If ProductInfo IsNot Nothing AndAlso ProductInfo.ProductTypeCodeString = "CASH" Then
                    MyBase.AllowRecurringGiftFlag = value
                Else
                    MyBase.AllowRecurringGiftFlag = False
                End If
            End Set
        End Property
#End Region

    End Class

End Namespace
