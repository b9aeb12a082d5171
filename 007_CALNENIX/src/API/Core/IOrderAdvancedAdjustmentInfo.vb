' One account row of an order adjustment: the account and its description, current balance,
' adjustment, new balance, object state and the list that contains it.
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace API.Core

    <Bindable(True)> _
    <ListBindable(True)> _
    Public Interface IOrderAdvancedAdjustmentInfo

#Region " Properties "

        Property Account As String
        Property AccountDescription As String
        Property CurrentBalance As Decimal
        Property Adjustment As Decimal
        Property NewBalance As Decimal
        Property ObjectState As BusinessObjectState
        Property Container As IOrderAdvancedAdjustmentInfoList

#End Region

    End Interface
End Namespace
