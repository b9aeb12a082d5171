Imports System.Text
Imports CALNENIX.API.Core.ApplicationContract
Imports CALNENIX.DataAccess
Imports CALNENIX.SqlObjects
Imports SelectRequest = CALNENIX.SqlObjects.SelectRequest

Namespace API.Core
'****************************************************************************************************
'Class                    - DisplayControlLookup 
'Sub Type                 - Lookup
'Descr                    - This looks up the Question Description associated with Question Value
'Basetable                - APP_SUBCODE
'Table Alias              - APP_SUBCODE
'Columns						
'   ValueMember           - SUBCODE
'   ValueMember Alias     - SUBCODE
'   DisplayMember         - DESCR
'   DisplayMember Alias   -	Descr	
'Additional info         - NA
'Filters                  - "SUBSYSTEM='FND' AND TYPE = 'QUESTION_TYPE' AND CODE = Question Type"
'Sort                     - NA
'****************************************************************************************************
<System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.TypeConverterAttribute(GetType(CodeConverter))>  _
Public Class DisplayControlLookup
    Inherits Code

#Region " Constructors "

    ''' <summary>
    ''' This lists FND question subcodes, optionally narrowed to one question type. The type is
    ''' fixed at construction and is part of the cache key.
    ''' </summary>
    Public Sub New(oBusinessContext As BusinessContext, QuestionType As String)
        MyBase.New(oBusinessContext)
        _QuestionType = QuestionType
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, QuestionType As String)
        MyBase.New(Row, ColumnName)
        _QuestionType = QuestionType
    End Sub

    ''' <summary>
    ''' Only the parameterless base constructor runs here, so no row or column is bound. The
    ''' business object and question type are recorded directly.
    ''' </summary>
    Public Sub New(oBusinessObject As BusinessObject, QuestionType As String)
        _QuestionType = QuestionType
        _BusinessObject = oBusinessObject
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject, QuestionType As String)
        MyBase.New(Row, ColumnName)
        _QuestionType = QuestionType
        _BusinessObject = oBusinessObject
    End Sub

#End Region

