' Supplies code lists for topics, keywords and answer subcodes, each built from a select request
' that ABSCommon assembles. Each list class reads its filter values from the inherited parameter
' collection inside FillList. It hands them to a new ABSCommon through SetDefaultParameters, and
' only then asks it for a request, because CreateRequest chooses its filters from the values that
' call stored. A list is queried only when the application code cache holds no entries under the
' object's HashKey. The request then goes to the base Fill together with the table and the value
' and display columns.
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports CALNENIX.Common


Namespace API 
Namespace Core
    ''' <summary>
    ''' Topic code list whose source depends on the validate control code: either the call's own
    ''' topic table or the shared subcode table filtered to the SUBMISSION_TOPIC type.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindableAttribute(True), TypeConverter(GetType(CodeConverter))> Public Class TopicCode
        Inherits Code

#Region"Fields"
        ''' <summary>
        ''' Filter values copied from the parameters on each FillList run and kept between runs on
        ''' the same object, so a skipped parameter leaves the last value in place. Empty call or
        ''' submission type codes block the query.
        ''' </summary>
        Dim _AbstractCallCode As String = String.Empty
        Dim _SubmissionTypeCode As String = String.Empty
        Private _ValidateControlCode As String = String.Empty
        Private _ValidationCode As String = String.Empty
#End Region

#Region "Constants"
        ''' <summary>
        ''' Table and column read when the validate control code is SUBMISSION_TYPE_LIST; the same
        ''' column serves as both value and display member.
        ''' </summary>
        Private Const C_TABLE_NAME As String = "ABS_CALL_SUBMISSION_TYPE_TOPIC"
        Private Const C_COLUMN_NAME As String = "TOPIC_CODE"
#End Region

#Region "Constructors"
        Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub


        ''' <summary>
        ''' Stores the four filter values as named parameters so FillList can read them back; the
        ''' names must match, ignoring case, the names FillList looks for.
        ''' </summary>
        Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal AbstractCallCode As String, ByVal SubmissionTypeCode As String, ByVal ValidateControlCode As String, ByVal ValidationCode As String)
            MyBase.New(Row, ColumnName)
            Parameters.Add("AbstractCallCode", AbstractCallCode, False)
            Parameters.Add("SubmissionTypeCode", SubmissionTypeCode, False)
            Parameters.Add("ValidateControlCode", ValidateControlCode, False)
            Parameters.Add("ValidationCode", ValidationCode, False)
        End Sub


        ''' <summary>
        ''' Keeps the given business object in the inherited field and adds no filter parameters
        ''' itself.
        ''' </summary>
        Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
#End Region

#Region "Implementation"
        ''' <summary>
        ''' Fills the combo anytime that it is required
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub FillList()
            Dim oSelect As CALNENIX.SqlObjects.ISelectRequest
            Dim oCommon As New ABSCommon()
            Dim oParameter As ICodeParameter

            ' Names are matched ignoring case. A parameter whose value equals its own name, such
            ' as AbstractCallCode with the value abstractcallcode, is skipped, so its field keeps
            ' its previous value.
            For Each oParameter In _Parameters
                If Not Utilities.StringsEqual(oParameter.Name.ToLower, oParameter.Value.ToLower) Then
                    If Utilities.StringsEqual(oParameter.Name.ToLower, "abstractcallcode") Then
                        _AbstractCallCode = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "submissiontypecode") Then
                        _SubmissionTypeCode = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "validatecontrolcode") Then
                        _ValidateControlCode = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "validationcode") Then
                        _ValidationCode = oParameter.Value
                    End If
                End If
            Next


            ' Both codes are required; with either one empty nothing is queried and the list is
            ' left as it is.
            If _AbstractCallCode.Length > 0 AndAlso _SubmissionTypeCode.Length > 0 Then
                ' Must run before CreateRequest, which reads these stored values to choose and
                ' fill its filters.
                oCommon.SetDefaultParameters(BusinessContext.OrgId, BusinessContext.OrgUnitId, _AbstractCallCode, _SubmissionTypeCode, _ValidateControlCode, _ValidationCode)
                ' Builds a request only when the cache has no entries for this object's HashKey;
                ' otherwise nothing is queried.
                If Global.App.CodeCache.Fetch(HashKey).Count = 0 Then

                    ' Upper-casing makes the match ignore case; any value other than these two
                    ' cases fills nothing.
                    Select Case _ValidateControlCode.ToUpper
                        Case "SUBMISSION_TYPE_LIST"
                            ' Filtered by org, org unit, call code and submission type code, with
                            ' TOPIC_CODE as both value and display.
                            oSelect = oCommon.CreateRequest(C_TABLE_NAME, C_COLUMN_NAME, C_COLUMN_NAME)
                            MyBase.Fill(oSelect, C_TABLE_NAME, C_COLUMN_NAME, C_COLUMN_NAME, True, False)
                        Case "SYSTEM_LIST"
                            ' Filtered to active ABS subcodes of type SUBMISSION_TOPIC whose code
                            ' equals the validation code; SUBCODE is the value and DESCR the
                            ' display text.
                            oSelect = oCommon.CreateRequest("APP_SUBCODE", "SUBCODE", "DESCR", "SUBMISSION_TOPIC")
                            MyBase.Fill(oSelect, "APP_SUBCODE", "SUBCODE", "DESCR", True, False)
                    End Select
                End If
            End If
        End Sub
