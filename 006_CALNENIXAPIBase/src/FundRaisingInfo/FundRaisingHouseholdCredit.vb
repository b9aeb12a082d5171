' Represents one household credit that fills much of itself from the linked order line. Assigning
' a positive OrderLineNumber copies donor, product, fund, appeal, campaign and amount from the
' order detail. Those assignments run through the ProductTypeCode setter, which fills an empty
' description on new records, and through the CreditAmount setter, which checks the amount against
' the order line total. SetDefaults and the container constructor seed dates and organization, and
' FillCompleted locks the order-derived fields of loaded credits tied to an order.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation.Standard
Imports CALNENIX.API.Generated.Business
Imports CALNENIX.API.Generated.Interfaces
Imports CALNENIX.Common

Namespace FundRaisingInfo
<Serializable()>
Public Class FundRaisingHouseholdCredit
    Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingHouseholdCredit


#Region "ConstructorsSerialization"
    Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
        'Place custom serialization code here
    End Sub

    Sub New()
        MyBase.New()

    End Sub

    ''' <summary>
    ''' Seeds the transaction date from the server clock and the organization and unit from the
    ''' business context; SetDefaults may later replace the date with a financial batch date.
    ''' </summary>
    Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container)

        With Me
            .TransactionDate = App.ServerDateTime.Date
            .OrganizationId = BusinessContext.OrgId
            .OrganizationUnitId = BusinessContext.OrgUnitId
        End With
    End Sub
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Sub New(Schema As ISchema)
        MyBase.New(Schema)

    End Sub