#Region " Code Details "

    ''' <summary>
    ''' The common name of this lookup instance. This is also used in the cached lookup hash code part.
    ''' </summary>
    ''' <value>The common name for this lookup.</value>
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Dim sb As New StringBuilder
            sb.Append(Me.GetType.FullName)
            ' The cache key is the full type name followed by the filter, so each question type
            ' gets its own cached list. An empty filter gives a key of only the type name.
            sb.Append(_QuestionType)

            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' A lookup that fills the underlying list using a Query.
    ''' </summary>
    Protected Overrides Sub FillList()
        ' The query is rebuilt from the filter fields on every fill.
        Dim CodeSelect As SimpleRequest = BuildQuery()
        Me.Fill(CodeSelect, CodeSelect.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub

    ''' <summary>
    ''' Build the query to get the list of codes
    ''' </summary>
    ''' <returns></returns>
    Private Function BuildQuery() As SimpleRequest
        Dim sql As New StringBuilder

        sql.Append(" SELECT ")
        sql.Append(" SUBCODE As SubCode, ")
        sql.Append(" DESCR As Descr ")
        sql.Append(" FROM APP_SUBCODE WHERE ")

        sql.Append("SUBSYSTEM='FND' ")
        sql.Append("AND TYPE = 'QUESTION_TYPE' ")
        If Not String.IsNullOrEmpty(_QuestionType) Then
            ' Doubling each single quote keeps the question type inside the SQL string literal, so
            ' O'X is sent as 'O''X'. A Nothing or empty question type adds no CODE filter, and
            ' every FND question subcode is returned.
            sql.Append(String.Format("AND CODE='{0}'", _QuestionType.Replace("'", "''")))
        End If

        ' The table name given here matches the one passed to Fill with the query text.
        Return New SimpleRequest(C_TABLE_NAME, sql.ToString, Nothing)
    End Function

#End Region

#Region " Table Definition "

    Private Const C_TABLE_NAME As String = "APP_SUBCODE"
    Private Const C_TABLE_ALIAS As String = C_TABLE_NAME

    Private Const C_VALUE_MEMBER_NAME As String = "SUBCODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "SUBCODE"

    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Descr"

#End Region

#Region "Property "
    ''' <summary>
    ''' A constructor may overwrite this with Nothing. The query builder tests with IsNullOrEmpty,
    ''' so Nothing and empty behave alike.
    ''' </summary>
    Private _QuestionType As String = String.Empty


#End Region


End Class

'****************************************************************************************************
'Class                    - EventCodeLookup 
'Sub Type                 - Lookup
'Descr                    - This looks up the Event Name with Event Code 
'Basetable                - APP_CODE
'Table Alias              - APP_CODE
'Columns						
'   ValueMember           - CODE
'   ValueMember Alias     - Code
'   DisplayMember         - DESCR
'   DisplayMember Alias   - Descr
'         	
'Additional info         - NA
'Filters                  - TYPE='EVENT_CODE' AND SUBSYSTEM='FND' AND OPTION_1 holds the Event Master Type in its comma separated list
'Sort                     - NA
'****************************************************************************************************
<System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.TypeConverterAttribute(GetType(CodeConverter))>  _
Public Class EventCodeLookUp
    Inherits Code

#Region " Constructors "

    ''' <summary>
    ''' This lists FND event codes whose OPTION_1 list contains the given event master type, or all
    ''' of them when the type is empty.
    ''' </summary>
    Public Sub New(oBusinessContext As BusinessContext, EventMasterType As String)
        MyBase.New(oBusinessContext)
        _EventMasterType = EventMasterType
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, EventMasterType As String)
        MyBase.New(Row, ColumnName)
        _EventMasterType = EventMasterType
    End Sub

    Public Sub New(oBusinessObject As BusinessObject, EventMasterType As String)
        _EventMasterType = EventMasterType
        _BusinessObject = oBusinessObject
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject, EventMasterType As String)
        MyBase.New(Row, ColumnName)
        _EventMasterType = EventMasterType
        _BusinessObject = oBusinessObject
    End Sub


#End Region
#Region " Code Details "

    ''' <summary>
    ''' The common name of this lookup instance. This is also used in the cached lookup hash code part.
    ''' </summary>
    ''' <value>The common name for this lookup.</value>
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Dim sb As New StringBuilder
            sb.Append(Me.GetType.FullName)
            ' Each event master type gets its own cache entry. A Nothing or empty type appends
            ' nothing and shares the unfiltered entry.
            sb.Append(_EventMasterType)

            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' A lookup that fills the underlying list using a Query.
    ''' </summary>
    Protected Overrides Sub FillList()
        Dim CodeSelect As SimpleRequest = BuildQuery()
        Me.Fill(CodeSelect, CodeSelect.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub

    ''' <summary>
    ''' Build the query to get the list of codes
    ''' </summary>
    ''' <returns></returns>
    Private Function BuildQuery() As SimpleRequest
        Dim sql As New StringBuilder

        sql.Append(" SELECT ")
        sql.Append(" CODE As Code, ")
        sql.Append(" DESCR As Descr ")
        sql.Append(" FROM APP_CODE WHERE ")

        sql.Append("TYPE = 'EVENT_CODE' ")
        sql.Append("AND SUBSYSTEM='FND' ")
        If Not String.IsNullOrEmpty(_EventMasterType) Then
            ' OPTION_1 holds a comma separated list, so the four patterns match the value as the
            ' whole list, the first entry, a middle entry or the last entry. For example, MTG
            ' matches "MTG", "MTG,SEM", "CON,MTG,SEM" and "CON,MTG". Entries must be separated by
            ' a bare comma, because none of the patterns allows a space next to it.
            sql.Append(String.Format("AND ((OPTION_1 like '{0}') OR (OPTION_1 like '{0},%') OR (OPTION_1 like '%,{0},%') OR (OPTION_1 like '%,{0}'))", _EventMasterType.Replace("'", "''")))
        End If

        Return New SimpleRequest(C_TABLE_NAME, sql.ToString, Nothing)
    End Function

#End Region

#Region " Table Definition "

    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = C_TABLE_NAME

    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Descr"

#End Region
#Region "Property "
    ''' <summary>
    ''' A constructor may overwrite this with Nothing. IsNullOrEmpty treats that the same as empty.
    ''' </summary>
    Private _EventMasterType As String = String.Empty
#End Region
End Class
'****************************************************************************************************
'Class                    - EventDetailMapTypeLookup 
'Sub Type                 - Lookup
'Descr                    - This looks up the MapType on the basis of eventdetailId and MapCategoryCode
'Basetable                - APP_CODE
'Table Alias              - APP_CODE
'Columns						
'   ValueMember           - CODE
'   ValueMember Alias     - Code
'   DisplayMember         - DESCR
'   DisplayMember Alias   -	Descr	
'Additional info         - NA
'Filters                  - While Calling the Eventdetailid and Mapcategorycode is Required
'Sort                     - NA
'****************************************************************************************************
<System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True), System.ComponentModel.TypeConverterAttribute(GetType(CodeConverter))>  _
Public Class EventDetailMapTypeLookUp
    Inherits Code
#Region " Constructors "
    ''' <summary>
    ''' This lists map type codes used in the product map for one event detail and one map category.
    ''' Both values go into the query and the cache key.
    ''' </summary>
    Public Sub New(oBusinessContext As BusinessContext, EventDetailId As Long, MapCategoryCode As String)
        MyBase.New(oBusinessContext)
        _EventDetailId = EventDetailId
        _MapCategoryCode = MapCategoryCode
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, EventDetailId As Long, MapCategoryCode As String)
        MyBase.New(Row, ColumnName)
        _EventDetailId = EventDetailId
        _MapCategoryCode = MapCategoryCode
    End Sub

    Public Sub New(oBusinessObject As BusinessObject, EventDetailId As Long, MapCategoryCode As String)
        _EventDetailId = EventDetailId
        _MapCategoryCode = MapCategoryCode
        _BusinessObject = oBusinessObject
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject, EventDetailId As Long, MapCategoryCode As String)
        MyBase.New(Row, ColumnName)
        _EventDetailId = EventDetailId
        _MapCategoryCode = MapCategoryCode
        _BusinessObject = oBusinessObject
    End Sub
#End Region
#Region " Code Details "
    ''' <summary>
    ''' The common name of this lookup instance. This is also used in the cached lookup hash code part.
    ''' </summary>
    ''' <value>The common name for this lookup.</value>
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Dim sb As New StringBuilder
            sb.Append(Me.GetType.FullName)
            sb.Append(_EventDetailId)
            ' The separator keeps the two filter values apart in the cache key. Without it, id 12
            ' with category "3X" and id 123 with category "X" would both end in "123X" and share
            ' one cached list.
            sb.Append("|")
            sb.Append(_MapCategoryCode)
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' A lookup that fills the underlying list using a Query.
    ''' </summary>
    Protected Overrides Sub FillList()
        Dim CodeSelect As SimpleRequest = BuildQuery()
        Me.Fill(CodeSelect, CodeSelect.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub

    ''' <summary>
    ''' Build the query to get the list of codes
    ''' </summary>
    ''' <returns></returns>
    Private Function BuildQuery() As SimpleRequest
        Dim sql As New StringBuilder
        sql.Append(" SELECT ")
        sql.Append(" CODE As Code, ")
        sql.Append(" DESCR As Descr ")
        sql.Append(" FROM APP_CODE WHERE ")
        sql.Append("TYPE = 'MAP_TYPE_CODE' ")
        sql.Append("AND SUBSYSTEM='FND' ")
        ' DEFAULT is excluded even when the product map uses it, so it is never offered as a
        ' choice.
        sql.Append("AND CODE <> 'DEFAULT' ")
        ' The detail id goes in as the digits of a Long, so it needs no quote doubling. The
        ' category is first replaced by an empty string when it is Nothing, so Replace is never
        ' called on Nothing. A missing category is then compared against an empty literal instead
        ' of being left out.
        sql.Append(String.Format("AND CODE IN (SELECT MAP_TYPE_CODE FROM FND_EVENT_PRODUCT_MAP WHERE FND_EVENT_DETAIL_ID = '{0}' AND MAP_CATEGORY_CODE ='{1}')", _EventDetailId.ToString, If(_MapCategoryCode, String.Empty).Replace("'", "''")))
        Return New SimpleRequest(C_TABLE_NAME, sql.ToString, Nothing)
    End Function

#End Region
#Region " Table Definition "
    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = C_TABLE_NAME

    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Descr"

#End Region
#Region "Property "
    Private _EventDetailId As Long
    ''' <summary>
    ''' This has no default and may be Nothing. The query builder substitutes an empty string.
    ''' </summary>
    Private _MapCategoryCode As String
#End Region
End Class
'****************************************************************************************************
'Class                    - EventDetailMapCategoriesLookup 
'Sub Type                 - Lookup
'Descr                    - This looks up the MapCategories based on the Eventdetailid
'Basetable                - APP_CODE
'Table Alias              - APP_CODE
'Columns						
'   ValueMember           - CODE
'   ValueMember Alias     - Code
'   DisplayMember         - DESCR
'   DisplayMember Alias   - Descr
'Additional info         - NA
'Filters                  - Eventdetailid
'Sort                     - NA
'****************************************************************************************************
<System.Serializable(), System.ComponentModel.TypeConverterAttribute(GetType(CodeConverter)), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>  _
Public Class EventDetailMapCategoriesLookUp
    Inherits Code

#Region " Constructors "

    ''' <summary>
    ''' This lists map category codes used in the product map for one event detail.
    ''' </summary>
    Public Sub New(oBusinessContext As BusinessContext, EventDetailId As Long)
        MyBase.New(oBusinessContext)
        _EventDetailId = EventDetailId
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, EventDetailId As Long)
        MyBase.New(Row, ColumnName)
        _EventDetailId = EventDetailId
    End Sub

    Public Sub New(oBusinessObject As BusinessObject, EventDetailId As Long)
        _EventDetailId = EventDetailId
        _BusinessObject = oBusinessObject
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject, EventDetailId As Long)
        MyBase.New(Row, ColumnName)
        _EventDetailId = EventDetailId
        _BusinessObject = oBusinessObject
    End Sub

