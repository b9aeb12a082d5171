' Builds permission grids for one organization member. One grid lists the applications of a given
' type with the user's permission flags; the other lists every access point with whether the user
' holds it. The assigned-permission rows and the full application list are queried once and kept
' in fields, and each type's finished grid is then built once and cached in a hashtable. Access
' points go through fill, fill and merge: first all access points, then the user's assigned codes,
' then a pass that adds Active and Permission columns. ForceFill on either public method clears
' both caches, so the next call of each re-queries.
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo

#Region "Persona Security Organization Member"
  <Serializable()> _
  Public Class PersonaSecurityOrganizationMember
    Inherits Generated.PersonaSecurityInfo.PersonaSecurityOrganizationMember
    'e-12480

    Private _AppTypeApplications As System.Collections.Hashtable
    Private _AllAssignedApplications As System.Data.DataTable = Nothing
    Private _AllApplications As System.Data.DataTable = Nothing
    ''' <summary>
    ''' Both access-point tables come back ordered by code, which the merge in
    ''' CreateAccessPointTable depends on; the second becomes the returned table once reshaped.
    ''' </summary>
    Private _AllAssignedAccessPoints As System.Data.DataTable = Nothing
    Private _AllAccessPoints As System.Data.DataTable = Nothing
    'e-29242

#Region "Constructors"
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    Public Sub New(ByVal Container As Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As Core.ISchema)
      MyBase.New(Schema)
    End Sub
#End Region

#Region "Methods"
    ''' <summary>
    ''' Repeat calls with the same key return the same DataTable object, so edits a caller makes to
    ''' it persist until ForceFill clears the cache.
    ''' </summary>
    Public Overrides Function GetAssignedApplications(ByVal ApplicationType As String, Optional ByVal ForceFill As Boolean = False) As System.Data.DataTable
      ' ForceFill also drops the access-point cache, so GetAssignedAccessPoints re-queries on its
      ' next call too.
      If ForceFill Then
        _AppTypeApplications = Nothing
        _AllAccessPoints = Nothing
      End If
      If _AppTypeApplications Is Nothing Then
        _AppTypeApplications = New System.Collections.Hashtable()
        _AllAssignedApplications = GetAllAssignedApplications()
        _AllApplications = GetAllApplications()

      End If

      If _AppTypeApplications.Contains(ApplicationType) Then
        Return CType(_AppTypeApplications(ApplicationType), DataTable)
      End If

      ' Columns are five shared ones plus type flags matched case-insensitively, e.g. "Screen"
      ' gives nine (adds Insert, Update, Delete, Customize), "WebPage" eight, "BatchProcess" six,
      ' any other type five; SetDefaultValues writes the same type columns, so both sets of checks
      ' must stay in step.
      Dim dt As New System.Data.DataTable()
      With dt
        .Columns.Add("Application", GetType(String))
        .Columns.Add("Description", GetType(String))
        .Columns.Add("Active", GetType(Boolean))
        .Columns.Add("Assigned", GetType(Boolean))
        .Columns.Add("View", GetType(Boolean))

        If StringsEqual(ApplicationType.ToLower(), "batchprocess") Then
          .Columns.Add("Run", GetType(Boolean))
        End If

        If StringsEqual(ApplicationType.ToLower(), "screen") Then
          .Columns.Add("Insert", GetType(Boolean))
          .Columns.Add("Update", GetType(Boolean))
          .Columns.Add("Delete", GetType(Boolean))
          .Columns.Add("Customize", GetType(Boolean))
        End If
        If StringsEqual(ApplicationType.ToLower(), "webpage") Then
          .Columns.Add("Insert", GetType(Boolean))
          .Columns.Add("Update", GetType(Boolean))
          .Columns.Add("Delete", GetType(Boolean))
        End If
      End With

      ' If the assigned-permissions query returned nothing, dt is cached with columns but no rows.
      CreateGroupedTable(dt, ApplicationType)

      _AppTypeApplications(ApplicationType) = dt
      Return CType(_AppTypeApplications(ApplicationType), DataTable)
    End Function

    ''' <summary>
    ''' Returns the same table object until ForceFill; if the all-access-points query returns
    ''' nothing, Nothing is returned and the queries run again on the next call.
    ''' </summary>
    Public Overrides Function GetAssignedAccessPoints(Optional ByVal ForceFill As Boolean = False) As System.Data.DataTable
      'e-29242
      If ForceFill Then
        _AllAccessPoints = Nothing
        _AppTypeApplications = Nothing
      End If
      ' Order matters: the merge reads both freshly filled tables, and it adds columns that a
      ' second run on the same table would try to add again.
      If _AllAccessPoints Is Nothing Then
        FillAllAccessPoints()
        FillAssignedAccessPoints()
        CreateAccessPointTable()
      End If

      Return _AllAccessPoints

    End Function
