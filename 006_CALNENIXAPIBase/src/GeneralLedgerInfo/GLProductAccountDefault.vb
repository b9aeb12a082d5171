' Product account default whose subsystem decides which account fields can be edited. Both the
' Subsystem setter and OnFillComplete pass the subsystem code to EnableDisableAccounts, which sets
' the read-only flags.
Namespace GeneralLedgerInfo
<Serializable()> Public Class GLProductAccountDefault
    Inherits Generated.GeneralLedgerInfo.GLProductAccountDefault

#Region "Constructors"

    Public Sub New(info As Runtime.Serialization.SerializationInfo, context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(Container As CALNENIX.API.Core.IBusinessObjectCollection, Row As System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region


#Region "Properties and Methods"
    ''' <summary>
    ''' Intercept Subsystem setter to manage read/write state of the Shipping, Discount, and Cancellation Accounts
    ''' </summary>
    Public Overrides Property Subsystem As Core.ICode
        Get
            Return MyBase.Subsystem
        End Get
        Set(ByVal value As Core.ICode)
            MyBase.Subsystem = value
            ' The setter upper-cases the code, while OnFillComplete passes SubsystemString as
            ' stored; the comparisons in EnableDisableAccounts are case-sensitive.
            EnableDisableAccounts(MyBase.SubsystemString.ToUpper)
        End Set
    End Property

    Public Overrides Sub OnFillComplete()
        MyBase.OnFillComplete()
        ' Notifications are off while the flags are set after a fill, then turned back on.
        DisableNotifyPropertyChange = True
        EnableDisableAccounts(Me.SubsystemString)
        DisableNotifyPropertyChange = False
    End Sub

    ''' <summary>
    ''' FND locks cancellation, deferred discount, discount, space credit and trade for services,
    ''' leaving fund raising asset and in-kind expense editable. XBT locks only fund raising asset
    ''' and in-kind expense. Any other code locks those two plus space credit and trade for
    ''' services.
    ''' </summary>
    Private Sub EnableDisableAccounts(ByVal Subsystem As String)
        Me.ReadOnly("CancellationAccount") = (Subsystem = "FND")
        Me.ReadOnly("DeferredDiscountAccount") = (Subsystem = "FND")
        Me.ReadOnly("DiscountAccount") = Subsystem = "FND"
        Me.ReadOnly("FundRaisingAssetAccount") = (Subsystem <> "FND")
        Me.ReadOnly("InKindExpenseAccount") = (Subsystem <> "FND")
        Me.ReadOnly("SpaceCreditAccount") = (Subsystem <> "XBT")
        Me.ReadOnly("TradeForServicesAccount") = (Subsystem <> "XBT")
    End Sub

#End Region
End Class
End Namespace