#End Region

#Region " Code Details "

    ''' <summary>
    ''' The common name of this lookup instance. This is also used in the cached lookup hash code part.
    ''' </summary>
    ''' <value>The common name for this lookup.</value>
    Protected Overrides ReadOnly Property HashKey As String
        Get
            Dim sb As New StringBuilder
            sb.Append(Me.GetType.FullName)
            ' Only the detail id distinguishes entries. An unset id appends "0".
            sb.Append(_EventDetailId)
            Return sb.ToString
        End Get
    End Property

    ''' <summary>
    ''' A lookup that fills the underlying list using a Query.
    ''' </summary>
    Protected Overrides Sub FillList()
        Dim CodeSelect As SimpleRequest = BuildQuery()
        Me.Fill(CodeSelect, CodeSelect.SQL, C_TABLE_NAME, C_VALUE_MEMBER_NAME, C_DISPLAY_MEMBER_NAME, True, False)
    End Sub

    ''' <summary>
    ''' Build the query to get the list of codes
    ''' </summary>
    ''' <returns></returns>
    Private Function BuildQuery() As SimpleRequest
        Dim sql As New StringBuilder
        sql.Append(" SELECT ")
        sql.Append(" CODE As Code, ")
        sql.Append(" DESCR As Descr ")
        sql.Append(" FROM APP_CODE WHERE ")
        sql.Append("TYPE = 'MAP_CATEGORY_CODE' ")
        sql.Append("AND SUBSYSTEM='FND' ")
        sql.Append("AND CODE <> 'DEFAULT' ")
        ' Only categories that appear in the product map for this event detail are listed. An id
        ' with no map rows gives an empty list.
        sql.Append(String.Format("AND CODE IN (SELECT MAP_CATEGORY_CODE FROM FND_EVENT_PRODUCT_MAP WHERE FND_EVENT_DETAIL_ID = '{0}')", _EventDetailId.ToString))

        Return New SimpleRequest(C_TABLE_NAME, sql.ToString, Nothing)
    End Function

#End Region

#Region " Table Definition "

    Private Const C_TABLE_NAME As String = "APP_CODE"
    Private Const C_TABLE_ALIAS As String = C_TABLE_NAME

    Private Const C_VALUE_MEMBER_NAME As String = "CODE"
    Private Const C_VALUE_MEMBER_ALIAS As String = "Code"

    Private Const C_DISPLAY_MEMBER_NAME As String = "DESCR"
    Private Const C_DISPLAY_MEMBER_ALIAS As String = "Descr"

#End Region
#Region "Property "
    Private _EventDetailId As Long
#End Region
End Class
'****************************************************************************************************
'Class                    - FacilityRoomLookup
'Sub Type                 - Lookup
'Descr                    - This looks up the Facility_Room_Id in Mtg_Facility_Room Table based on Facility_Mast_Cust and Facility_Sub_Cust
'Basetable                - Mtg_Facility_Room
'Table Alias              - FacilityRoom
'Columns						
'   ValueMember           - Facility_Room_Id
'   ValueMember Alias     - Facility_Room_Id
'   DisplayMember         - Description
'   DisplayMember Alias   - Description
'Additional info         - NA
'Filters                  - "Facility_Mast_Cust'-Facilitly_Master_Customer'  Facility_Sub_Cust'-Facility_Sub_Customer"
'Sort                     - Facility_Room_Id
'****************************************************************************************************
<System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)>  _
Public Class FacilityRoomLookup
    Inherits Code
#Region " Constructors "
    ''' <summary>
    ''' With only a context and no parameters added here, the room query runs without customer
    ''' filters.
    ''' </summary>
    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' This form filters by a fixed master customer and sub customer, and no bound row columns are
    ''' involved.
    ''' </summary>
    Public Sub New(Row As DataRow, ColumnName As String, FacilityMasterCustomer As String, FacilitySubCustomer As Integer)
        MyBase.New(Row, ColumnName)
        Parameters.Add("FacilityMasterCustomer", FacilityMasterCustomer, False)
        ' The sub customer is kept as its string form, so the parameter collection holds only
        ' strings.
        Parameters.Add("FacilitySubCustomer", FacilitySubCustomer.ToString, False)
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

#End Region

    Protected Overrides Sub FillList()
        Dim oRequest As ISelectRequest = Nothing
        Dim oList As CodeList = Nothing
        Dim oResult As IQueryResult = Nothing
        Try
            oList = CType([Global].App.CodeCache.Fetch(Me.HashKey), CodeList)

            ' If List Is Empty
            If (oList.Count = 0) Then
                oRequest = New SelectRequest(C_CALLER_NAME)
                With oRequest

                    .Tables.Add(C_FACILITY_ROOM_TABLE, C_FACILITY_ROOM_ALIAS)

                    ' Select Columns
                    With .Tables(C_FACILITY_ROOM_TABLE).ResultColumns

                        .Add(C_FACILITY_ROOM_ID_NAME)
                        .Add(C_FACILITY_ROOM_DESCR_NAME)
                    End With

                    ' Set Parameters from Collection
                    ' Setting up query parameters
                    For Each oParameter As ICodeParameter In _Parameters
                        ' A column reference is read from the current bound row, and its Value is
                        ' the column name. Any other parameter supplies its Value directly as the
                        ' filter.
                        If (oParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value)) Then
                            ' Parameter names are lowercased before comparison. Names other than
                            ' the two facility customer keys add no filter.
                            If (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitymastercustomer")) Then
                                oRequest.Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_MASTER_CUST_NAME, C_FACILITY_ROOM_MASTER_CUST_NAME, _Row(oParameter.Value)))
                            ElseIf (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitysubcustomer")) Then
                                oRequest.Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_SUB_CUST_NAME, C_FACILITY_ROOM_SUB_CUST_NAME, _Row(oParameter.Value)))
                            End If
                        Else 'Else condition to handle if the value is Not binded to data but is a static value.
                            If (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitymastercustomer")) Then
                                oRequest.Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_MASTER_CUST_NAME, C_FACILITY_ROOM_MASTER_CUST_NAME, oParameter.Value))
                            ElseIf (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitysubcustomer")) Then
                                oRequest.Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_SUB_CUST_NAME, C_FACILITY_ROOM_SUB_CUST_NAME, oParameter.Value))
                            End If
                        End If
                    Next oParameter

                    ' Sort result
                    .OrderByColumns.Add(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_ID_NAME, True)
                End With

                ' Execute query
                oResult = [Global].App.Execute(oRequest)

                ' Populate List
                oList = New CodeList
                If ((oResult IsNot Nothing) AndAlso oResult.Success AndAlso (oResult.DataSet IsNot Nothing) AndAlso (oResult.DataSet.Tables IsNot Nothing)) Then
                    ' The result table is named after the caller name the request was built with.
                    ' The two constants must stay equal or no rows are read.
                    For Each row As DataRow In oResult.DataSet.Tables(C_CALLER_NAME).Rows
                        ' Room id and description are stored as strings, which is what the cached
                        ' list holds.
                        oList.Add(CStr(row(C_FACILITY_ROOM_ID_NAME)), CStr(row(C_FACILITY_ROOM_DESCR_NAME)))
                    Next row
                End If

                ' Cache result
                [Global].App.CodeCache.Store(Me.HashKey, oList)
            End If
        Finally
            ' Rows have already been copied into the list as strings, so clearing the data set
            ' here does not affect what was cached.
            If (oResult IsNot Nothing) Then
                If (oResult.DataSet IsNot Nothing) Then oResult.DataSet.Clear()
                If (oResult.ValidationMessages IsNot Nothing) Then oResult.ValidationMessages.Clear()
                oResult = Nothing
                oRequest = Nothing
            End If
        End Try
    End Sub

#Region " Table Definition "

    Private Const C_CALLER_NAME As String = "FacilityRoomLookup"

    Private Const C_FACILITY_ROOM_TABLE As String = "Mtg_Facility_Room"

    Private Const C_FACILITY_ROOM_ALIAS As String = "FacilityRoom"

    Private Const C_FACILITY_ROOM_ID_NAME As String = "Facility_Room_Id"

    Private Const C_FACILITY_ROOM_DESCR_NAME As String = "Description"

    Private Const C_FACILITY_ROOM_MASTER_CUST_NAME As String = "Facility_Mast_Cust"

    Private Const C_FACILITY_ROOM_SUB_CUST_NAME As String = "Facility_Sub_Cust"

#End Region

End Class

'****************************************************************************************************
'Class                    - FacilityRoomConfigurationLookup 
'Sub Type                 - Lookup
'Descr                    - Looks up the Facility Room Configuration based on Facility Room in Mtg_Room_Capacity table column Configuration_Code
'Basetable                - App_Code
'Table Alias              - AppCode
'Basetable 1              - Mtg_Room_Capacity
'Table Alias 1            - FacilityRoomCapacity
'Columns						
'   ValueMember           - Code
'   ValueMember Alias     - Code
'   DisplayMember         - Descr
'   DisplayMember Alias   - Descr	
'Additional info         - NA
'Filters                  - "Subsystem='MTG' AND Type='ROOM_CONFIGURATION', Facility_Mast_Cust, Facility_Sub_Cust, Facility_Room_Id"
'Sort                     - Facility_Room_Id
'****************************************************************************************************
<System.Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True)>  _
Public Class FacilityRoomConfigurationLookup
    Inherits Code

#Region " Constructors "

    Public Sub New(oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' The three room filters are fixed values, and the sub customer is stored as its string form.
    ''' </summary>
    Public Sub New(Row As DataRow, ColumnName As String, FacilityMasterCustomer As String, FacilitySubCustomer As Integer, FacilityRoomId As String)
        MyBase.New(Row, ColumnName)
        Parameters.Add("FacilityMasterCustomer", FacilityMasterCustomer, False)
        Parameters.Add("FacilitySubCustomer", FacilitySubCustomer.ToString, False)
        Parameters.Add("FacilityRoomId", FacilityRoomId, False)
    End Sub

    Public Sub New(Row As DataRow, ColumnName As String, oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        _BusinessObject = oBusinessObject
    End Sub

#End Region

    Protected Overrides Sub FillList()
        Dim oRequest As ISelectRequest = Nothing
        Dim oList As CodeList = Nothing
        Dim oResult As IQueryResult = Nothing
        Dim oJoin As ITableJoin
        Try
            oList = CType([Global].App.CodeCache.Fetch(Me.HashKey), CodeList)

            ' If List Is Empty
            If (oList.Count = 0) Then
                oRequest = New SelectRequest(C_CALLER_NAME)
                With oRequest

                    .Tables.Add(C_APP_CODE_TABLE, C_APP_CODE_ALIAS)
                    .Tables.Add(C_FACILITY_ROOM_TABLE, C_FACILITY_ROOM_ALIAS)

                    ' Select Columns
                    With .Tables(C_APP_CODE_TABLE).ResultColumns

                        .Add(C_CODE_NAME)
                        .Add(C_DESCR_NAME)
                        .Add(C_ACCESSPOINT_NAME)
                    End With

                    'TableJoin
                    oJoin = New TableJoin(C_JOIN_TYPE, C_APP_CODE_ALIAS, C_FACILITY_ROOM_ALIAS)
                    ' Define join columns
                    oJoin.ColumnJoins.Add(C_CODE_NAME, C_FACILITY_ROOM_CONFIGURATION_CODE)
                    .TableJoins.Add(oJoin)
                    ' Add fixed parameters
                    .Parameters.Add(New ParameterItem(C_APP_CODE_ALIAS, C_SUBSYSTEM, C_SUBSYSTEM, C_SUBSYSTEM_FOR_FACILITYROOMCONFIGURATION))
                    .Parameters.Add(New ParameterItem(C_APP_CODE_ALIAS, C_TYPE, C_TYPE, C_TYPE_FOR_FACILITYROOMCONFIGURATION))

                    ' Set Parameters from Collection
                    ' Setting up query parameters
                    For Each oParameter As ICodeParameter In _Parameters
                        If (oParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oParameter.Value)) Then
                            If (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitymastercustomer")) Then
                                .Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_MASTER_CUST_NAME, C_FACILITY_ROOM_MASTER_CUST_NAME, _Row(oParameter.Value)))
                            ElseIf (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitysubcustomer")) Then
                                .Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_SUB_CUST_NAME, C_FACILITY_ROOM_SUB_CUST_NAME, _Row(oParameter.Value)))
                            ElseIf (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilityroomid")) Then
                                .Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_ID_NAME, C_FACILITY_ROOM_ID_NAME, _Row(oParameter.Value)))
                            End If
                        Else 'Else condition to handle if the value is Not binded to data but is a static value.
                            If (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitymastercustomer")) Then
                                .Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_MASTER_CUST_NAME, C_FACILITY_ROOM_MASTER_CUST_NAME, oParameter.Value))
                            ElseIf (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilitysubcustomer")) Then
                                .Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_SUB_CUST_NAME, C_FACILITY_ROOM_SUB_CUST_NAME, oParameter.Value))
                            ElseIf (Common.Utilities.StringsEqual(oParameter.Name.ToLower(), "facilityroomid")) Then
                                .Parameters.Add(New ParameterItem(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_ID_NAME, C_FACILITY_ROOM_ID_NAME, oParameter.Value))
                            End If
                        End If
                    Next oParameter
                    ' Sort result
                    .OrderByColumns.Add(C_FACILITY_ROOM_ALIAS, C_FACILITY_ROOM_ID_NAME, True)
                End With

                ' Execute query
                oResult = [Global].App.Execute(oRequest)

                ' Populate List
                oList = New CodeList
                If ((oResult IsNot Nothing) AndAlso oResult.Success AndAlso (oResult.DataSet IsNot Nothing) AndAlso (oResult.DataSet.Tables IsNot Nothing)) Then
                    ' Only Code and Descr go into the list, and AccessPoint_Code is not copied.
                    For Each row As DataRow In oResult.DataSet.Tables(C_CALLER_NAME).Rows
                        oList.Add(CStr(row(C_CODE_NAME)), CStr(row(C_DESCR_NAME)))
                    Next row
                End If

                ' Cache result
                [Global].App.CodeCache.Store(Me.HashKey, oList)
            End If
        Finally
            If (oResult IsNot Nothing) Then
                If (oResult.DataSet IsNot Nothing) Then oResult.DataSet.Clear()
                If (oResult.ValidationMessages IsNot Nothing) Then oResult.ValidationMessages.Clear()
                oResult = Nothing
                oRequest = Nothing
            End If
        End Try
    End Sub

