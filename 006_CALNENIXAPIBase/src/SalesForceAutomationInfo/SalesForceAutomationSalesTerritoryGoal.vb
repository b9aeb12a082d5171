Imports CALNENIX.API.SalesForceAutomationInfo
Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' A sales territory goal, keyed under its territory, whose only rule is the date range check.
    ''' </summary>
    <Serializable()> _
    Public Class SalesForceAutomationSalesTerritoryGoal
        Inherits CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryGoal

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub

        Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
        End Sub

        ''' <summary>
        ''' BuildRow Method. Set organization ID, Organization Unit ID, and Sales Territory to the
        ''' values of the parent class.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            ' Copies the organization, unit and territory key from the owning territory so the
            ' goal row is keyed under it. These stay unset when there is no territory parent.
            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ISalesForceAutomationSalesTerritory Then
                Dim businessObject As ISalesForceAutomationSalesTerritory
                businessObject = CType(Me.ParentObject, ISalesForceAutomationSalesTerritory)
                Me.OrganizationId = businessObject.OrganizationId
                Me.OrganizationUnitId = businessObject.OrganizationUnitId
                Me.SalesTerritory = businessObject.SalesTerritory
                businessObject = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Validate the dates of this sales territory goal to check whether the is begin date is
        ''' less than the end date.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            ' Test the begin and end date.
            BeginAndEndDateIssue.Assert(False, Me)

            ' Date.MinValue means no end date. Begin and end on the same day passes, while an end
            ' one day before the begin raises the issue.
            If Me.EndDate > Date.MinValue AndAlso Me.EndDate < Me.BeginDate Then
                BeginAndEndDateIssue.Assert(True, Me)
            End If

            MyBase.Validate()

        End Sub

    End Class
End Namespace
