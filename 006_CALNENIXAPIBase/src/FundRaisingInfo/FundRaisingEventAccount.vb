' Account business object that, when its row is first built, stamps the row with the organization
' and organization unit of the current business context.
Option Strict On
Option Explicit On

Imports System.Runtime.Serialization

Namespace FundRaisingInfo

<Serializable()> _
Public Class FundRaisingEventAccount
    Inherits Generated.FundRaisingInfo.FundRaisingEventAccount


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

    Protected Overrides Sub BuildRow()
        MyBase.BuildRow()

        ' Both Ids come from BusinessContext rather than from the caller, so every account built
        ' here is tied to the current organization and unit.
        Me.OrganizationId = Me.BusinessContext.OrgId
        Me.OrganizationUnitId = Me.BusinessContext.OrgUnitId
    End Sub
End Class

End Namespace