#Region " Table Definition "


    Private Const C_CALLER_NAME As String = "FacilityRoomConfigurationLookup"

    Private Const C_APP_CODE_TABLE As String = "App_Code"

    Private Const C_APP_CODE_ALIAS As String = "AppCode"

    Private Const C_FACILITY_ROOM_TABLE As String = "Mtg_Room_Capacity"

    Private Const C_FACILITY_ROOM_ALIAS As String = "FacilityRoomCapacity"

    Private Const C_CODE_NAME As String = "Code"

    Private Const C_DESCR_NAME As String = "Descr"

    Private Const C_ACCESSPOINT_NAME As String = "AccessPoint_Code"

    Private Const C_JOIN_TYPE As String = "Join"

    Private Const C_FACILITY_ROOM_CONFIGURATION_CODE As String = "Configuration_Code"

    Private Const C_SUBSYSTEM As String = "Subsystem"

    Private Const C_TYPE As String = "Type"

    Private Const C_SUBSYSTEM_FOR_FACILITYROOMCONFIGURATION As String = "MTG"

    Private Const C_TYPE_FOR_FACILITYROOMCONFIGURATION As String = "ROOM_CONFIGURATION"

    Private Const C_FACILITY_ROOM_ID_NAME As String = "Facility_Room_Id"

    Private Const C_FACILITY_ROOM_MASTER_CUST_NAME As String = "Facility_Mast_Cust"

    Private Const C_FACILITY_ROOM_SUB_CUST_NAME As String = "Facility_Sub_Cust"


#End Region
End Class
End Namespace
