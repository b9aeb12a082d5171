' Extends the generated procurement history object so that the adjustment reason and comments
' apply only to entries whose transaction code is "ADJ". For that code both fields are required
' and editable. For any other code their values are cleared and both fields become read-only and
' optional. The rule is applied after a fill and on every change of the transaction code.
Imports CALNENIX.API.Core
Imports CALNENIX.Interfaces

Namespace FundRaisingInfo
    <Serializable()> _
    Public Class FundRaisingProcurementHistory
        Inherits CALNENIX.API.Generated.FundRaisingInfo.FundRaisingProcurementHistory

#Region "Constructors"
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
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
        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            SetReadOnlyOnTransactionCodeChange()
        End Sub

        Public Overrides Function GetCommands() As IRequestSet
            ' Adds nothing of its own and returns the base command set unchanged.
            Return MyBase.GetCommands()
        End Function
#End Region

#Region "Properties"

        Public Overrides Property ProcurementTransactionCode As ICode
            Get
                Return MyBase.ProcurementTransactionCode
            End Get
            Set(value As ICode)
                MyBase.ProcurementTransactionCode = value

                ' The comparison is exact and case-sensitive, so only the string "ADJ" counts as
                ' an adjustment.
                Dim blnIsAdjustment As Boolean = ProcurementTransactionCodeString = "ADJ"
                If Not blnIsAdjustment Then
                    AdjustmentReasonCode.Code = ""
                    Comments = ""
                End If

                ' The values are cleared before the fields are locked and their requirement is
                ' dropped.
                SetReadOnlyOnTransactionCodeChange()
            End Set
        End Property
#End Region

#Region "Methods"

        ''' <summary>
        ''' Sets the required and read-only flags as mirror images: an adjustment makes both fields
        ''' required and writable, and any other code makes them optional and locked.
        ''' </summary>
        Private Sub SetReadOnlyOnTransactionCodeChange()
            Dim blnIsAdjustment As Boolean = ProcurementTransactionCodeString = "ADJ"

            Me.Required("AdjustmentReasonCode") = blnIsAdjustment
            Me.Required("Comments") = blnIsAdjustment
            Me.ReadOnly("AdjustmentReasonCode") = Not blnIsAdjustment
            Me.ReadOnly("Comments") = Not blnIsAdjustment
        End Sub
#End Region

    End Class

End Namespace
