Imports CALNENIX.API.SalesForceAutomationInfo
Namespace SalesForceAutomationInfo
    ''' <summary>
    ''' A hierarchy link from a sales territory to its parent, with a date range check.
    ''' </summary>
    <Serializable()>
    Public Class SalesForceAutomationSalesTerritoryHierarchy
        Inherits CALNENIX.API.Generated.SalesForceAutomationInfo.SalesForceAutomationSalesTerritoryHierarchy

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New()
            MyBase.New()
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

        ''' <summary>
        ''' BuildRow Method. Set appropriate properties based on parent sales territory.
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub BuildRow()
            MyBase.BuildRow()

            If Not Me.ParentObject Is Nothing AndAlso TypeOf Me.ParentObject Is ISalesForceAutomationSalesTerritory Then
                Dim businessObject As ISalesForceAutomationSalesTerritory
                businessObject = CType(Me.ParentObject, ISalesForceAutomationSalesTerritory)
                Me.OrganizationId = businessObject.OrganizationId
                Me.OrganizationUnitId = businessObject.OrganizationUnitId
                Me.SalesTerritory = businessObject.SalesTerritory
                ' The related territory is the current parent, with the parent's group code and
                ' level; a territory without a parent leaves them unset.
                Me.RelatedSalesTerritory = businessObject.CurrentParentSalesTerritory
                If businessObject.ParentSalesTerritoryInfo IsNot Nothing Then
                    Me.RelatedSalesTerritoryGroupCode = businessObject.ParentSalesTerritoryInfo.SalesTerritoryGroupCode
                    Me.RelatedSalesTerritoryGroupLevelNumber = businessObject.ParentSalesTerritoryInfo.SalesTerritoryGroupLevelNumber
                End If
                ' New links begin on the server date, so a link built today is in effect from
                ' today.
                Me.BeginDate = App.ServerDateTime.Date
                businessObject = Nothing
            End If

        End Sub

        ''' <summary>
        ''' Validate the dates of this sales territory hierarchy to check whether the is begin date is
        ''' less than the end date.
        ''' </summary>
        ''' <remarks></remarks>
        Public Overrides Sub Validate()
            ' Test the begin and end date.
            BeginAndEndDateIssue.Assert(False, Me)

            ' Date.MinValue means no end date. An end date equal to the begin date passes, while
            ' an earlier end date raises the issue.
            If Me.EndDate > Date.MinValue AndAlso Me.EndDate < Me.BeginDate Then
                BeginAndEndDateIssue.Assert(True, Me)
            End If

            MyBase.Validate()

        End Sub

    End Class
End Namespace
