' Extends the generated dues schedule so that DefaultAssociatesAllowed is editable only while
' associates are limited, and the schedule approach is fixed once detail rows exist. The field
' lock is reapplied after a load, after defaults are set and whenever LimitAssociatesFlag actually
' changes.
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports Milerel.DataServices.Common
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

    <Serializable()>
    Public Class MembershipDuesSchedule
        Inherits Generated.MembershipInfo.MembershipDuesSchedule


#Region "Construct"
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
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

#End Region

#Region "Object method"

        Public Overrides Sub OnFillComplete()
            MyBase.OnFillComplete()
            Me.SetFieldsReadonly()
        End Sub

        Public Overrides Sub SetDefaults()
            MyBase.SetDefaults()
            Me.SetFieldsReadonly()
        End Sub

        Public Overrides Sub Validate()
            MyBase.Validate()
        End Sub
#End Region

#Region "object property"
        Public Overrides Property LimitAssociatesFlag As Boolean
            Get
                Return MyBase.LimitAssociatesFlag
            End Get
            Set(value As Boolean)
                ' Setting the same value does nothing, so the field lock and the default count are
                ' left untouched.
                If Not MyBase.LimitAssociatesFlag = value Then
                    MyBase.LimitAssociatesFlag = value
                    If value = False Then
                        ' Turning the limit off resets the default count to 0 before the field is
                        ' locked again.
                        DefaultAssociatesAllowed = 0
                    End If
                    Me.SetFieldsReadonly()
                End If

            End Set
        End Property

        Public Overrides Property ScheduleApproachCode As ICode
            Get
                Return MyBase.ScheduleApproachCode
            End Get
            Set(value As ICode)
                ' The Details collection is counted on each set, and any detail row blocks the
                ' change.
                Dim detailCount As Integer = CType(Me.Details, IBusinessObjectCollection).Count

                If detailCount = 0 Then
                    MyBase.ScheduleApproachCode = value
                End If
                ' The issue is asserted with detailCount > 0, so a refused set raises it, while a
                ' set on an empty schedule passes a False condition.
                CannotChangeScheduleApproachIssue.Assert(detailCount > 0, Me)
            End Set
        End Property
#End Region

#Region "private method"
        Private Sub SetFieldsReadonly()
            Me.ReadOnly(NameOf(Me.DefaultAssociatesAllowed)) = Not Me.LimitAssociatesFlag
        End Sub
#End Region

    End Class

End Namespace
