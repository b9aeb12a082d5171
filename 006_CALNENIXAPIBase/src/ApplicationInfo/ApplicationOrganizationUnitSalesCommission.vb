' Holds an organization unit's sales commission settings, where two fields are locked or unlocked
' by other values. NetPriceSubtractsCouponAmountFlag is editable only for the NET commission
' method, and AgencyCommissionPaymentRuleCode only for the ADV subsystem. Both setters,
' OnFillComplete and BuildRow finish by calling SetReadOnly, so the locks follow every change,
' load and new row.
Imports CALNENIX.API.Core

Namespace ApplicationInfo
    <Serializable()>
    Public Class ApplicationOrganizationUnitSalesCommission
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationOrganizationUnitSalesCommission
#Region "New()"
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.new(info, context)
        End Sub
        Public Sub New()
            MyBase.new()
        End Sub
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(Container As IBusinessObjectCollection, row As DataRow)
            MyBase.New(Container, row)
        End Sub
        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' The flag field is unlocked before the assignment and relocked by SetReadOnly afterwards.
        ''' The flag becomes True exactly when the method string equals NET; for any other method it
        ''' is set False and locked.
        ''' </summary>
        Public Overrides Property CommissionMethodCode As CALNENIX.API.Core.ICode
            Set(ByVal value As CALNENIX.API.Core.ICode)
                MyBase.CommissionMethodCode = value
                Me.ReadOnly("NetPriceSubtractsCouponAmountFlag") = False
                NetPriceSubtractsCouponAmountFlag = CommissionMethodCodeString = "NET"
                SetReadOnly()
            End Set
            Get
                Return MyBase.CommissionMethodCode
            End Get
        End Property

        Public Overrides Property Subsystem As CALNENIX.API.Core.ICode
            Get
                Return MyBase.Subsystem
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                MyBase.Subsystem = Value
                ' For any subsystem other than ADV, the rule code is unlocked just long enough to
                ' reset its value, then SetReadOnly locks it. For ADV the value is kept and stays
                ' editable.
                If SubsystemString <> "ADV" Then
                    Me.ReadOnly("AgencyCommissionPaymentRuleCode") = False
                    AgencyCommissionPaymentRuleCode.ResetCodeValue()

                End If
                SetReadOnly()
            End Set
        End Property
#End Region

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadOnly()

        End Sub
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            SetReadOnly()
        End Sub
        ''' <summary>
        ''' Both locks are computed from current values alone, so repeated calls give the same
        ''' result.
        ''' </summary>
        Private Sub SetReadOnly()
            Me.ReadOnly("NetPriceSubtractsCouponAmountFlag") = CommissionMethodCodeString <> "NET"
            Me.ReadOnly("AgencyCommissionPaymentRuleCode") = SubsystemString <> "ADV"
        End Sub
    End Class

End Namespace
