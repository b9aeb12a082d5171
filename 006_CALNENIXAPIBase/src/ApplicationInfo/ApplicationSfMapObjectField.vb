' Keeps the field-mapping rows of a Salesforce mapping object in display order and checks each
' mapping before it is saved. Ordering works as for the default-value rows: only rows in the
' container with the same ApplicationSfMapObjectId count, new rows go after the current maximum,
' and moves swap with the nearest neighbour through SetNewSortOrder. Validate checks the Personify
' field and the Salesforce field against the meta-view column list, each against its own object
' name from the parent ApplicationSfMapObject. It also checks the multi-select separators and the
' code lookup. The FieldIsCode setter keeps ApplicationSfLookupMasterId consistent with that last
' check.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports Milerel.DataServices.Common
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Generated
Imports System.Text

Namespace ApplicationInfo
  <Serializable()> Public Class ApplicationSfMapObjectField
    Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationSfMapObjectField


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
    ''' Swaps with the row at the next higher order among rows of the same mapping object. A row
    ''' already at the maximum does not move.
    ''' </summary>
    Public Overloads Overrides Sub MoveSortOrderDown()
      Dim newSortOrder As Integer

      If Me.DisplayOrder <> GetMaxSortOrder() Then
        ' Gaps are skipped. For example, with orders 2, 4 and 9, moving the row at 4 down targets
        ' 9, and moving it up targets 2.
        newSortOrder = (From es In Container.Cast(Of IApplicationSfMapObjectField)() Where es.DisplayOrder > DisplayOrder AndAlso es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Min()
        Me.SetNewSortOrder(newSortOrder)
      End If
    End Sub

    Public Overloads Overrides Sub MoveSortOrderUp()
      Dim newSortOrder As Integer

      If Me.DisplayOrder <> GetMinSortOrder() Then
        newSortOrder = (From es In Container.Cast(Of IApplicationSfMapObjectField)() Where es.DisplayOrder < DisplayOrder AndAlso es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Max()
        Me.SetNewSortOrder(newSortOrder)
      End If
    End Sub

    ''' <summary>
    ''' A lone object in the container gets order 1. Otherwise the order is one past the maximum for
    ''' the same mapping object, so 1 and 3 give 4.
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


      ' The first lookup checks PersonifyFieldName under application PERSONIFY and the parent's
      ' Personify object name.
      Dim objList As IApplicationSfMapMetaViewColumns = DirectCast(GetCollectionReadOnly(NamespaceEnum.ApplicationInfo, "ApplicationSfMapMetaViewColumns"), IApplicationSfMapMetaViewColumns)
      objList.Filter.Add("Application", "PERSONIFY")
      objList.Filter.Add("ModelName", CType(ParentObject, ApplicationSfMapObject).PersonifyObjectName)
      objList.Filter.Add("ColumnName", PersonifyFieldName)
      objList.Fill()
      ' The issue is raised only when the name is non-empty and the match count is not exactly
      ' one. An empty field name always clears the issue.
      If objList.Count <> 1 AndAlso Not String.IsNullOrEmpty(PersonifyFieldName) Then
        Dim sb As New StringBuilder
        sb.Append(PersonifyFieldName & " is not a valid entry in the APP_SF_MAP_META_VIEW_COLUMN table. Either choose a different field or refresh the schema of " & CType(ParentObject, ApplicationSfMapObject).PersonifyObjectName & " from the APP014 screen.")
        PersonifyFieldsNotInMetaViewTableIssue.Assert(True, Me, sb.ToString)
      Else
        PersonifyFieldsNotInMetaViewTableIssue.Assert(False, Me, "")
      End If

      ' The collection is fetched again for the Salesforce check, which has its own three filters
      ' and its own issue.
      objList = DirectCast(GetCollectionReadOnly(NamespaceEnum.ApplicationInfo, "ApplicationSfMapMetaViewColumns"), IApplicationSfMapMetaViewColumns)
      objList.Filter.Add("Application", "SF")
      objList.Filter.Add("ModelName", CType(ParentObject, ApplicationSfMapObject).SalesforceObjectName)
      objList.Filter.Add("ColumnName", SalesforceFieldName)
      objList.Fill()
      If objList.Count <> 1 AndAlso Not String.IsNullOrEmpty(SalesforceFieldName) Then
        Dim sb As New StringBuilder
        sb.Append(SalesforceFieldName & " is not a valid entry in the APP_SF_MAP_META_VIEW_COLUMN table. Either choose a different field or refresh the schema of " & CType(ParentObject, ApplicationSfMapObject).SalesforceObjectName & " from the APP014 screen.")
        SalesforceFieldsNotInMetaViewTableIssue.Assert(True, Me, sb.ToString)
      Else
        SalesforceFieldsNotInMetaViewTableIssue.Assert(False, Me, "")
      End If

      ' A multi-select field needs both the P360 and the SFDC separation operators. Missing either
      ' one raises the issue.
      SalesForceDelimeterSeparatorMissingIssue.Assert(MultiSelectFlag AndAlso (String.IsNullOrEmpty(P360SeparationOperator) OrElse String.IsNullOrEmpty(SFDCSeparationOperator)), Me)

      ' A code field needs a lookup master. The id value 0 is treated as not set.
      SalesForceCodeDescrMissingIssue.Assert(FieldIsCode AndAlso ApplicationSfLookupMasterId = 0, Me)

    End Sub

    Private Function GetMaxSortOrder() As Integer
      Dim max As Integer

      If Not Container Is Nothing AndAlso Container.Count >= 1 Then
        max = (From es In Container.Cast(Of IApplicationSfMapObjectField)() Where es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Max()
      Else
        max = 0
      End If

      Return max
    End Function

    Private Function GetMinSortOrder() As Integer
      If Container IsNot Nothing AndAlso Container.Count >= 1 Then
        Return (From es In Container.Cast(Of IApplicationSfMapObjectField)() Where es.ApplicationSfMapObjectId = ApplicationSfMapObjectId Select es.DisplayOrder).Min()
      Else
        ' This gives 0 when there is no container.
        Return Nothing
      End If
    End Function

    ''' <summary>
    ''' Finds the row that the container returns for the target DisplayOrder and exchanges orders
    ''' with it. Without a match both rows keep their orders.
    ''' </summary>
    Private Sub SetNewSortOrder(ByVal newSortOrder As Integer)
      Dim objectList As IApplicationSfMapObjectFields = DirectCast(Container, IApplicationSfMapObjectFields)
      Dim objectToUpdate As IApplicationSfMapObjectField = objectList.FindObject("DisplayOrder", newSortOrder)

      If objectToUpdate IsNot Nothing Then
        objectToUpdate.DisplayOrder = DisplayOrder
        DisplayOrder = newSortOrder
      End If
    End Sub

    ''' <summary>
    ''' Setting the flag to False resets ApplicationSfLookupMasterId to 0 and makes it read-only, so
    ''' a non-code field cannot keep a stale lookup. Setting it to True makes the lookup editable
    ''' again, and Validate then requires a non-zero id.
    ''' </summary>
    Public Overrides Property FieldIsCode() As Boolean
      Get
        Return MyBase.FieldIsCode
      End Get
      Set(value As Boolean)
        MyBase.FieldIsCode = value
        If Not Me.FieldIsCode Then

          ApplicationSfLookupMasterId = 0
        End If

        Me.[ReadOnly](NameOf(ApplicationSfLookupMasterId)) = Not (FieldIsCode)
      End Set
    End Property

  End Class
End Namespace
