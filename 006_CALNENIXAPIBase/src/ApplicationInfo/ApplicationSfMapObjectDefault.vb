' Keeps the default-value rows of a Salesforce mapping object in display order and checks that
' each row names a real column. The sort helpers only consider rows in the container that share
' this row's ApplicationSfMapObjectId. BuildRow gives a new row the next free position. The two
' Move methods find the nearest neighbouring position and swap with it through SetNewSortOrder.
' Validate looks up the field in the meta-view column list and raises or clears the matching
' issues.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports System.Text

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationSfMapObjectDefault
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapObjectDefault


    Public Sub New()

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


    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Moves this row one step toward the end by swapping with the row at the next higher
    ''' DisplayOrder. A row that already holds the highest order is left unchanged.
    ''' </summary>
    Public Overloads Overrides Sub MoveSortOrderDown()
      Dim newSortOrder As Integer

      If Me.DisplayOrder <> GetMaxSortOrder() Then
        ' Takes the smallest order above this row's order, so gaps are skipped. For example, with
        ' orders 1, 3 and 7 under the same object, a row at 3 targets 7.
        newSortOrder = (From es In Container.Cast(Of IApplicationSfMapObjectDefault)() Where es.DisplayOrder > DisplayOrder AndAlso es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Min()
        Me.SetNewSortOrder(newSortOrder)
      End If
    End Sub

    Public Overloads Overrides Sub MoveSortOrderUp()
      Dim newSortOrder As Integer

      ' GetMinSortOrder returns 0 when there is no container, so a row at 0 would not move then.
      If Me.DisplayOrder <> GetMinSortOrder() Then
        ' Takes the largest order below this row's order. For example, with orders 1, 3 and 7, a
        ' row at 7 targets 3.
        newSortOrder = (From es In Container.Cast(Of IApplicationSfMapObjectDefault)() Where es.DisplayOrder < DisplayOrder AndAlso es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Max()
        Me.SetNewSortOrder(newSortOrder)
      End If
    End Sub

    ''' <summary>
    ''' Assigns the display order after the base row is built. With exactly one object in the
    ''' container the order is 1. Otherwise it is one past the current maximum for the same mapping
    ''' object, so orders 1, 2 and 5 give 6.
    ''' </summary>
    Protected Overrides Sub BuildRow()
      MyBase.BuildRow()
      If Container IsNot Nothing AndAlso Container.Count = 1 Then
        DisplayOrder = 1
      Else
        DisplayOrder = GetMaxSortOrder() + 1
      End If
    End Sub

    Public Overrides Sub Validate()
      MyBase.Validate()
      ' Filters the meta-view columns by application code and column name. The model name comes
      ' from the parent ApplicationSfMapObject, and it is only added as a filter for the PERSONIFY
      ' and SF codes.
      Dim objList As IApplicationSfMapMetaViewColumns = DirectCast(GetCollectionReadOnly(NamespaceEnum.ApplicationInfo, "ApplicationSfMapMetaViewColumns"), IApplicationSfMapMetaViewColumns)
      objList.Filter.Add("Application", ObjectLocationTypeCodeString)

      If ObjectLocationTypeCodeString = "PERSONIFY" Then
        objList.Filter.Add("ModelName", CType(ParentObject, ApplicationSfMapObject).PersonifyObjectName)
      ElseIf ObjectLocationTypeCodeString = "SF" Then
        objList.Filter.Add("ModelName", CType(ParentObject, ApplicationSfMapObject).SalesforceObjectName)
      End If

      objList.Filter.Add("ColumnName", Me.ObjectFieldName)

      objList.Fill()

      ' The issue is raised only when the field name is non-empty and the lookup does not return
      ' exactly one column, so both zero and duplicate matches fail. The else branch clears the
      ' issue after an earlier failure.
      If objList.Count <> 1 AndAlso Not String.IsNullOrEmpty(ObjectFieldName) Then
        Dim sb As New StringBuilder
        sb.Append(Me.ObjectFieldName & " is not a valid entry in the APP_SF_MAP_META_VIEW_COLUMN table. Either choose a different field or refresh the schema of ")
        If ObjectLocationTypeCodeString = "PERSONIFY" Then
          sb.Append(CType(ParentObject, ApplicationSfMapObject).PersonifyObjectName)
        ElseIf ObjectLocationTypeCodeString = "SF" Then
          sb.Append(CType(ParentObject, ApplicationSfMapObject).SalesforceObjectName)
        End If
        sb.Append(" from the APP014 screen.")
        SalesforceFieldsNotInMetaViewTableIssue.Assert(True, Me, sb.ToString)
      Else
        SalesforceFieldsNotInMetaViewTableIssue.Assert(False, Me, "")
      End If

      ' A row whose field type is DEFAULT_VALUE must carry a non-empty ObjectFieldValue.
      Me.ValidationIssues.Assert(ObjectFieldTypeCodeString = "DEFAULT_VALUE" AndAlso String.IsNullOrEmpty(ObjectFieldValue), New BusinessObjectPropertyMissingIssue(Me, "ObjectFieldValue"))
    End Sub

    ''' <summary>
    ''' Returns the highest DisplayOrder among rows with the same ApplicationSfMapObjectId, or 0
    ''' when there is no container or it is empty.
    ''' </summary>
    Private Function GetMaxSortOrder() As Integer
      Dim max As Integer

      If Not Container Is Nothing AndAlso Container.Count >= 1 Then
        max = (From es In Container.Cast(Of IApplicationSfMapObjectDefault)() Where es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Max()
      Else
        max = 0
      End If

      Return max
    End Function

    Private Function GetMinSortOrder() As Integer
      If Container IsNot Nothing AndAlso Container.Count >= 1 Then
        Return (From es In Container.Cast(Of IApplicationSfMapObjectDefault)() Where es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Min()
      Else
        ' Nothing converts to 0 for an Integer return.
        Return Nothing
      End If
    End Function

    ''' <summary>
    ''' Swaps positions with the row that the container returns for the target DisplayOrder. This
    ''' row takes the target value and that row takes this row's old value. If no row is found,
    ''' nothing changes.
    ''' </summary>
    Private Sub SetNewSortOrder(ByVal newSortOrder As Integer)
      Dim objectList As IApplicationSfMapObjectDefaults = DirectCast(Container, IApplicationSfMapObjectDefaults)
      Dim objectToUpdate As IApplicationSfMapObjectDefault = objectList.FindObject("DisplayOrder", newSortOrder)

      If objectToUpdate IsNot Nothing Then
        objectToUpdate.DisplayOrder = DisplayOrder
        DisplayOrder = newSortOrder
      End If
    End Sub

  End Class
End Namespace
