' Extends the generated membership directory setup object so that its search, result and detail
' lists follow the SQL Server stored procedures it names. Validate calls the Add methods only when
' the object is modified and has no errors so far. Those methods confirm that the procedure
' exists, then read its input parameters from the system catalog or run it with @SCHEMA_ONLY=1,
' and append one entry per parameter or column. SyncDirectorySetup later removes entries the
' procedures no longer report and adds the ones that are new. GetInputParameters is the shared
' reader they all rely on. Validate also checks for duplicate directory codes or titles,
' PublishToWeb adds or removes a web parameter for the directory, and the two flag setters keep
' dependent fields locked or editable.
Imports CALNENIX.Enumerations
Imports CALNENIX.Common.Functions
Imports System.Runtime.Serialization
Imports System.Text

Namespace MembershipInfo

  <Serializable> _
  Public Class MembershipDirSetup
    Inherits CALNENIX.API.Generated.MembershipInfo.MembershipDirSetup

#Region "Constructors"

    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute; it only hands the
    ''' stored state to the generated base class.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
      MyBase.New(Container)
    End Sub

    ''' <summary>
    ''' Builds the object inside its owning collection from an existing data row; all loading is
    ''' left to the base class.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
      MyBase.New(Container, Row)
    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' After the base class has loaded field values, the read-only states are applied again so that
    ''' they match the loaded LimitAccessFlag and AutoSearchFlag rather than whatever was set
    ''' earlier.
    ''' </summary>
    Public Overrides Sub OnFillComplete()
      MyBase.OnFillComplete()
      SetFieldsReadonly()
      ' Sets Using Auto Search Limit and Optional Search Flag
      '-------------------------------------------------------------------------
      SetIncludeSearchOptions()
    End Sub

    ''' <summary>
    ''' Applies the same read-only rules to a newly defaulted object, so a new record starts with
    ''' its access-limit and search-option fields locked or editable to match the default flag
    ''' values.
    ''' </summary>
    Public Overrides Sub SetDefaults()
      MyBase.SetDefaults()
      SetFieldsReadonly()
      ' Sets Using Auto Search Limit and Optional Search Flag
      '-------------------------------------------------------------------------
      SetIncludeSearchOptions()
    End Sub
    Private Class TableParameter
      Public TableName As String
      Public ParameterName As String
      Public Sub New(ByVal otableName As String, ByVal oparamName As String)
        TableName = otableName
        ParameterName = oparamName
      End Sub
    End Class
    ''' <summary>
    ''' Wraps a name as a bracket-delimited T-SQL identifier and doubles any closing bracket, so
    ''' "a]b" becomes "[a]]b]". A null or empty name is returned unchanged.
    ''' </summary>
    Private Shared Function QuoteProcedureName(ByVal name As String) As String
      If String.IsNullOrEmpty(name) Then
        Return name
      End If
      Return "[" & name.Replace("]", "]]") & "]"
    End Function
    Private Function GetInputParameters(ByVal strSQL As String) As List(Of TableParameter)
      'runs the given query and returns the table and parameter names of the search/results/relationship/detail sections
      Dim paramlist As List(Of TableParameter) = New List(Of TableParameter)

      Dim oRsSearch As CALNENIX.Interfaces.IResultSet
      Dim dsSearchOutput As DataSet
      oRsSearch = App.GetData(New DataAccess.SimpleRequest("SearchInput", strSQL))
      dsSearchOutput = oRsSearch.Unpack
      If Not (dsSearchOutput Is Nothing) AndAlso dsSearchOutput.Tables.Count = 1 AndAlso dsSearchOutput.Tables(0).Rows.Count > 0 Then
        paramlist.AddRange(From oRow As DataRow In dsSearchOutput.Tables(0).Rows Select New TableParameter(CStr(oRow(0)), CStr(oRow(1))))
      Else
        Return paramlist
      End If
      Return paramlist
    End Function
    ''' <summary>
    ''' Brings each non-null list into line with its procedure in two passes. The first pass walks
    ''' the stored entries and drops any that the procedure no longer reports. The second pass walks
    ''' the procedure's names and adds any that are not stored yet. Matching is done on names only,
    ''' so surviving entries keep their other settings.
    ''' </summary>
    Public Overrides Sub SyncDirectorySetup()
      Dim DirSectionParamList As List(Of TableParameter) ''used to store params from stored procedure and then syncs each list of parameters for search/results/relationship/detail
      Dim sql As StringBuilder = New StringBuilder()
      If Not SearchParameterList Is Nothing Then 'search/results/relationship section of directory
        sql.Clear()
        ' Lists the search procedure's input parameters, leaving out output parameters and
        ' @SCHEMA_ONLY. The same text is used in AddDefaultSearchandResultParameters, so both
        ' methods see the same parameter set.
        sql.Append(" SELECT 'SEARCH_INPUT',PP.NAME AS PARAM_NAME ")
        sql.Append(" FROM SYS.PROCEDURES SP INNER JOIN SYS.PARAMETERS PP ON SP.OBJECT_ID = PP.OBJECT_ID ")
        sql.Append(" WHERE PP.IS_OUTPUT = 0 AND PP.NAME <> " + "'@SCHEMA_ONLY' AND SP.NAME = ")
        sql.Append(QuoteString(Me.SearchSpName))
        DirSectionParamList = GetInputParameters(sql.ToString)

        Dim i As Int32
        ' Triming to be in Line with Directory
        For i = Me.SearchParameterList.Count - 1 To 0 Step -1
          Dim oPList As List(Of TableParameter)
          oPList = (From param As TableParameter In DirSectionParamList Where param.ParameterName = Me.SearchParameterList(i).ParameterName).ToList
          If oPList.Count = 0 Then
            Me.SearchParameterList.RemoveAt(i)
          End If
        Next
        ' Adding to be in Line with Directory Section 
        For i = 0 To DirSectionParamList.Count - 1
          Dim oPList As List(Of CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch)
          oPList = (From param As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch In Me.SearchParameterList Where param.ParameterName = DirSectionParamList(i).ParameterName).ToList
          If oPList.Count = 0 Then
            Dim oPhone As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch
            ' Entries added here get only a ParameterName; unlike
            ' AddDefaultSearchandResultParameters, no SortOrder is assigned.
            oPhone = Me.SearchParameterList.AddNew
            oPhone.ParameterName = DirSectionParamList(i).ParameterName
          End If
        Next
      End If

      If Not ResultParameterList Is Nothing Then  'result only section used in select list
        sql.Clear()
        ' Runs the search procedure with @SCHEMA_ONLY=1. Column 1 of each returned row is treated
        ' as a result column name and compared with ColumnName.
        sql.Append(" exec  ")
        sql.Append(QuoteProcedureName(SearchSpName))
        sql.Append(" @SCHEMA_ONLY=1 ")
        DirSectionParamList = GetInputParameters(sql.ToString)

        Dim i As Int32
        ' Triming to be in Line with Directory
        For i = Me.ResultParameterList.Count - 1 To 0 Step -1
          Dim oPList As List(Of TableParameter)
          oPList = (From param As TableParameter In DirSectionParamList Where param.ParameterName = Me.ResultParameterList(i).ColumnName).ToList
          If oPList.Count = 0 Then
            Me.ResultParameterList.RemoveAt(i)
          End If
        Next
        ' Adding to be in Line with Directory Section 
        For i = 0 To DirSectionParamList.Count - 1
          Dim oPList As List(Of CALNENIX.API.MembershipInfo.IMembershipDirSetupResult)
          oPList = (From param As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult In Me.ResultParameterList Where param.ColumnName = DirSectionParamList(i).ParameterName).ToList
          If oPList.Count = 0 Then
            Dim oPhone As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult
            oPhone = Me.ResultParameterList.AddNew
            oPhone.ColumnName = DirSectionParamList(i).ParameterName
          End If
        Next
      End If

      If Not DetailSectionParameterList Is Nothing Then
        sql.Clear()
        sql.Append(" exec  ")
        ' The detail procedure's @SCHEMA_ONLY run returns one row per column, giving the table
        ' name in column 0 and the column name in column 1. This lets the detail sections be
        ' matched by table and their details by column.
        sql.Append(QuoteProcedureName(DetailSpName))
        sql.Append(" @SCHEMA_ONLY=1 ")
        DirSectionParamList = GetInputParameters(sql.ToString)

        Dim i, j As Int32
        ' Triming to be in Line with Directory
        For i = Me.DetailSectionParameterList.Count - 1 To 0 Step -1
          Dim oPList As List(Of TableParameter)
          ' Sections are kept or dropped by comparing TableName with the returned table names,
          ' as new sections are matched on TableName further down.
          oPList = (From param As TableParameter In DirSectionParamList Where param.TableName = Me.DetailSectionParameterList(i).TableName).ToList
          If oPList.Count = 0 Then
            ' A section's detail list is emptied before the section itself is removed from the
            ' collection.
            Me.DetailSectionParameterList(i).SectionDetailParameterList.RemoveAll()
            Me.DetailSectionParameterList.RemoveAt(i)
          Else
            ' Triming DetailSection Details to be in Line with Directory
            For j = Me.DetailSectionParameterList(i).SectionDetailParameterList.Count - 1 To 0 Step -1
              Dim oPhoneList As List(Of TableParameter)
              ' Detail entries are kept only when both the section's table and the column name
              ' appear in the same returned row.
              oPhoneList = (From param As TableParameter In DirSectionParamList Where param.TableName = Me.DetailSectionParameterList(i).TableName AndAlso param.ParameterName = Me.DetailSectionParameterList(i).SectionDetailParameterList(j).ColumnName).ToList

              If oPhoneList.Count = 0 Then
                Me.DetailSectionParameterList(i).SectionDetailParameterList.RemoveAt(j)
              End If
            Next
          End If
        Next
        '  Detail Sections  
        'Adding new Detail to be in Line with Directory Section Details
        Dim oSecNameGroup As Object = DirSectionParamList.GroupBy(Function(oSection As TableParameter) oSection.TableName, Function(oSection As TableParameter) oSection, Function(TableName, oSecList) New With {TableName, .ColumnList = oSecList}).ToList
        ' i is the position of the current group among all returned tables, counted whether or not
        ' the section is new. j numbers the columns added within a single section.
        i = 0
        j = 1
        For Each oSecGroup As Object In oSecNameGroup
          Dim oPhoneList As List(Of CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection)
          oPhoneList = (From param As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection In Me.DetailSectionParameterList Where param.TableName = oSecGroup.TableName).ToList
          If oPhoneList.Count = 0 Then
            Dim oPhoneSect As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection = Me.DetailSectionParameterList.AddNew
            oPhoneSect.TableName = oSecGroup.TableName
            ' A new section takes its index from its group position. If the tables come back as A,
            ' B and C and only B is new, B gets TableIndex 1 and SortOrder 2.
            oPhoneSect.TableIndex = i
            oPhoneSect.SortOrder = i + 1
            j = 1
            Dim oPDetail As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail
            For Each col As TableParameter In oSecGroup.ColumnList
              oPDetail = oPhoneSect.SectionDetailParameterList.AddNew
              oPDetail.MembershipDirSetupId = Me.MembershipDirSetupId
              oPDetail.ColumnName = col.ParameterName
              oPDetail.SortOrder = j
              j += 1
            Next
          Else
            Dim oPhoneSect As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection
            oPhoneSect = (From param As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection In Me.DetailSectionParameterList Where param.TableName = oSecGroup.TableName).FirstOrDefault
            If Not oPhoneSect Is Nothing Then
              ' j restarts at 1 for each existing section and counts only the columns added in
              ' this pass. The first missing column therefore gets SortOrder 1 whatever the
              ' existing details use.
              j = 1
              Dim oPDetail As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail
              For Each col As TableParameter In oSecGroup.ColumnList
                Dim x = From param As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail In oPhoneSect.SectionDetailParameterList Where param.ColumnName = col.ParameterName
                If x.Count = 0 Then
                  oPDetail = oPhoneSect.SectionDetailParameterList.AddNew
                  oPDetail.MembershipDirSetupId = Me.MembershipDirSetupId
                  oPDetail.ColumnName = col.ParameterName
                  oPDetail.SortOrder = j
                  j += 1
                End If
              Next
            End If
          End If
          i += 1
        Next
      End If
    End Sub
    ''' <summary>
    ''' Appends default entries without clearing the lists first. Every outcome returns True, and
    ''' problems are reported through InvalidSPIssue instead of the return value.
    ''' </summary>
    Public Overrides Function AddDefaultSearchandResultParameters() As Boolean
      Dim strSQL As StringBuilder
      Dim dsSearchDefinition As DataSet
      Dim strDefaultSearchParameters As New List(Of String)

      ' The twelve parameter names that a search procedure must declare. They are compared against
      ' each parameter name after uppercasing it.
      strDefaultSearchParameters.Add("@IP_ORG_ID")
      strDefaultSearchParameters.Add("@IP_ORG_UNIT_ID")
      strDefaultSearchParameters.Add("@IP_IDENTITY_MCID")
      strDefaultSearchParameters.Add("@IP_IDENTITY_SCID")
      strDefaultSearchParameters.Add("@IP_IDENTITY_IP_ADDR")
      strDefaultSearchParameters.Add("@IP_START_INDEX")
      strDefaultSearchParameters.Add("@IP_PAGE_SIZE")
      strDefaultSearchParameters.Add("@IP_LATITUDE")
      strDefaultSearchParameters.Add("@IP_LONGITUDE")
      strDefaultSearchParameters.Add("@IP_SEARCH_DISTANCE")
      strDefaultSearchParameters.Add("@IP_SEARCH_TEXT")
      strDefaultSearchParameters.Add("@IP_MAX_COUNT_TO_FETCH")

      Dim oSearchParam As CALNENIX.API.MembershipInfo.IMembershipDirSetupSearch = Nothing
      Dim oResultSearchParam As CALNENIX.API.MembershipInfo.IMembershipDirSetupResult = Nothing
      'Used to check if all the default parameters are present in the stored procedure
      Dim SearchParamCount As Integer = 0
      If Not Me.SearchParameterList Is Nothing Then
        If Me.SearchSpName.Length > 0 Then
          Dim rs As DataAccess.MilerelResultSet
          strSQL = New StringBuilder
          Dim SQL1 As New StringBuilder
          SQL1.Clear()
          With SQL1
            .Append(" SELECT 1 FROM INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_NAME = ")
            .Append(QuoteString(Me.SearchSpName))
            .Append(" AND ROUTINE_TYPE = 'PROCEDURE' ")
          End With
          rs = CType(App.GetData(New CALNENIX.DataAccess.SimpleRequest("MBR_DIR_SETUP_SEARCH", SQL1.ToString())), DataAccess.MilerelResultSet)
          dsSearchDefinition = rs.Unpack
          ' The INFORMATION_SCHEMA query returns the value 1 when a procedure with this name
          ' exists. Without it there is no row, and the procedure-missing issue is raised.
          If dsSearchDefinition.Tables.Count > 0 AndAlso dsSearchDefinition.Tables(0).Rows.Count > 0 AndAlso dsSearchDefinition.Tables(0).Rows(0)(0) > 0 Then
            'To make sure that the selected procedure name is a valid search procedure 
            strSQL.Clear()
            'To Get the new parameters list
            With strSQL
              .Append(" SELECT 'SEARCH_INPUT',PP.NAME AS PARAM_NAME ")
              .Append(" FROM SYS.PROCEDURES SP INNER JOIN SYS.PARAMETERS PP ON SP.OBJECT_ID = PP.OBJECT_ID ")
              .Append(" WHERE PP.IS_OUTPUT = 0 AND PP.NAME <> " + "'@SCHEMA_ONLY' AND SP.NAME = ")
              .Append(QuoteString(Me.SearchSpName))
            End With
            Try
              Dim oPList As List(Of TableParameter)
              oPList = GetInputParameters(strSQL.ToString)
              If Not oPList Is Nothing Then
                For Each oPrmtr In oPList
                  ' Each SQL Server parameter name is unique within one procedure, so each default
                  ' name adds to the count at most once. The count can only reach 12 when all
                  ' twelve defaults are declared.
                  If strDefaultSearchParameters.Contains(oPrmtr.ParameterName.ToUpper) Then
                    SearchParamCount += 1
                  End If
                Next
                If SearchParamCount = 12 Then ' All 12 DefaultSearch Params Should Be present in Stored Procedure
                  Dim iSortOrder As Int32 = 1
                  ' Once the defaults are confirmed, every input parameter is added, including
                  ' non-default ones, numbered 1, 2, 3 and so on in the order the catalog query
                  ' returned them.
                  For Each oinpPrmtr In oPList
                    oSearchParam = Me.SearchParameterList.AddNew
                    With oSearchParam
                      .ParameterName = oinpPrmtr.ParameterName
                      .SortOrder = iSortOrder
                    End With
                    iSortOrder += 1
                  Next
                  If Not Me.ResultParameterList Is Nothing Then
                    strSQL.Clear()
                    strSQL.Append(" exec  ")
                    strSQL.Append(QuoteProcedureName(SearchSpName))
                    strSQL.Append(" @SCHEMA_ONLY=1 ")
                    Try
                      Dim oResPList As List(Of TableParameter)
                      oResPList = GetInputParameters(strSQL.ToString)
                      If Not oResPList Is Nothing Then
                        iSortOrder = 1
                        ' Result columns are numbered from 1 independently of the search
                        ' parameters, in the order the @SCHEMA_ONLY run returned them.
                        For Each oinpPrmtr In oResPList
                          oResultSearchParam = Me.ResultParameterList.AddNew
                          With oResultSearchParam
                            .ColumnName = oinpPrmtr.ParameterName
                            .SortOrder = iSortOrder
                          End With
                          iSortOrder += 1
                        Next
                      End If
                    Catch ex As Exception
                      ' A failure while reading the result columns is reported as a badly
                      ' formatted procedure. The search parameters added just before are kept.
                      InvalidSPIssue.Assert(True, Me, "The search stored procedure is not properly formatted.")
                    End Try
                  End If
                Else
                  InvalidSPIssue.Assert(True, Me, "The search stored procedure is not properly formatted.")
                End If
              End If
            Catch ex As Exception
              InvalidSPIssue.Assert(True, Me, "The search stored procedure is not properly formatted.")
            End Try
          Else
            InvalidSPIssue.Assert(True, Me, "The stored procedure does not exist.")
          End If
        End If
      End If
      Return True
    End Function

    Public Overrides Function AddDefaultDetailParameters() As Boolean
      Dim strSQL As New StringBuilder
      Dim dsSearchDefinition As DataSet
      Dim iSortOrder, iDSectSortOrder As Int32
      Dim oSec As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSection = Nothing
      Dim oSecDet As CALNENIX.API.MembershipInfo.IMembershipDirSetupDetailSectionDetail = Nothing
      ' iDSectSortOrder counts the sections created so far. It supplies each new section's
      ' TableIndex and SortOrder, and it decides which columns are marked as appearing in the page
      ' header.
      iDSectSortOrder = 0
      If Not Me.DetailSectionParameterList Is Nothing Then
        If Me.DetailSpName.Length > 0 Then
          Dim rs As DataAccess.MilerelResultSet
          Dim strSQL1 As New StringBuilder
          strSQL1.Clear()
          With strSQL1
            .Append(" SELECT 1 FROM INFORMATION_SCHEMA.ROUTINES WHERE ROUTINE_NAME = ")
            .Append(QuoteString(Me.DetailSpName))
            .Append(" AND ROUTINE_TYPE = 'PROCEDURE' ")
          End With
          rs = CType(App.GetData(New CALNENIX.DataAccess.SimpleRequest("MBR_DIR_SETUP_SEARCH", strSQL1.ToString())), DataAccess.MilerelResultSet)
          dsSearchDefinition = rs.Unpack
          If dsSearchDefinition.Tables.Count > 0 AndAlso dsSearchDefinition.Tables(0).Rows.Count > 0 AndAlso dsSearchDefinition.Tables(0).Rows(0)(0) > 0 Then
            'To make sure that the selected procedure name is a valid detail procedure 
            strSQL.Clear()
            With strSQL
              .Append(" exec  ")
              .Append(QuoteProcedureName(DetailSpName))
              .Append(" @SCHEMA_ONLY=1 ")
            End With
            Try
              Dim oPList As List(Of TableParameter)
              oPList = GetInputParameters(strSQL.ToString)
              If Not oPList Is Nothing Then
                iSortOrder = 1
                Dim oTableName As String
                Dim oColName As String
                Dim oNameList As New List(Of String)
                ' Each row either starts a new section, the first time its table name is seen, or
                ' adds a column to oSec, the most recently created section. Each table's rows are
                ' therefore taken to arrive together.
                For Each oColumn In oPList
                  oTableName = oColumn.TableName
                  oColName = oColumn.ParameterName
                  If Not oNameList.Contains(oTableName) Then
                    iSortOrder = 1
                    oNameList.Add(oTableName)
                    oSec = Me.DetailSectionParameterList.AddNew
                    With oSec
                      .TableName = oTableName
                      .TableIndex = iDSectSortOrder
                      .SortOrder = iDSectSortOrder + 1
                    End With
                    ' Only the first section's columns are flagged for the page header. For the
                    ' rows (T1,a), (T1,b), (T2,c), columns a and b are flagged with sort orders 1
                    ' and 2, while c gets sort order 1 in section T2 without the flag.
                    If iDSectSortOrder = 0 Then
                      oSecDet = oSec.SectionDetailParameterList.AddNew
                      With oSecDet
                        .MembershipDirSetupId = Me.MembershipDirSetupId
                        .ColumnName = oColName
                        .SortOrder = iSortOrder
                        .AppearsInPageHeaderFlag = True
                      End With
                    Else
                      oSecDet = oSec.SectionDetailParameterList.AddNew
                      With oSecDet
                        .MembershipDirSetupId = Me.MembershipDirSetupId
                        .ColumnName = oColName
                        .SortOrder = iSortOrder
                      End With
                    End If
                    iDSectSortOrder += 1
                  Else
                    iSortOrder += 1
                    ' iDSectSortOrder has already been incremented when a section is created, so a
                    ' value of 1 here means the columns still belong to the first section.
                    If iDSectSortOrder = 1 Then
                      oSecDet = oSec.SectionDetailParameterList.AddNew
                      With oSecDet
                        .MembershipDirSetupId = Me.MembershipDirSetupId
                        .ColumnName = oColName
                        .SortOrder = iSortOrder
                        .AppearsInPageHeaderFlag = True
                      End With
                    Else
                      oSecDet = oSec.SectionDetailParameterList.AddNew
                      With oSecDet
                        .MembershipDirSetupId = Me.MembershipDirSetupId
                        .ColumnName = oColName
                        .SortOrder = iSortOrder
                      End With
                    End If
                  End If
                Next
              End If
            Catch ex As Exception
              InvalidSPIssue.Assert(True, Me, "The detail stored procedure is not properly formatted.")
            End Try
          Else
            InvalidSPIssue.Assert(True, Me, "The stored procedure does not exist.")
          End If
        End If
      End If
      Return True
    End Function

    ''' <summary>
    ''' Toggles whether the directory is published as a web parameter whose name is the directory
    ''' code and whose value is the setup id. After the call, PublishToWebFlag reflects whether that
    ''' parameter is present.
    ''' </summary>
    Public Overrides Sub PublishToWeb()
      Dim oWebPwfParams As CALNENIX.API.WebInfo.IWebPwfParameters = Nothing
      Dim oWebPwfParam As CALNENIX.API.WebInfo.IWebPwfParameter = Nothing
      Dim nStatus As Boolean

      oWebPwfParam = Nothing
      oWebPwfParams = Me.GetCollection(Enumerations.NamespaceEnum.WebInfo, "WebPwfParameters")
      If Not oWebPwfParams Is Nothing Then
        If PublishToWebFlag Then
          ' Filters on both the code and the id, so only this directory's parameter is loaded
          ' before it is removed.
          oWebPwfParams.Filter.Add("ParameterName", Me.DirectoryCode)
          oWebPwfParams.Filter.Add("ParameterValue", Me.MembershipDirSetupId.ToString)
          oWebPwfParams.Fill()

          oWebPwfParam = oWebPwfParams(0)
          If Not oWebPwfParam Is Nothing Then
            oWebPwfParams.Remove(oWebPwfParam)
            nStatus = oWebPwfParams.Save()
            ' The flag is cleared only when the deletion is saved. If the save fails, the
            ' directory still counts as published.
            If nStatus Then
              PublishToWebFlag = False
            Else
              PublishToWebFlag = True
            End If
          End If
        Else
          oWebPwfParam = oWebPwfParams.AddNew()
          With oWebPwfParam
            .ParameterName = Me.DirectoryCode
            .ParameterValue = Me.MembershipDirSetupId.ToString
            .ParameterDescription = Me.DirectoryTitle
            .SystemFlag = False
          End With
          ' The flag becomes True only if saving the new parameter succeeds.
          PublishToWebFlag = oWebPwfParams.Save()
        End If
      End If
    End Sub
    ''' <summary>
    ''' Looks for another setup row, with a different id, that has the same directory code or the
    ''' same title. Single quotes in both values are doubled before they are placed into the query
    ''' text.
    ''' </summary>
    Private Sub CheckForDuplicateTitleAndCode()
      Dim requestSet As New DataAccess.RequestSet
      Dim resultSet As CALNENIX.Interfaces.IResultSet = Nothing
      Dim strSQL As New StringBuilder
      Dim dsMsg As DataSet = Nothing

      With strSQL
        .AppendFormat("select DIRECTORY_CODE, DIRECTORY_TITLE from MBR_DIR_SETUP where (DIRECTORY_CODE = '{0}' OR DIRECTORY_TITLE = '{1}') AND MBR_DIR_SETUP_ID <> {2}", Replace(Me.DirectoryCode, "'", "''"), Replace(Me.DirectoryTitle, "'", "''"), Me.MembershipDirSetupId)
      End With
      Dim oReq As DataAccess.SimpleRequest
      oReq = New DataAccess.SimpleRequest("CheckDuplicateDir", strSQL.ToString)
      requestSet.Add(oReq)
      resultSet = App.GetData(requestSet)
      ' The issue is cleared before the lookup, so it stays raised only while a duplicate exists.
      DuplicateDirectoryCodeIssue.Assert(False, Me, "")
      dsMsg = resultSet.Unpack()
      If (Not dsMsg Is Nothing) AndAlso dsMsg.Tables.Count > 0 AndAlso dsMsg.Tables(0).Rows.Count > 0 Then
        DuplicateDirectoryCodeIssue.Assert(True, Me, String.Format("Duplicate Directory Definition Found. Another Directory existing with the same Directory Code - '{0}' or same Directory Title - '{1}'.", Me.DirectoryCode, Me.DirectoryTitle))
      End If
    End Sub
    ''' <summary>
    ''' Procedure problems are checked only after base validation and the duplicate check have run.
    ''' A duplicate or any earlier error stops the default parameters from being added.
    ''' </summary>
    Public Overrides Sub Validate()
      MyBase.Validate()
      ' Resetting the SP issue each time to make sure the SP issue disappears only
      ' when all the parameters are present.
      InvalidSPIssue.Assert(False, Me, "")
      If Me.ObjectState = BusinessObjectState.Modified Then
        CheckForDuplicateTitleAndCode()
      End If
      If Me.SearchSpName.Length > 0 AndAlso Me.ObjectState = BusinessObjectState.Modified AndAlso Me.ValidationIssues.ErrorCount <= 0 Then
        ' The naming check is a case-insensitive substring test on the name, so a name holding the
        ' required text anywhere in it passes.
        If Me.SearchSpName.ToUpper.Contains("USP_MEMBERDIRECTORY_SEARCH") Then
          AddDefaultSearchandResultParameters()
        Else
          InvalidSPIssue.Assert(True, Me, "The stored procedure name does not match the naming convention for search stored procedures.")
        End If
      End If
      ' ErrorCount is read again at this point, so an issue raised by the search procedure step
      ' prevents the detail step from running.
      If Me.DetailSpName.Length > 0 AndAlso Me.ObjectState = BusinessObjectState.Modified AndAlso Me.ValidationIssues.ErrorCount <= 0 Then
        If Me.DetailSpName.ToUpper.Contains("USP_MEMBERDIRECTORY_DETAIL_SEARCH") Then
          AddDefaultDetailParameters()
        Else
          InvalidSPIssue.Assert(True, Me, "The stored procedure name does not match the naming convention for detail stored procedures.")
        End If
      End If
    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Every assignment reapplies the read-only rules, so the three access-limit fields unlock as
    ''' soon as the flag is set and lock again when it is cleared.
    ''' </summary>
    Public Overrides Property LimitAccessFlag() As Boolean
      Get
        Return CBool(Me.Getter("LimitAccessFlag"))
      End Get
      Set(value As Boolean)
        Me.Setter("LimitAccessFlag", value)
        SetFieldsReadonly()
      End Set
    End Property
    ''' <summary>
    ''' Every assignment re-evaluates IncludeSearchOptionsFlag, so turning auto search off forces
    ''' that option to True and locks it.
    ''' </summary>
    Public Overrides Property AutoSearchFlag() As Boolean
      Get
        Return CBool(Me.Getter("AutoSearchFlag"))
      End Get
      Set(value As Boolean)
        Me.Setter("AutoSearchFlag", value)
        SetIncludeSearchOptions()
      End Set
    End Property
    ''' <summary>
    ''' The three access-limit settings can be edited only while LimitAccessFlag is True.
    ''' </summary>
    Private Sub SetFieldsReadonly()
      'Sets using Auto Search Limit Fields Readonly
      '-------------------------------------------------------------------------
      Me.[ReadOnly]("AccessLimitWindow") = Not LimitAccessFlag
      Me.[ReadOnly]("AccessLimitCount") = Not LimitAccessFlag
      Me.[ReadOnly]("AccessDeniedErrorMessage") = Not LimitAccessFlag
    End Sub
    ''' <summary>
    ''' With auto search on, the option is left as it is and unlocked. With it off, the option is
    ''' set to True before it is made read-only.
    ''' </summary>
    Private Sub SetIncludeSearchOptions()
      'Sets Include Search Options Readonly
      '-------------------------------------------------------------------------
      If Me.AutoSearchFlag Then
        Me.[ReadOnly]("IncludeSearchOptionsFlag") = Not AutoSearchFlag
      Else
        Me.IncludeSearchOptionsFlag = True
        Me.[ReadOnly]("IncludeSearchOptionsFlag") = Not AutoSearchFlag
      End If

    End Sub
#End Region

  End Class

End Namespace
