' Expense line that pushes every amount change up to its parent budget detail. The parent
' recomputes its actual amount from all of its expenses, and that total is then copied back into
' this expense's TotalExpenseAmount.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingEventBudgetExpense
    Inherits Generated.FundRaisingInfo.FundRaisingEventBudgetExpense

#Region " Constructors "

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
        MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
        MyBase.New(Schema)
    End Sub

#End Region

    <System.ComponentModel.Bindable(True)> _
    Public Overrides Property TotalExpenseAmount As Decimal
        Get
            Return MyBase.TotalExpenseAmount
        End Get
        Set(ByVal value As Decimal)
            MyBase.TotalExpenseAmount = value
        End Set
    End Property

    ''' <summary>
    ''' The base value is set before recalculating so that the parent's sum already includes the new
    ''' amount.
    ''' </summary>
    Public Overrides Property Amount As Decimal
        Get
            Return MyBase.Amount
        End Get
        Set(ByVal value As Decimal)
            MyBase.Amount = value
            SetActualBudgetAmount()
        End Set
    End Property

    ''' <summary>
    ''' Requires ParentObject to be a budget detail; DirectCast throws for any other type.
    ''' </summary>
    Private Sub SetActualBudgetAmount()
        'Here update the event detail table (parent of the event budget detail) ACTUAL_AMOUNT column. 
        'This column will be updated with the sum total from all the line item in this table. 
        Dim oParentEventBudgetDetail As IFundRaisingEventBudgetDetail = DirectCast(Me.ParentObject, IFundRaisingEventBudgetDetail)
        ' The 0 is only a trigger, because the parent's ActualAmount setter ignores it and re-sums
        ' the expenses. For example, expenses of 40 and 60 yield 100, which is then copied into
        ' TotalExpenseAmount.
        oParentEventBudgetDetail.ActualAmount = 0
        Me.TotalExpenseAmount = oParentEventBudgetDetail.ActualAmount

    End Sub
End Class

End Namespace
