Imports CALNENIX.Enumerations

Namespace AccountingInfo
''' <summary>
''' Advanced Adjustment from Dynamic Dialog
''' </summary>
<Serializable(), _
 ComponentModel.ToolboxItem(False), _
 ComponentModel.Bindable(True), _
 ComponentModel.ListBindable(True)> _
Public Class OrderAdvancedAdjustment
    Implements Core.IOrderAdvancedAdjustmentInfo


    'declare private fields'
    Dim _Account As String = String.Empty
    Dim _Adjustment As Decimal = 0D
    Dim _NewBalance As Decimal = 0D
    Dim _CurrentBalance As Decimal = 0D
    Dim _AccountDescription As String = String.Empty
    Dim _TransactionNo As String = String.Empty
    Dim _TransactionFunctionCode As String = String.Empty
    Dim _Container As Core.IOrderAdvancedAdjustmentInfoList

    Private Function GetAccountInfo(ByVal accountNo As String) As API.GeneralLedgerInfo.IGLAccountMasters
        Dim GLAccounts As API.GeneralLedgerInfo.IGLAccountMasters = Nothing
        GLAccounts = Me.GetCollection(NamespaceEnum.GeneralLedgerInfo, "GLAccountMasters")
        With GLAccounts
            .Filter.Add("Account", accountNo)
            ' The lookup is limited to the current organization. Container must be set before
            ' Account, because this reads its business context.
            .Filter.Add("OrganizationId", Container.BusinessContext.OrgId)
            .Fill()
        End With
        Return GLAccounts
    End Function

    ''' <summary>
    ''' Returns the nested collection based on namespace and name
    ''' </summary>
    ''' <param name="Namespace">Namespace of the child object</param>
    ''' <param name="TypeName">Type name of the child object</param>
    ''' <returns>Reference to the child object (as IBusinessObjectCollection)</returns>
    Private Function GetCollection(ByVal [Namespace] As NamespaceEnum, ByVal TypeName As String) As Core.IBusinessObjectCollection
        Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, [Namespace], TypeName)
    End Function
    ''' <summary>
    ''' Returns the nested collection based on type and name
    ''' </summary>
    ''' <param name="oType">Type of the child object</param>
    ''' <param name="Name">Name of the child object</param>
    ''' <param name="ParentObject">Parent of the child object</param>
    ''' <returns>Reference to the child object (as IBusinessObjectCollection)</returns>
    Private Function GetCollection(ByVal oType As Type, ByVal Name As String, ByVal ParentObject As Core.IBusinessObject) As Core.IBusinessObjectCollection
        Return [Global].GetCollection(Container.BusinessContext.OrgId, Container.BusinessContext.OrgUnitId, oType, Name, ParentObject)
    End Function

    ''' <summary>
    ''' Dirty Flag
    ''' </summary>
    Public Property ObjectState() As Enumerations.BusinessObjectState Implements Core.IOrderAdvancedAdjustmentInfo.ObjectState

    Public Property Account() As String Implements Core.IOrderAdvancedAdjustmentInfo.Account
        Get
            Return _Account
        End Get
        Set(ByVal Value As String)
            'Get Account Information
            Dim accountInfo As API.GeneralLedgerInfo.IGLAccountMasters = GetAccountInfo(Value)
            ' The lookup and description read run before the field changes, so if either fails
            ' the previous account is kept.
            ' Only the first matching account record supplies the description.
            Dim description As String = accountInfo.Item(0).Description
            _Account = Value
            AccountDescription = description
            'Set object state to DIRTY when account changes
            If Me.ObjectState <> BusinessObjectState.IsNew Then
                Me.ObjectState = BusinessObjectState.IsDirty
            End If

        End Set
    End Property

    Public Property AccountDescription() As String Implements Core.IOrderAdvancedAdjustmentInfo.AccountDescription
        Get
            Return _AccountDescription
        End Get
        Set(ByVal Value As String)
            _AccountDescription = Value
        End Set
    End Property
    Public Property CurrentBalance() As Decimal Implements Core.IOrderAdvancedAdjustmentInfo.CurrentBalance
        Get
            Return _CurrentBalance
        End Get
        Set(ByVal Value As Decimal)
            ' Changing the current balance does not recalculate NewBalance or mark the record
            ' dirty. Set it before Adjustment.
            _CurrentBalance = Value
        End Set
    End Property
    Public Property Adjustment() As Decimal Implements Core.IOrderAdvancedAdjustmentInfo.Adjustment
        Get
            Return _Adjustment
        End Get
        Set(ByVal Value As Decimal)
            ' The field is stored before the balance is worked out, because the sum reads it back
            ' through the property. For example, current 100 with adjustment -25 gives a new
            ' balance of 75.
            _Adjustment = Value
            'Set NewBalance when adjustment value is changed
            Me.NewBalance = Me.CurrentBalance + Me.Adjustment
            'Set object state to DIRTY when adjustment changes
            If Me.ObjectState <> BusinessObjectState.IsNew Then
                ' A new record keeps IsNew rather than becoming IsDirty.
                Me.ObjectState = BusinessObjectState.IsDirty
            End If
        End Set
    End Property

    Public Property NewBalance() As Decimal Implements Core.IOrderAdvancedAdjustmentInfo.NewBalance
        Get
            Return _NewBalance
        End Get
        Set(ByVal Value As Decimal)
            ' A value set here directly is replaced the next time Adjustment is set.
            _NewBalance = Value
        End Set
    End Property


    Public Property Container() As Core.IOrderAdvancedAdjustmentInfoList Implements Core.IOrderAdvancedAdjustmentInfo.Container
        Get
            Return _Container
        End Get
        Set(ByVal Value As Core.IOrderAdvancedAdjustmentInfoList)
            ' Only the first assignment takes effect, so an adjustment stays tied to one list.
            ' Later sets are ignored, and passing Nothing leaves the container unset.
            If _Container Is Nothing Then
                _Container = Value
            End If
        End Set
    End Property

End Class
End Namespace