#End Region

    End Class


    ''' <summary>
    ''' Follows the same pattern as TopicCode and differs only in the keyword table and column and
    ''' in the SUBMISSION_KEYWORD subcode type used for SYSTEM_LIST.
    ''' </summary>
    <Serializable(), Bindable(True), TypeConverter(GetType(CodeConverter))>
    <ListBindableAttribute(True)> Public Class KeywordCode
        Inherits Code

#Region"Fields"
        Dim _AbstractCallCode As String = String.Empty
        Dim _SubmissionTypeCode As String = String.Empty
        Private _ValidateControlCode As String = String.Empty
        Private _ValidationCode As String = String.Empty
#End Region

#Region "Constants"
        Private Const C_TABLE_NAME As String = "ABS_CALL_SUBMISSION_TYPE_KEYWORD"
        Private Const C_COLUMN_NAME As String = "KEYWORD_CODE"
#End Region

#Region "Constructors"
        Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub

        Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal AbstractCallCode As String, ByVal SubmissionTypeCode As String, ByVal ValidateControlCode As String, ByVal ValidationCode As String)
            MyBase.New(Row, ColumnName)
            Parameters.Add("AbstractCallCode", AbstractCallCode, False)
            Parameters.Add("SubmissionTypeCode", SubmissionTypeCode, False)
            Parameters.Add("ValidateControlCode", ValidateControlCode, False)
            Parameters.Add("ValidationCode", ValidationCode, False)
        End Sub


        Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
#End Region

#Region "Implementation"
        ''' <summary>
        ''' Fills the combo anytime that it is required
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub FillList()
            Dim oSelect As CALNENIX.SqlObjects.ISelectRequest
            Dim oCommon As New ABSCommon()
            Dim oParameter As ICodeParameter

            ' Uses the same name matching and the same skip of self-named values as
            ' TopicCode.FillList.
            For Each oParameter In _Parameters
                If Not Utilities.StringsEqual(oParameter.Name.ToLower, oParameter.Value.ToLower) Then
                    If Utilities.StringsEqual(oParameter.Name.ToLower, "abstractcallcode") Then
                        _AbstractCallCode = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "submissiontypecode") Then
                        _SubmissionTypeCode = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "validatecontrolcode") Then
                        _ValidateControlCode = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "validationcode") Then
                        _ValidationCode = oParameter.Value
                    End If
                End If
            Next

            ' Example: call code C1 with an empty submission type code stops here, and nothing is
            ' fetched or cached.
            If _AbstractCallCode.Length > 0 AndAlso _SubmissionTypeCode.Length > 0 Then
                oCommon.SetDefaultParameters(BusinessContext.OrgId, BusinessContext.OrgUnitId, _AbstractCallCode, _SubmissionTypeCode, _ValidateControlCode, _ValidationCode)
                If Global.App.CodeCache.Fetch(HashKey).Count = 0 Then

                    Select Case _ValidateControlCode.ToUpper
                        Case "SUBMISSION_TYPE_LIST"
                            oSelect = oCommon.CreateRequest(C_TABLE_NAME, C_COLUMN_NAME, C_COLUMN_NAME)
                            MyBase.Fill(oSelect, C_TABLE_NAME, C_COLUMN_NAME, C_COLUMN_NAME, True, False)
                        Case "SYSTEM_LIST"
                            ' The SYSTEM_LIST request differs from the topic one only in its
                            ' SUBMISSION_KEYWORD type filter.
                            oSelect = oCommon.CreateRequest("APP_SUBCODE", "SUBCODE", "DESCR", "SUBMISSION_KEYWORD")
                            MyBase.Fill(oSelect, "APP_SUBCODE", "SUBCODE", "DESCR", True, False)
                    End Select
                End If
            End If
        End Sub