#End Region

#Region "Properties"
    ''' <summary>
    ''' Provides easy access to the organization information
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property OrganizationInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganization
      Get
        Return CachedApplicationData.ApplicationDataCache.ApplicationOrganization(Me.OrganizationId)
      End Get
    End Property

    ''' <summary>
    ''' Provides easy access to the organization unit information
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides ReadOnly Property OrganizationUnitInfo() As CALNENIX.API.ApplicationInfo.IApplicationOrganizationUnit
      Get
        Return CachedApplicationData.ApplicationDataCache.ApplicationOrganizationUnit(Me.OrganizationId, Me.OrganizationUnitId)
      End Get
    End Property
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Adds one row per application of the given type, in APPLICATION order, and sets on the flags
    ''' the user is assigned; it does nothing when the assigned table or oDt is Nothing.
    ''' </summary>
    Private Sub CreateGroupedTable(ByVal oDt As DataTable, ByVal ApplicationType As String)
      Dim i As Integer
      Dim j As Integer
      Dim oDataRow As DataRow
      Dim oAppDataRow As DataRow
      Dim oDataView As DataView
      Dim oAppDataView As DataView

      Dim PreviousApplication As String
      Dim currentApplication As String
      Dim currentPermission As String

      Dim oRow As DataRow
      Dim oRowView As DataRowView

      If Not _AllAssignedApplications Is Nothing Then
        If oDt Is Nothing Then Return

        oAppDataView = New DataView(_AllAssignedApplications, String.Format("APPLICATION_TYPE_CODE='{0}'", ApplicationType), "APPLICATION", DataViewRowState.CurrentRows)
        oDataView = New DataView(_AllApplications, String.Format("APPLICATION_TYPE_CODE='{0}'", ApplicationType), "APPLICATION", DataViewRowState.CurrentRows)

        oDt.Rows.Clear()

        PreviousApplication = ""
        currentApplication = ""
        i = 0
        For j = 0 To oDataView.Count - 1

          oDataRow = oDataView(j).Row

          oAppDataRow = oDt.NewRow()
          oAppDataRow("Application") = oDataRow("APPLICATION").ToString()
          oAppDataRow("Description") = oDataRow("APPLICATION_DESCR").ToString()
          oAppDataRow("Active") = StringsEqual(oDataRow("ACTIVE_FLAG").ToString().ToLower(), "y")
          ' Starting values follow OVERRIDE_SECURITY_FLAG: 'y' in any case makes View, Assigned
          ' and every type flag start True, otherwise False.
          SetDefaultValues(oAppDataRow, ApplicationType, StringsEqual(oDataRow("OVERRIDE_SECURITY_FLAG").ToString().ToLower(), "y"))

          'Loop to get all permissions information on the current application
          For Each oRowView In oAppDataView
            oRow = oRowView.Row
            ' The whole assigned view is scanned for every application, so work grows with
            ' applications times assigned rows.
            If StringsEqual(oRow("APPLICATION").ToString(), oDataRow("APPLICATION").ToString(), True) Then
              currentApplication = oDataRow("APPLICATION").ToString()
              currentPermission = oRowView("PERMISSION_CODE").ToString()
              ' A permission code with no matching column is ignored; e.g. a screen application
              ' assigned View and Update ends with View, Update and Assigned True and the other
              ' flags at their defaults.
              If oDt.Columns.Contains(currentPermission) Then 'Permission column found so set permission
                oAppDataRow(currentPermission) = True
                'e-21811 Set Assigned to True if any permission is set to True
                oAppDataRow("Assigned") = True
              End If
            End If
          Next

          oDt.Rows.Add(oAppDataRow)

        Next
      End If
    End Sub

    ''' <summary>
    ''' Writing a column that doesn't exist throws, so ApplicationType must be the same value used
    ''' to build the row's table.
    ''' </summary>
    Private Sub SetDefaultValues(ByVal oDr As DataRow, ByVal ApplicationType As String, ByVal boolValue As Boolean)
      oDr("View") = boolValue
      'e-21811 Set Assigned to same boolean value
      oDr("Assigned") = boolValue

      If StringsEqual(ApplicationType.ToLower(), "batchprocess") Then
        oDr("Run") = boolValue
      End If

      If StringsEqual(ApplicationType.ToLower(), "screen") Then
        oDr("Insert") = boolValue
        oDr("Update") = boolValue
        oDr("Delete") = boolValue
        oDr("Customize") = boolValue
      End If

      If StringsEqual(ApplicationType.ToLower(), "webpage") Then
        oDr("Insert") = boolValue
        oDr("Update") = boolValue
        oDr("Delete") = boolValue
      End If

    End Sub

    ''' <summary>
    ''' Reads the user's permission rows for this member's organization, unit and user; returns the
    ''' first result table, or Nothing when no dataset or table comes back.
    ''' </summary>
    Private Function GetAllAssignedApplications() As DataTable
      Dim oDataSet As System.Data.DataSet = Nothing
      Dim dt As DataTable = Nothing
      Dim r As New CALNENIX.DataAccess.SelectRequest()
      Try
        With r
          .AddTable("PSM_ASSIGNED_USER_APPLICATION_VW")
          .AddColumn("APPLICATION_TYPE_CODE")
          .AddColumn("APPLICATION")
          .AddColumn("PERMISSION_CODE")
          .AddCondition(String.Format("ORG_ID={0}", QuoteString(Me.OrganizationId)))
          .AddCondition(String.Format("ORG_UNIT_ID={0}", QuoteString(Me.OrganizationUnitId)))
          .AddCondition(String.Format("USER_ID={0}", QuoteString(Me.UserId)))
        End With
        oDataSet = ReturnDataTableQuery(r)
        If oDataSet Is Nothing OrElse oDataSet.Tables.Count = 0 Then
          dt = Nothing
        Else
          dt = oDataSet.Tables(0)
        End If
      Finally
        r = Nothing
      End Try


      Return dt

    End Function

    ''' <summary>
    ''' Loads every application of every type unfiltered; CreateGroupedTable narrows it per type
    ''' through a DataView.
    ''' </summary>
    Private Function GetAllApplications() As DataTable
      Dim oDataSet As System.Data.DataSet = Nothing
      Dim dt As DataTable = Nothing
      Dim r As New CALNENIX.DataAccess.SelectRequest()
      Try
        With r
          .AddTable("PSM_APPLICATION")
          .AddColumn("APPLICATION_TYPE_CODE")
          .AddColumn("APPLICATION")
          .AddColumn("APPLICATION_DESCR")
          .AddColumn("ACTIVE_FLAG")
          .AddColumn("OVERRIDE_SECURITY_FLAG")
        End With
        oDataSet = ReturnDataTableQuery(r)
        If oDataSet Is Nothing OrElse oDataSet.Tables.Count = 0 Then
          dt = Nothing
        Else
          dt = oDataSet.Tables(0)
        End If
      Finally
        r = Nothing
      End Try


      Return dt

    End Function

    ''' <summary>
    ''' Merges two code-sorted lists: i walks the assigned list and advances only on a match.
    ''' Example: all A, B, C, D with assigned B, D gives Permission False, True, False, True and i
    ''' ends at 2. With no assigned table the access-point table is left as loaded, still holding
    ''' ACTIVE_FLAG and without Active or Permission.
    ''' </summary>
    Private Sub CreateAccessPointTable()
      Dim i As Integer
      Dim oDataRow As DataRow

      If Not _AllAssignedAccessPoints Is Nothing Then
        If _AllAccessPoints Is Nothing Then Return

        i = 0
        _AllAccessPoints.Columns.Add("Active", GetType(Boolean))
        _AllAccessPoints.Columns.Add("Permission", GetType(Boolean))

        For Each oDataRow In _AllAccessPoints.Rows
          oDataRow("Active") = StringsEqual("y", oDataRow("ACTIVE_FLAG").ToString.ToLower)
          ' The bound check ends matching once all assigned codes are used; later rows get False.
          If i < _AllAssignedAccessPoints.Rows.Count AndAlso StringsEqual(oDataRow("ACCESSPOINT_CODE").ToString.ToLower, _AllAssignedAccessPoints.Rows(i).Item("AccessPoint").ToString.ToLower) Then
            oDataRow("Permission") = True
            i += 1
          Else
            oDataRow("Permission") = False
          End If
        Next

        _AllAccessPoints.Columns.Remove("ACTIVE_FLAG")

      End If


    End Sub

    ''' <summary>
    ''' Ordered by AccessPoint so CreateAccessPointTable can match codes in one pass.
    ''' </summary>
    Private Sub FillAssignedAccessPoints()
      Dim oDataSet As System.Data.DataSet = Nothing

      Dim r As New CALNENIX.DataAccess.SelectRequest()
      Try
        With r
          .AddTable("PSM_ASSIGNED_USER_ACCESSPOINT_VW")
          .AddColumn("AccessPoint") 'e-19426
          .AddCondition(String.Format("ORG_ID={0}", QuoteString(Me.OrganizationId)))
          .AddCondition(String.Format("ORG_UNIT_ID={0}", QuoteString(Me.OrganizationUnitId)))
          .AddCondition(String.Format("USER_ID={0}", QuoteString(Me.UserId)))
          .AddOrderBy("AccessPoint")
        End With
        oDataSet = ReturnDataTableQuery(r)
        If oDataSet Is Nothing OrElse oDataSet.Tables.Count = 0 Then
          _AllAssignedAccessPoints = Nothing
        Else
          _AllAssignedAccessPoints = oDataSet.Tables(0)
        End If

      Finally
        r = Nothing
      End Try

    End Sub

    Private Sub FillAllAccessPoints()
      Dim oDataSet As System.Data.DataSet = Nothing

      Dim r As New CALNENIX.DataAccess.SelectRequest()
      Try
        With r
          .AddTable("PSM_ACCESSPOINT")
          .AddColumn("ACCESSPOINT_CODE")
          .AddColumn("ACCESSPOINT_DESCR")
          .AddColumn("ACTIVE_FLAG")
          .AddOrderBy("ACCESSPOINT_CODE")
        End With

        oDataSet = ReturnDataTableQuery(r)
        If oDataSet Is Nothing OrElse oDataSet.Tables.Count = 0 Then
          _AllAccessPoints = Nothing
        Else
          _AllAccessPoints = oDataSet.Tables(0)
        End If

      Finally
        r = Nothing
      End Try


    End Sub

    ''' <summary>
    ''' Sends the request through [Global].App.GetData and unpacks the result into a DataSet;
    ''' exceptions from either call reach the caller.
    ''' </summary>
    Private Shared Function ReturnDataTableQuery(ByVal pSelectRequest As CALNENIX.DataAccess.SelectRequest) As DataSet
      Dim oRequestSet As CALNENIX.DataAccess.RequestSet = Nothing
      Dim oResultSet As CALNENIX.Interfaces.IResultSet = Nothing

      ReturnDataTableQuery = Nothing

      Try
        oRequestSet = New CALNENIX.DataAccess.RequestSet

        oResultSet = [Global].App.GetData(pSelectRequest)
        ReturnDataTableQuery = oResultSet.Unpack
      Finally
        If Not oRequestSet Is Nothing Then
          oRequestSet.Clear()
          oRequestSet = Nothing
        End If
      End Try

    End Function

#End Region

  End Class
#End Region

End Namespace
