' Extends the generated procurement credit object, which assigns part of a parent procurement's
' value to a credit customer. A new row takes the parent's still-available percent and amount.
' Changing the percent recomputes the amount from the parent's fair market value times procured
' quantity. Each set of percent or amount asks the parent to RefreshAllocatedCredit, so the
' parent's totals follow its credits. Changing the credit customer copies that customer's primary
' address, phone and email, or clears them when no customer resolves.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Base.CustomerInfo
Imports CALNENIX.Common.Utilities

Namespace FundRaisingInfo

    <Serializable()> _
    Public Class FundRaisingProcurementCredit
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurementCredit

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
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' Defaults and refresh happen only when the parent implements IFundRaisingProcurement.
            ' Under any other parent the new credit keeps its generated defaults.
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingProcurement Then
                Dim objProcurement As IFundRaisingProcurement = DirectCast(Me.ParentObject, IFundRaisingProcurement)

                ' The base setters are used so the overrides below do not recompute the amount or
                ' refresh the parent twice. A single refresh follows once both values are in
                ' place.
                MyBase.CreditPercent = objProcurement.AvailableCreditPercent
                MyBase.CreditAmount = objProcurement.AvailableCreditAmount
                objProcurement.RefreshAllocatedCredit()
            End If

        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
            CustomerValidator.Assert(Me, "MasterCustomerId", "SubCustomerId", "", "", True) ' Validate CreditCustomer related fields

        End Sub
#End Region

#Region "Properties"

        ''' <summary>
        ''' Reads the name from the resolved credit customer's label. Returns an empty string when
        ''' no customer resolves.
        ''' </summary>
        Public Overrides ReadOnly Property CreditCustomerName As String
            Get
                Dim strCreditCustomerName As String = ""
                If CreditCustomerInfo IsNot Nothing Then
                    strCreditCustomerName = CreditCustomerInfo.LabelName
                End If
                Return strCreditCustomerName
            End Get
        End Property

        Public Overrides Property MasterCustomerId As String
            Get
                Return MyBase.MasterCustomerId
            End Get
            Set(value As String)
                ' The old id is kept so OnChangeCreditCustomer runs only on an actual change.
                Dim pMasterCustomerId As String = MyBase.MasterCustomerId
                MyBase.MasterCustomerId = value
                If Not StringsEqual(pMasterCustomerId, MasterCustomerId) Then
                    OnChangeCreditCustomer()
                End If
            End Set
        End Property

        Public Overrides Property CreditPercent As Decimal
            Get
                Return MyBase.CreditPercent
            End Get
            Set(value As Decimal)
                ' The comparison is taken before the assignment, because afterwards the old value
                ' is gone.
                Dim isCreditPercentChanged As Boolean = (MyBase.CreditPercent <> value)
                MyBase.CreditPercent = value

                If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingProcurement Then
                    Dim objProcurement As IFundRaisingProcurement = DirectCast(Me.ParentObject, IFundRaisingProcurement)

                    'Calculate Credit Amount based on credit percent and procurement's FMV and procured quantity
                    If isCreditPercentChanged Then
                        ' Example: fair market value 50, quantity 4, percent 25 gives (50 * 4 *
                        ' 25) / 100 = 50. Reassigning the same percent skips this step, so an
                        ' amount entered by hand is kept.
                        MyBase.CreditAmount = ((objProcurement.FairMarketValue * objProcurement.ProcuredQuantity) * MyBase.CreditPercent) / 100
                    End If

                    ' The parent is refreshed even when the percent did not change.
                    objProcurement.RefreshAllocatedCredit()
                End If
            End Set
        End Property

        Public Overrides Property CreditAmount As Decimal
            Get
                Return MyBase.CreditAmount
            End Get
            Set(value As Decimal)
                ' Setting the amount directly leaves the percent untouched. The two values can
                ' therefore disagree until the percent is set again.
                MyBase.CreditAmount = value

                If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IFundRaisingProcurement Then
                    CType(Me.ParentObject, IFundRaisingProcurement).RefreshAllocatedCredit()
                End If
            End Set
        End Property

        ''' <summary>
        ''' Phone and email are copied only inside the primary-address branch. A customer with no
        ''' primary address leaves the address, phone and email fields as they were.
        ''' </summary>
        Private Sub OnChangeCreditCustomer()
            ' When CreditCustomer changes, populate the customer's ContactPhone, ContactEmail and ContactAddress fields
            If CreditCustomerInfo IsNot Nothing Then
                'Assign customer address to be the credit customer's primary address
                If CreditCustomerInfo.PrimaryAddress IsNot Nothing Then
                    Me.CustomerAddressId = CreditCustomerInfo.PrimaryAddress.CustomerAddressId
                    CustomerAddressTypeCode.Code = CreditCustomerInfo.PrimaryAddress.AddressTypeCode.Code
                    ContactPhone = CreditCustomerInfo.PrimaryPhone
                    ContactEmail = CreditCustomerInfo.PrimaryEmailAddress
                End If
            Else
                ' Not a valid customer so clear fields
                CustomerAddressId = 0
                CustomerAddressTypeCode.Code = ""
                ContactPhone = ""
                ContactEmail = ""
            End If
        End Sub
#End Region

    End Class

End Namespace