#End Region

    Public Overrides ReadOnly Property CreditRecipientName As String
        Get
            If HouseholdInfo Is Nothing Then
                Return String.Empty
            End If

            Return HouseholdInfo.HouseholdName
        End Get
    End Property

    ''' <summary>
    ''' Zero is treated as no line and shown blank, e.g. 0 gives an empty string and 7 gives "7".
    ''' </summary>
    Public Overrides ReadOnly Property OrderLineNumberString As String
        Get
            If OrderLineNumber = 0 Then
                Return String.Empty
            End If
            Return CStr(OrderLineNumber)
        End Get
    End Property

    Public Overrides Property ProductTypeCode As String
        Get
            Return MyBase.ProductTypeCode
        End Get
        Set(value As String)
            ' The description is filled only for new records whose description is still empty, so
            ' a typed or loaded description is never overwritten. A linked product with a type
            ' code supplies its long name; otherwise the code table description of the type is
            ' used.
            MyBase.ProductTypeCode = value
            If Me.IsNewObjectFlag Then
                If String.IsNullOrEmpty(Description) Then
                    If ProductId > 0 AndAlso Not ProductInfo.ProductTypeCode Is Nothing Then
                        Description = ProductInfo.LongName
                    Else
                        Description = GetProductTypeDescription()
                    End If
                End If
            End If
        End Set
    End Property

    Public Overrides Property SoftCreditFlag As Boolean
        Get
            Return MyBase.SoftCreditFlag
        End Get
        Set(value As Boolean)
            MyBase.SoftCreditFlag = value
        End Set
    End Property

    Public Overrides Property CreditAmount As Decimal
        Get
            Return MyBase.CreditAmount
        End Get
        Set(value As Decimal)
            Dim oldValue As Decimal = MyBase.CreditAmount
            Dim key As String = String.Empty

            ' The new amount is stored before the check. If it exceeds the order line base total,
            ' e.g. 150 against 100, the issue is asserted: a Yes response caps the amount at 100,
            ' and any other response or none keeps 150. The issue is removed either way, so it
            ' does not stay pending on the object.
            MyBase.CreditAmount = value
            If Not OrderDetailInfo Is Nothing AndAlso OrderDetailInfo.BaseTotalAmount < value Then
                GreaterCreditAmountIssue.Assert(True, Me)
                key = GreaterCreditAmountIssue.GetKey(Me)
                If ValidationIssues(key).Responded Then
                    If ValidationIssues.Item(key).Response.StandardResponseValue = CALNENIX.API.Core.Validation.StandardResponseEnum.[Yes] Then
                        MyBase.CreditAmount = OrderDetailInfo.BaseTotalAmount
                    End If
                End If
                ValidationIssues.Remove(key)
            End If
        End Set
    End Property

    Public Overrides Property OrderLineNumber As Integer
        Get
            Return MyBase.OrderLineNumber
        End Get
        Set(value As Integer)
            MyBase.OrderLineNumber = value
            ' Only a positive line with an order detail copies values. ProductId is set before
            ' ProductTypeCode so that setter's product lookup sees the new product. CreditAmount
            ' is set to exactly the base total, which does not exceed it and so does not raise the
            ' greater-amount issue.
            If MyBase.OrderLineNumber > 0 AndAlso Not OrderDetailInfo Is Nothing Then
                DonorName = OrderDetailInfo.ShipCustomer.LabelName
                RecordTypeCode.Code = "H"
                ProductId = OrderDetailInfo.ProductId
                ProductTypeCode = OrderDetailInfo.ProductTypeCodeString
                Appeal = OrderDetailInfo.Appeal
                Fund = OrderDetailInfo.Fund
                Campaign = OrderDetailInfo.Campaign
                AppealActivityCode = OrderDetailInfo.AppealActivityCode
                CreditAmount = OrderDetailInfo.BaseTotalAmount
            End If
        End Set
    End Property

    Public Overrides ReadOnly Property ProductTypeDescription As String
        Get
            ' Picks the description source by priority: the linked product's type, then the order
            ' line's type when an order number is present, then the code table entry for
            ' ProductTypeCode, else blank.
            If ProductId > 0 AndAlso Not ProductInfo.ProductTypeCode Is Nothing Then
                Return ProductInfo.ProductTypeCode.Description
            ElseIf OrderNumber.Length > 0 AndAlso Not OrderDetailInfo Is Nothing AndAlso Not OrderDetailInfo.ProductTypeCode Is Nothing Then
                Return OrderDetailInfo.ProductTypeCode.Description
            ElseIf ProductTypeCode.Length > 0 Then
                Return GetProductTypeDescription()
            Else
                Return String.Empty
            End If
        End Get
    End Property

    Public Overrides Sub SetDefaults()
        MyBase.SetDefaults()
        ' The transaction date follows the financial batch for the current organization and unit
        ' when one exists, else today's server date.
        If [Global].FinancialBatches.Exists(BusinessContext.OrgId, BusinessContext.OrgUnitId) Then
            TransactionDate = [Global].FinancialBatches.Item(BusinessContext.OrgId, BusinessContext.OrgUnitId).BatchDate
        Else
            TransactionDate = App.ServerDateTime.Date
        End If
        SoftCreditFlag = True
        ' The insert read-only lock on ManualCreditFlag is lifted only for this one assignment, so
        ' new credits start flagged as manual while the flag stays locked on insert afterwards.
        Schema.Schema.Item("ManualCreditFlag").IsReadOnly.OnInsert = False
        ManualCreditFlag = True
        Schema.Schema.Item("ManualCreditFlag").IsReadOnly.OnInsert = True
    End Sub

    Public Overrides Sub FillCompleted()
        MyBase.FillCompleted()

        ' Only loaded credits with an order number are locked, since their values came from the
        ' order line; new credits and those without an order stay editable.
        If Not Me.IsNewObjectFlag AndAlso OrderNumber.Length > 0 Then
            [ReadOnly]("AppealActivityCode") = True
            [ReadOnly]("Appeal") = True
            [ReadOnly]("TransactionDate") = True
            [ReadOnly]("ProductTypeCode") = True
            [ReadOnly]("Description") = True
            [ReadOnly]("Campaign") = True
            [ReadOnly]("Fund") = True
            [ReadOnly]("CreditAmount") = True
            [ReadOnly]("DonorName") = True
        End If
    End Sub
    Private Function GetProductTypeDescription() As String
        ' Looks up the type code in the cached FND PRODUCT_TYPE code table; an unknown code yields
        ' an empty string.
        Dim oPC As IApplicationCode = CachedApplicationData.ApplicationDataCache.ApplicationCode("FND", "PRODUCT_TYPE", ProductTypeCode)
        If Not oPC Is Nothing Then
            Return oPC.Description
        End If

        Return String.Empty
    End Function
End Class
End Namespace
