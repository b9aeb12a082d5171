' Extends the generated membership directory result record with values read from the database on
' demand and with a default sort position. DetailSpName looks up the stored procedure name for the
' record's MembershipDirSetupId. ParameterList feeds that name into a catalog query over
' sys.procedures and sys.parameters and turns each input parameter into a code. Both results are
' cached in private fields after the first successful lookup. Validate gives a new record with no
' sort order the slot after the highest one found, either in its parent setup's result list or in
' MBR_DIR_SETUP_RESULT.
Imports CALNENIX.API.Generated
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Common
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports CALNENIX.Interfaces
Imports Milerel.DataServices.Common
Imports CALNENIX.API.MembershipInfo

Namespace MembershipInfo

    <Serializable()>
    Public Class MembershipDirSetupResult
        Inherits Generated.MembershipInfo.MembershipDirSetupResult

#Region "Member variables"
        ''' <summary>
        ''' Cache for DetailSpName. The empty string means not yet looked up, so a lookup that finds
        ''' no row runs again on the next read.
        ''' </summary>
        Private _DetailSpName As String = ""
        ''' <summary>
        ''' Cache for ParameterList. It stays Nothing until the first read; after that even an empty
        ''' list is kept and the catalog is not queried again.
        ''' </summary>
        Private _ParameterList As ICodeList = Nothing

#End Region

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

#Region "object prpperty"
        Public Overrides ReadOnly Property DetailSpName As String
            Get
                If _DetailSpName.Equals("") Then
                    Dim ods As DataSet
                    Dim sb As New System.Text.StringBuilder
                    sb.Clear()
                    With sb
                        .Append(" SELECT DETAIL_SP_NAME FROM MBR_DIR_SETUP WHERE MBR_DIR_SETUP_ID = ")
                        .Append(Functions.QuoteString(Me.MembershipDirSetupId))
                    End With
                    Dim ors As MilerelResultSet = [Global].App.GetData(New SimpleRequest("MBR_DIR_SETUP", sb.ToString))
                    ods = ors.Unpack
                    ' A missing setup row yields "" rather than an error. Only the first column of
                    ' the first row is used.
                    If Not (ods.Tables.Count > 0 AndAlso ods.Tables(0).Rows.Count > 0) Then
                        _DetailSpName = ""
                    Else
                        _DetailSpName = ods.Tables(0).Rows(0).Item(0).ToString
                    End If
                End If
                Return _DetailSpName
            End Get

        End Property

        Public Overrides ReadOnly Property ParameterList As ICodeList
            Get
                If _ParameterList Is Nothing Then
                    Dim oSQL As New System.Text.StringBuilder
                    ' The list is created before the query, so the cache is set even when the
                    ' procedure has no input parameters or DetailSpName is empty.
                    _ParameterList = New CodeList
                    oSQL.Clear()
                    ' The literal 'SEARCH_INPUT' fills the first column, which GetInputParameters
                    ' stores as TableName. Only the second column, the parameter name with its @
                    ' prefix, reaches the list.
                    oSQL.Append(" SELECT 'SEARCH_INPUT',PP.NAME AS PARAM_NAME ")
                    oSQL.Append(" FROM SYS.PROCEDURES SP INNER JOIN SYS.PARAMETERS PP ON SP.OBJECT_ID = PP.OBJECT_ID ")
                    ' Output parameters and @SCHEMA_ONLY are dropped, so the list holds only the
                    ' inputs a caller would supply.
                    oSQL.Append(" WHERE PP.IS_OUTPUT = 0 AND PP.NAME <> '@SCHEMA_ONLY' AND SP.NAME = ")
                    oSQL.Append(Functions.QuoteString(DetailSpName))
                    Dim lstTableParameter As List(Of TableParameter) = GetInputParameters(oSQL.ToString)
                    If lstTableParameter IsNot Nothing AndAlso lstTableParameter.Count > 0 Then
                        For Each oTableParam As TableParameter In lstTableParameter
                            _ParameterList.Add(oTableParam.ParameterName)
                        Next
                    End If
                End If
                Return _ParameterList
            End Get
        End Property
#End Region

#Region "Validation"
        Public Overrides Sub Validate()
            MyBase.Validate()
            ' A new record whose SortOrder still holds its default (Nothing) value is placed last;
            ' for example, existing orders 1, 2 and 4 give 5.
            If Me.IsNewObjectFlag And Me.SortOrder = Nothing Then
                Me.SortOrder = GetMaxSortOrder() + 1
            End If
        End Sub

#End Region

#Region "private method"
        ''' <summary>
        ''' Get list of input parameters
        ''' </summary>
        Private Function GetInputParameters(strSQL As String) As List(Of TableParameter)
            Dim tableParameters As List(Of TableParameter) = New List(Of TableParameter)
            Dim result As IResultSet = Nothing
            Dim dsParamInfo As DataSet = Nothing
            result = [Global].App.GetData(New SimpleRequest("SearchInput", strSQL))
            dsParamInfo = result.Unpack()
            ' Anything other than exactly one result table returns an empty list rather than
            ' Nothing.
            If (dsParamInfo IsNot Nothing AndAlso dsParamInfo.Tables.Count = 1) Then
                If (dsParamInfo.Tables(0).Rows.Count > 0) Then

                    ' Retrieve the parameter information...
                    tableParameters.AddRange(
                    (From parameter In dsParamInfo.Tables(0).Rows.Cast(Of DataRow)()
                     Select New TableParameter(
                    CType(parameter.Item(0), String),
                    CType(parameter.Item(1), String)
                        )))

                End If
            End If
            Return tableParameters
        End Function

        Private Function GetMaxSortOrder() As Integer
            ' Inside a parent setup the maximum comes from the in-memory result list, so unsaved
            ' siblings count. Otherwise saved rows are read, and ISNULL makes an empty table give
            ' 0, so the first record gets 1.
            If Me.ParentObject IsNot Nothing AndAlso TypeOf Me.ParentObject Is IMembershipDirSetup Then
                Dim oDirSetup As IMembershipDirSetup = CType(Me.ParentObject, IMembershipDirSetup)
                Return (From param As IMembershipDirSetupResult In oDirSetup.ResultParameterList Select param.SortOrder).Max()
            Else
                Dim strSq As String = String.Format("SELECT ISNULL(MAX(SORT_ORDER),0) MAX_SORT_ORDER FROM MBR_DIR_SETUP_RESULT WHERE MBR_DIR_SETUP_ID = {0}", MembershipDirSetupId)
                Return AwardInfo.AwardCommon.ExecuteSQLAndReturnSingleValue(Of Integer)(strSq)
            End If
        End Function

        ''' <summary>
        ''' Pairs the two columns of a catalog row; ParameterList reads only ParameterName.
        ''' </summary>
        Private Class TableParameter

            Public TableName As String
            Public ParameterName As String
            Public Sub New(otableName As String, oparamName As String)
                TableName = otableName
                ParameterName = oparamName
            End Sub

        End Class

#End Region

    End Class

End Namespace