#End Region


    End Class


    ''' <summary>
    ''' Lists subcodes from the shared subcode table for a given type and answer code, with no call
    ''' or submission type involved.
    ''' </summary>
    <Serializable(), Bindable(True), ListBindableAttribute(True), TypeConverter(GetType(CodeConverter))> Public Class AnswerSubcode
        Inherits Code

#Region "properties"
        Dim _Subsystem As String = String.Empty
        Dim _Type As String = String.Empty
        Dim _AnswerCode As String = String.Empty
#End Region

#Region "Constructors"
        Sub New(ByVal oBusinessContext As BusinessContext)
            MyBase.New(oBusinessContext)
        End Sub


        ''' <summary>
        ''' Stores subsystem, type and code under the names FillList matches on.
        ''' </summary>
        Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal Subsystem As String, ByVal Type As String, ByVal Code As String)
            MyBase.New(Row, ColumnName)
            Parameters.Add("Subsystem", Subsystem, False)
            Parameters.Add("Type", Type, False)
            Parameters.Add("Code", Code, False)
        End Sub


        Sub New(ByVal Row As DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
            MyBase.New(Row, ColumnName)
            _BusinessObject = oBusinessObject
        End Sub
#End Region

#Region "Implementation"
        ''' <summary>
        ''' Fills the combo anytime that it is required
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub FillList()
            Dim oSelect As CALNENIX.SqlObjects.ISelectRequest
            Dim oCommon As New ABSCommon()
            Dim oParameter As ICodeParameter

            ' Parameter names are matched ignoring case, and a value equal to its own name is
            ' skipped.
            For Each oParameter In _Parameters
                If Not Utilities.StringsEqual(oParameter.Name.ToLower, oParameter.Value.ToLower) Then
                    If Utilities.StringsEqual(oParameter.Name.ToLower, "subsystem") Then
                        _Subsystem = oParameter.Value
                    End If

                    If Utilities.StringsEqual(oParameter.Name.ToLower, "type") Then
                        _Type = oParameter.Value
                    End If

                    ' The parameter named Code supplies the answer code, which becomes the CODE
                    ' filter.
                    If Utilities.StringsEqual(oParameter.Name.ToLower, "code") Then
                        _AnswerCode = oParameter.Value
                    End If
                End If
            Next

            ' An empty answer code, or the literal AnswerCode, stops the fill.
            If _AnswerCode.Length > 0 AndAlso Not Utilities.StringsEqual(_AnswerCode, "AnswerCode") Then
                ' Empty call and submission type codes together with SYSTEM_LIST send
                ' CreateRequest into its subcode branch, where the answer code becomes the CODE
                ' filter.
                oCommon.SetDefaultParameters(BusinessContext.OrgId, BusinessContext.OrgUnitId, "", "", "SYSTEM_LIST", _AnswerCode)
                If Global.App.CodeCache.Fetch(HashKey).Count = 0 Then
                    ' The type parameter becomes the TYPE filter. Example: Type Q1 and Code A
                    ' fetch active ABS subcodes with TYPE Q1 and CODE A.
                    oSelect = oCommon.CreateRequest("APP_SUBCODE", "SUBCODE", "DESCR", _Type)
                    MyBase.Fill(oSelect, "APP_SUBCODE", "SUBCODE", "DESCR", True, False)
                End If
            End If
        End Sub
#End Region

    End Class


    ''' <summary>
    ''' Holds one set of filter values and turns it into a select request. Each FillList call
    ''' creates a new instance, so stored values do not carry over from one list to another.
    ''' </summary>
    Public Class ABSCommon

#Region"Fields"
        ''' <summary>
        ''' Empty until SetDefaultParameters runs; while the validate control code is empty,
        ''' CreateRequest adds no filters.
        ''' </summary>
        Dim _OrgId As String = String.Empty
        Dim _OrgUnitId As String = String.Empty
        Dim _AbstractCallCode As String = String.Empty
        Dim _SubmissionTypeCode As String = String.Empty
        Private _ValidateControlCode As String = String.Empty
        Private _ValidationCode As String = String.Empty
#End Region

#Region "Classes used to lock"
        Dim _ClassLock As Object = New Object()
#End Region

#Region "Methods"
        ''' <summary>
        ''' Elements used to calculate the hash code of a code object
        ''' </summary>
        ''' <param name="OrgId"></param>
        ''' <param name="OrgUnitId"></param>
        ''' <param name="AbstractCallCode"></param>
        ''' <param name="SubmissionTypeCode"></param>
        ''' <param name="ValidateControlCode"></param>
        ''' <param name="ValidationCode"></param>
        ''' <remarks></remarks>
        Sub SetDefaultParameters(ByVal OrgId As String, ByVal OrgUnitId As String, ByVal AbstractCallCode As String, ByVal SubmissionTypeCode As String, ByVal ValidateControlCode As String, ByVal ValidationCode As String)
            _OrgId = OrgId
            _OrgUnitId = OrgUnitId
            _AbstractCallCode = AbstractCallCode
            _SubmissionTypeCode = SubmissionTypeCode
            _ValidateControlCode = ValidateControlCode
            _ValidationCode = ValidationCode
        End Sub


        ''' <summary>
        ''' Creates a select request for a code list
        ''' </summary>
        ''' <param name="TableName">Represents the table that allows to get the data</param>
        ''' <param name="ValueMember">Column name that represents the value</param>
        ''' <returns>Returns the select request</returns>
        ''' <remarks></remarks>
        Function CreateRequest(ByVal TableName As String, ByVal ValueMember As String, ByVal DisplayMember As String, Optional ByVal _appType As String = "") As CALNENIX.SqlObjects.ISelectRequest
            ' The request is built on the table aliased to its own name and returns the value and
            ' display columns.
            Dim odSelect As CALNENIX.SqlObjects.ISelectRequest = New CALNENIX.SqlObjects.SelectRequest(TableName)

            With odSelect
                .Tables.Add(TableName, TableName)
                With .Tables(TableName, TableName)
                    .ResultColumns.Add(ValueMember, ValueMember)
                    .ResultColumns.Add(DisplayMember, DisplayMember)
                End With

                ' SUBMISSION_TYPE_LIST filters the given table by equality on the four stored
                ' codes. SYSTEM_LIST filters by active flag Y, subsystem ABS, the type argument
                ' and the stored validation code. Any other value adds no filter parameters.
                Select Case _ValidateControlCode.ToUpper
                    Case "SUBMISSION_TYPE_LIST"
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "Org_ID", "Org_ID", _OrgId, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "Org_Unit_ID", "Org_Unit_ID", _OrgUnitId, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "ABS_CALL_CODE", "ABS_CALL_CODE", _AbstractCallCode, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "SUBMISSION_TYPE_CODE", "SUBMISSION_TYPE_CODE", _SubmissionTypeCode, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                    Case "SYSTEM_LIST"
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "ACTIVE_FLAG", "ACTIVE_FLAG", "Y", ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "SUBSYSTEM", "SUBSYSTEM", "ABS", ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                        ' _appType defaults to an empty string, which is still passed as an Equal
                        ' filter value.
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "TYPE", "TYPE", _appType, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                        .Parameters.Add(New CALNENIX.SqlObjects.ParameterItem(TableName, "CODE", "CODE", _ValidationCode, ParameterDirection.Input, CALNENIX.SqlObjects.QueryOperatorType.Equal))
                End Select

                ' Rows are ordered by the value column.
                .OrderByColumns.Add(TableName, ValueMember, True)
            End With
            Return odSelect
        End Function

#End Region
    End Class

End Namespace
End Namespace
