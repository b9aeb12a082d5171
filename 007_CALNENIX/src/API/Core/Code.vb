Imports System.Text
Imports CALNENIX.Exceptions
Imports CALNENIX.Interfaces
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace API.Core
''' <summary>
''' A value type that combines the corresponding
''' value of a column that contains a Code data type, 
''' and the list of descriptions available.
''' Consumers of all Business Objects need instances 
''' of this class to set and return code values.
''' </summary>
''' <remarks>
''' Internally represents the Code value associated to a 
''' Business Object, and presents contextual information 
''' based on the list where the enumerator is limited.
''' </remarks>
<Serializable(), TypeConverter(GetType(CodeConverter)), ListBindable(True), Bindable(True)>
Public Class Code
    Implements ICode, IComparable

    ''' <summary>
    ''' Stores the reference to the DataRow where the value is stored.
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Protected _Row As DataRow
    ''' <summary>
    ''' Stores the reference to the column where the value is stored.
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Protected _ColumnName As String
    ''' <summary>
    ''' Caches the reference to the list where the Code is limited.
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Protected _List As CodeList
    ''' <summary>
    ''' Check if code validation should be skipped  
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Private _DisableValidation As Boolean
    ''' <summary>
    ''' Check if the code should be displayed as code or desc, if not from business object  
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Protected _DisplayAsCode As Boolean
    ''' <summary>
    ''' Stores the Parameter references to filter the list
    ''' where the code is limited.
    ''' </summary>
    ''' <remarks></remarks>
    <CLSCompliant(False)>
    Protected _Parameters As CodeParameterList

    'hold the value that will soon be set in the row
    <CLSCompliant(False)>
    Protected _NewCode As String

    <CLSCompliant(False)>
    Protected _BusinessObject As BusinessObject

    <CLSCompliant(False)>
    Protected _IsPrefetchCodes As Boolean

    <CLSCompliant(False)>
    Protected _IsObjectSetterCalled As Boolean = False

    <CLSCompliant(False)>
    Protected _BusinessContext As BusinessContext


#Region "  Shared   "


#End Region

#Region "  Public   "

    ''' <summary>
    ''' Initializes an instance of the Code class.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        Me._NewCode = String.Empty
        Me._Parameters = New CodeParameterList
    End Sub

    ''' <summary>
    ''' With a context the HashKey omits ":NULL", so this instance does not share a cached list with
    ''' context-free instances.
    ''' </summary>
    Public Sub New(ByVal oBusinessContext As BusinessContext)
        Me.New()
        Me._BusinessContext = oBusinessContext
    End Sub

    ''' <summary>
    ''' Initializes an instance of the Code class with Code.
    ''' </summary>
    ''' <param name="Code">Code value to be added.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Code As String)
        ' Without a row FindRow returns Nothing, so Code reads back this held value.
        Me.New()
        Me._NewCode = If(Code, String.Empty)
    End Sub

    ''' <summary>
    ''' Initializes an instance of the Code class with DataRow and column name.
    ''' </summary>
    ''' <param name="Row">DataRow that contains the column to be set.</param>
    ''' <param name="ColumnName">Column where the Code is being stored.</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Row As DataRow, ByVal ColumnName As String)
        Me.New()
        Me._Row = Row
        Me._ColumnName = ColumnName
        Me._NewCode = String.Empty
    End Sub

    ''' <summary>
    ''' Scans the stored row's table for a non-deleted row with the same hash code as the stored
    ''' row. If none matches, the loop ends holding the last non-deleted row visited. The stored row
    ''' itself is used only when the table has no non-deleted rows. Returns Nothing when there is no
    ''' stored row, or when it is deleted and no live row exists.
    ''' </summary>
    Private Function FindRow() As DataRow


        Dim correctRow As DataRow  'Need to identify the current row state 
        correctRow = Nothing
        Dim row As DataRow
        If Not (Me._Row Is Nothing) Then
            For Each row In Me._Row.Table.Rows   'For Edit Case
                If row.RowState <> DataRowState.Deleted Then
                    correctRow = row
                    If (correctRow.GetHashCode = Me._Row.GetHashCode) Then Exit For
                End If
            Next
            If correctRow Is Nothing AndAlso Not Me._Row.RowState = DataRowState.Deleted Then
                correctRow = Me._Row
            End If
        End If

        Return correctRow
    End Function

    ''' <summary>
    ''' Gets or sets the current value.
    ''' </summary>
    ''' <value>Code value stored as a string.</value>
    ''' <remarks></remarks>
    Public Overridable Property Code As String Implements ICode.Code
        Get
            ' A non-empty column value wins. Otherwise the list default is copied into _NewCode,
            ' but only when nothing is pending and the row is Added or Detached. Reading can
            ' therefore change state, and later reads keep returning the copied default.
            Dim correctRow As DataRow = FindRow()

            If Not correctRow Is Nothing Then
                ' The following condition checks if the row contains the 
                ' _ColumnName and if the value of the column is not DbNull before
                ' returning the column value.
                If _ColumnName = "" OrElse correctRow.IsNull(_ColumnName) OrElse CType(correctRow(_ColumnName), String).Length = 0 Then
                    ' If a valid value does not exist for the _ColumnName column,
                    ' continue with the execition of the code below.
                Else
                    If correctRow.IsNull(_ColumnName) Then
                        Return Me.List.DefaultCode
                    End If
                    Return CType(correctRow(_ColumnName), String)
                End If
            End If

            'Load Business Object Default Code
            If _NewCode.Length = 0 AndAlso Not Me.List.DefaultCode Is Nothing AndAlso Me.List.DefaultCode.Length > 0 AndAlso Not correctRow Is Nothing Then
                If correctRow.RowState = DataRowState.Added OrElse correctRow.RowState = DataRowState.Detached Then
                    _NewCode = Me.List.DefaultCode
                End If
            End If

            Return _NewCode
        End Get
        Set(ByVal Value As String)
            ' The row is not written here. The value is compared case-insensitively with the
            ' business object's current property value. Only when they differ is a new Code
            ' assigned through that property. Example: current "ABC" and value "abc" cause no
            ' assignment.
            Dim oPropInfo As Reflection.PropertyInfo = Me._BusinessObject.GetType.GetProperty(CType(Me._BusinessObject.Schema.GetColumnToPropertyMap(Me._ColumnName), String))
            If Not Me._BusinessObject Is Nothing Then
                ' A newly added object with a null column gets the list default in its source row
                ' before the comparison below.
                If Me._BusinessObject.ObjectState = BusinessObjectState.Added AndAlso Me._BusinessObject.SourceRow.IsNull(Me._ColumnName) AndAlso Not Me.List.DefaultCode Is Nothing AndAlso Me.List.DefaultCode.Length > 0 Then
                    Me._BusinessObject.SourceRow(Me._ColumnName) = Me.List.DefaultCode
                End If
            End If

            If String.Compare(CType(oPropInfo.GetValue(Me._BusinessObject, Nothing), ICode).Code, Value, True) <> 0 Then
                oPropInfo.SetValue(Me._BusinessObject, New Code(Value), Nothing)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Without a row or column name, the value is only held in _NewCode. With validation on, the
    ''' value passes through List.GetCode, and any exception stores DBNull, so an unusable value
    ''' clears the column instead of raising.
    ''' </summary>
    Protected Friend Sub SetCodeInternal(ByVal value As String)
        If Me._Row Is Nothing OrElse Me._ColumnName.Length = 0 Then
            Me._NewCode = value
        Else
            If Not Me._DisableValidation Then
                Try
                    Me._Row(Me._ColumnName) = CType(Me.List.GetCode(value), String)
                Catch ex As Exception
                    Me._Row(Me._ColumnName) = DBNull.Value
                End Try
            Else
                Me._Row(Me._ColumnName) = value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Validation is turned back on afterwards even if it was off before the call.
    ''' </summary>
    Public Sub ResetCodeValue() Implements ICode.ResetCodeValue
        Me.ValidateCode = False
        Me.Code = ""
        Me.ValidateCode = True
    End Sub

    ''' <summary>
    ''' Get the current code description OR
    ''' Set the value limiting the code to the corresponding list of
    ''' valid descriptions.
    ''' </summary>
    ''' <value>Code description stored as a string, if the string does not</value>
    ''' <remarks></remarks>
    Public Property Description() As String Implements ICode.Description
        Get
            ' The code itself is shown when the list does not resolve it to exactly the same
            ' string (case-sensitive) or when its description is empty. Example: a list mapping
            ' "ABC" to "Active" gives "Active" for "ABC" and "XYZ" for an unresolved "XYZ".
            Dim Desc As String = String.Empty

            ' Search and return the description for a given code.
            '///////////////////////////////////////////////////////////////////
            If Me.List.GetCode(Me.Code) = "" OrElse Me.List.GetCode(Me.Code) <> Me.Code Then
                Desc = Me.Code
            Else
                Dim strTmp As String = Me.List.GetDescription(Me.Code)
                If String.IsNullOrEmpty(strTmp) Then
                    Desc = Me.Code
                Else
                    Desc = strTmp
                End If
            End If
            Return Desc
        End Get
        Set(ByVal Value As String)
            ' Search and return the Code for a given description.
            '///////////////////////////////////////////////////////////////////
            Dim Cde As String = Me.List.GetCode(Value)
            ' An empty lookup result leaves the current code unchanged rather than clearing it.
            If Cde.Length > 0 Then
                Me.Code = Cde
            End If
        End Set
    End Property

    Public Property DisplayAsCode() As Boolean Implements ICode.DisplayAsCode
        Get
            Return Me._DisplayAsCode
        End Get
        Set(ByVal value As Boolean)
            Me._DisplayAsCode = value
        End Set
    End Property

    ''' <summary>
    ''' Retrieve the list of values available for the value in a dropdown grid.
    ''' </summary>
    ''' <value>List of standard application default values for this
    ''' type of column information.</value>
    ''' <remarks></remarks>
    Public Overridable ReadOnly Property List() As CodeList Implements ICode.List
        Get
            ' On a cache miss for a business object that has not prefetched yet, all of that
            ' object's application codes are loaded first and the object is marked as prefetched.
            ' This list is filled on its own only if its key is still missing after that. Without
            ' a business object, or after prefetch, FillList runs directly with prefetch mode off.
            Dim hKey As String = HashKey
            If Not hKey Is Nothing AndAlso hKey.Length > 0 AndAlso Not [Global].App.CodeCache.Contains(hKey) Then
                If Not Me._BusinessObject Is Nothing AndAlso Not Me._BusinessObject.IsCodesPrefetched Then
                    Me.PrefetchApplicationCodes()
                    Me._BusinessObject.IsCodesPrefetched = True
                    If Not [Global].App.CodeCache.Contains(hKey) Then
                        Me.FillList()
                    End If
                Else
                    ' If the parameters are not known at this time, then cannot prefetch code here, for eg screens
                    Me.IsPrefetchAppCodes = False
                    Me.FillList()
                End If
            End If
            Return CType([Global].App.CodeCache.Fetch(hKey), CodeList)
        End Get
    End Property

    Public Overridable ReadOnly Property Parameters() As CodeParameterList Implements ICode.Parameters
        Get
            Return Me._Parameters
        End Get
    End Property

    ''' <summary>
    ''' The key is the runtime type's full name, then ":NULL" when neither a context nor a business
    ''' object is set, then ":" and each parameter value. A column-reference parameter takes its
    ''' value from the row column it names, or "NULL". Example: parameters subsystem="MBR" and a
    ''' column reference to a null column give "&lt;TypeName&gt;:MBR:NULL". Codes of one type on
    ''' rows with different referenced values therefore use different lists.
    ''' </summary>
    Protected Overridable ReadOnly Property HashKey() As String Implements ICode.HashKey
        Get
            Dim KeyHash As New StringBuilder
            KeyHash.Append(MyBase.GetType.FullName)

            ' Add handling for prefetching application codes as we need to do this for business objects.
            If Me._BusinessContext Is Nothing AndAlso Me._BusinessObject Is Nothing Then
                KeyHash.Append(":NULL")
            End If

            If Not Me._Parameters Is Nothing Then
                Dim oParam As CodeParameter
                For Each oParam In Me._Parameters
                    KeyHash.Append(":")
                    If oParam.IsColumnReference Then
                        'Column References Are Stored in Row
                        If Me._Row Is Nothing OrElse Me._Row.IsNull(oParam.Value) Then
                            KeyHash.Append("NULL")
                        Else
                            KeyHash.Append(CType(Me._Row(oParam.Value), String))
                        End If
                    Else
                        'Parameter values are stored with the parameter
                        KeyHash.Append(oParam.Value)
                    End If
                Next
            End If
            Return KeyHash.ToString
        End Get
    End Property

    ''' <summary>
    ''' Validates that the list allows an specific value.
    ''' </summary>
    ''' <param name="Value">Code value to be validated.</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsValid(Optional ByVal Value As String = "") As Boolean Implements ICode.IsValid
        ' An empty value is valid, and so is a value the list does not find. Only a found entry
        ' with a non-empty code whose HasPermission is False is reported invalid, so this checks
        ' access rather than membership.
        Dim isvalideObj As Boolean = True

        ' Check if the entry is not null otherwise nullReferenceException will be thrown
        '
        If (Value.Length > 0) AndAlso (Me.List(Value) IsNot Nothing) Then
            ' Search and return the description for a given code if it was not found return ""
            '///////////////////////////////////////////////////////////////////

            If (Value.Length > 0) AndAlso (Me.List(Value).Code.Length > 0) AndAlso (Not CType(Me.List(Value), CodeEntry).HasPermission) Then
                isvalideObj = False
            End If
        End If

        Return isvalideObj
    End Function

    ''' <summary>
    ''' Override the origins .Net ToString method to convert the
    ''' Code value into string value.
    ''' </summary>
    ''' <returns>Current object value with Code or Description destination.</returns>
    ''' <remarks>This allows the native .Net code to work maually with an
    ''' OleDataAdapter or a manual binder to present the contents of a Code column.</remarks>
    Public Overrides Function ToString() As String Implements ICode.ToString
        ' This also decides what CodeConverter produces for binding. DisplayAsCode starts False,
        ' so the description is shown by default.
        If Me._DisplayAsCode Then
            Return Me.Code
        Else
            Return Me.Description
        End If
    End Function

    ''' <summary>
    ''' Exposed as the inverse of _DisableValidation, so a new instance validates by default.
    ''' </summary>
    Public Property ValidateCode() As Boolean Implements ICode.ValidateCode
        Get
            Return Not Me._DisableValidation
        End Get
        Set(ByVal Value As Boolean)
            Me._DisableValidation = Not Value
        End Set
    End Property

#End Region

#Region "  Protected   "

    Protected Overridable Sub SetDefaultCode()
    End Sub

    Protected Sub Fill(ByVal oRequest As IRequestSet, ByVal tableName As String, Optional ByVal isValid As Boolean = True, Optional ByVal addBlank As Boolean = False)
        ' Defaults the column names to "code" and "description".
        Me.Fill(oRequest, tableName, "code", "description", isValid, addBlank)
    End Sub

    ''' <summary>
    ''' With isValid False, an empty list is cached so later List reads find the key and do not
    ''' query again. Rows with a null code are skipped, and a null description falls back to the
    ''' code. Any failure is rethrown before the list is stored.
    ''' </summary>
    Protected Sub Fill(ByVal oRequest As IRequestSet, ByVal tableName As String, ByVal codeName As String, ByVal descName As String, Optional ByVal isValid As Boolean = True, Optional ByVal addBlank As Boolean = False)
        Dim index As Integer = 0
        If isValid Then
            Try
                ' Get the data
                Dim resultset As IResultSet = [Global].App.GetData(oRequest)
                Dim ds As DataSet = resultset.Unpack()
                Dim l As New CodeList
                If addBlank Then
                    l.Add(String.Empty, String.Empty)
                    index = 1
                End If
                Dim dr As DataRow
                For Each dr In ds.Tables(tableName).Rows
                    If Not dr.IsNull(codeName) Then
                        If dr.IsNull(descName) Then
                            l.Add(CType(dr(codeName), String), CType(dr(codeName), String))
                        Else
                            l.Add(CType(dr(codeName), String), CType(dr(descName), String))
                        End If
                        ' The access-point check runs only for the app_code and app_subcode
                        ' tables, matched case-insensitively, and only when the result has a
                        ' non-null AccessPoint_Code. The entry stays listed but is flagged without
                        ' permission.
                        If tableName.ToLower = "app_code" OrElse tableName.ToLower = "app_subcode" Then
                            If dr.Table.Columns.Contains("AccessPoint_Code") AndAlso Not dr.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(dr("AccessPoint_Code"), String)) Then
                                CType(l(index), CodeEntry).HasPermission = False
                            End If
                        End If
                        index += 1
                    End If
                Next
                index = 0
                [Global].App.CodeCache.Store(Me.HashKey, l)
            Catch ex As Exception
                Throw New CALNENIX.Exceptions.CalnenixException("Code.Fill: " + tableName + " " + ex.Message)
            End Try
        Else
            [Global].App.CodeCache.Store(Me.HashKey, New CodeList)
        End If
    End Sub

    ''' <summary>
    ''' Fills a Dropdown List based on the Select SQL Object
    ''' </summary>
    ''' <param name="Request"></param>
    ''' <param name="tableName"></param>
    ''' <param name="codeName"></param>
    ''' <param name="descName"></param>
    ''' <param name="isValid"></param>
    ''' <param name="addBlank"></param>
    ''' <remarks></remarks>
    Protected Sub Fill(ByVal Request As SqlObjects.ISelectRequest, ByVal tableName As String, ByVal codeName As String, ByVal descName As String, Optional ByVal isValid As Boolean = True, Optional ByVal addBlank As Boolean = False)
        Dim result As SqlObjects.IQueryResult = Nothing
        Dim l As CodeList = Nothing
        Dim index As Integer = 0
        If isValid Then
            Try
                ' Get the data
                result = [Global].App.Execute(Request)
                l = New CodeList
                If addBlank Then
                    l.Add(String.Empty, String.Empty)
                    index = 1
                End If
                ' A failed query or a result without tables still caches a list, which is empty or
                ' holds only the blank entry.
                If Not result Is Nothing AndAlso result.Success AndAlso Not result.DataSet Is Nothing AndAlso Not result.DataSet.Tables Is Nothing Then
                    Dim dr As DataRow
                    For Each dr In result.DataSet.Tables(tableName).Rows
                        If Not dr.IsNull(codeName) Then
                            If dr.IsNull(descName) Then
                                l.Add(CType(dr(codeName), String), CType(dr(codeName), String))
                            Else
                                l.Add(CType(dr(codeName), String), CType(dr(descName), String))
                            End If
                            If tableName.ToLower = "app_code" OrElse tableName.ToLower = "app_subcode" Then
                                If dr.Table.Columns.Contains("AccessPoint_Code") AndAlso Not dr.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(dr("AccessPoint_Code"), String)) Then
                                    CType(l(index), CodeEntry).HasPermission = False
                                End If
                            End If
                            index += 1
                        End If
                    Next
                    index = 0
                End If
                [Global].App.CodeCache.Store(Me.HashKey, l)
            Catch ex As Exception
                Throw New CALNENIX.Exceptions.CalnenixException("Code.Fill: " + tableName + " " + codeName + ", " + descName + " " + ex.Message)
            Finally
                ' Clearing the result's data runs on success and on failure alike.
                If Not result Is Nothing Then
                    If Not result.DataSet Is Nothing Then
                        result.DataSet.Clear()
                    End If
                    If Not result.ValidationMessages Is Nothing Then
                        result.ValidationMessages.Clear()
                    End If
                    result = Nothing
                End If

                Request = Nothing
            End Try
        Else
            [Global].App.CodeCache.Store(Me.HashKey, New CodeList)
        End If
    End Sub


    ''' <summary>
    ''' Fills a Dropdown List based on the Select SQL Object
    ''' </summary>
    ''' <param name="Request"></param>
    ''' <param name="tableName"></param>
    ''' <param name="codeName"></param>
    ''' <param name="descName"></param>
    ''' <param name="isValid"></param>
    ''' <param name="addBlank"></param>
    ''' <remarks></remarks>
    Protected Sub Fill(ByVal Request As DataAccess.SimpleRequest, ByVal sql As String, ByVal tableName As String, ByVal codeName As String, ByVal descName As String, Optional ByVal isValid As Boolean = True, Optional ByVal addBlank As Boolean = False)
        Dim index As Integer = 0
        If isValid Then
            Try
                ' Get the data
                Dim r As IResultSet = [Global].App.GetData(New DataAccess.SimpleRequest(tableName, sql, Nothing))
                Dim dt As System.Data.DataTable = r.Unpack().Tables(0)
                Dim l As New CodeList
                If addBlank Then
                    l.Add(String.Empty, String.Empty)
                    index = 1
                End If
                Dim dr As DataRow

                For Each dr In r.Unpack().Tables(0).Rows
                    If dr.Item(codeName) IsNot DBNull.Value Then
                        If dr.Item(descName) Is DBNull.Value Then
                            l.Add(CType(dr(codeName), String), CType(dr(codeName), String))
                        Else
                            l.Add(CType(dr(codeName), String), CType(dr(descName), String))
                        End If
                        If tableName.ToLower = "app_code" OrElse tableName.ToLower = "app_subcode" Then
                            If dr.Table.Columns.Contains("AccessPoint_Code") AndAlso Not dr.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(dr("AccessPoint_Code"), String)) Then
                                CType(l(index), CodeEntry).HasPermission = False
                            End If
                        End If
                        index += 1
                    End If
                Next
                index = 0
                [Global].App.CodeCache.Store(Me.HashKey, l)
            Catch ex As Exception
                Throw New CALNENIX.Exceptions.CalnenixException("Code.Fill: " + tableName + " " + codeName + ", " + descName + " " + ex.Message)
            End Try
        Else
            [Global].App.CodeCache.Store(Me.HashKey, New CodeList)
        End If
    End Sub

    ''' <summary>
    ''' Refills the ApplicationCode
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Protected Overridable Sub FillList()
        'Fill Cache Here, meant to be Overriden
        [Global].App.CodeCache.Store(Me.HashKey, New CodeList)
    End Sub

    ''' <summary>
    ''' Exposes the protected FillList through ICode so PrefetchApplicationCodes can fill the lists
    ''' of other Code instances.
    ''' </summary>
    Private Sub ICode_FillList() Implements ICode.FillList
        Me.FillList()
    End Sub

    ''' <summary>
    ''' Clears only this instance's references. _BusinessObject, _BusinessContext and lists already
    ''' in the global code cache are left as they are.
    ''' </summary>
    Protected Overridable Sub Dispose()
        Me._Row = Nothing
        Me._ColumnName = Nothing
        Me._List = Nothing
        Me._DisableValidation = False
        Me._DisplayAsCode = False
        Me._NewCode = Nothing
        Me._Parameters = Nothing
    End Sub

#End Region

#Region "  Interfaces  "

#Region "  IDisposable  "

    Private Sub IDisposable_Dispose() Implements IDisposable.Dispose
        Me.Dispose()
    End Sub

#End Region

    Public Overloads Sub SetCode(ByVal Value As String)
    End Sub

    Public Overloads Sub SetCode(ByVal Value As ICode)
    End Sub

    Public Overloads Sub SetCode(ByVal Value As ICodeEntry)
    End Sub
#End Region

#Region "  IComparable  "

    ''' <summary>
    ''' Nothing sorts before this instance. ICode values are compared by Code, not by the displayed
    ''' text, ignoring case, so "abc" and "ABC" compare as 0. Other objects are compared with their
    ''' ToString, and any exception there yields 1.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer Implements IComparable.CompareTo
        If obj Is Nothing Then Return 1
        Dim c As New CaseInsensitiveComparer
        If TypeOf obj Is ICode Then
            Return c.Compare(Me.Code, CType(obj, ICode).Code)
        Else
            Try
                Return c.Compare(Me.Code, obj.ToString)
            Catch ex As Exception
                Return 1
            End Try
        End If
    End Function

#End Region

    Public Property IsPrefetchAppCodes() As Boolean Implements ICode.IsPrefetchAppCodes
        Get
            Return Me._IsPrefetchCodes
        End Get
        Set(ByVal value As Boolean)
            Me._IsPrefetchCodes = value
        End Set
    End Property

    ''' <summary>
    ''' Used to find whether a code can be prefetched during load of businness object
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>Prefetching of a code is possible only if no host column is used,
    ''' like for accounting columns in a table. </remarks>
    Public ReadOnly Property CanPrefetch() As Boolean Implements ICode.CanPrefetch
        Get

            ' Returns True when there are no parameters. Returns False without a business object
            ' or with any column-reference parameter, because that value depends on a row. A
            ' "subsystem" parameter is matched as a case-sensitive substring of the comma-joined
            ' text, so its value must be upper case.
            If Me.Parameters.Count > 0 Then
                Dim oParam As ICodeParameter
                For Each oParam In Me.Parameters

                    If Me.BusinessObject Is Nothing OrElse oParam.IsColumnReference Then
                        Return False
                    End If

                    Dim permittedSubSystems As String = "MBR,INV,SUB,MTG,TRN,PCK,FND,ADV,XBT,CRT,MISC,FAC"
                    If oParam.Name.ToLower = "subsystem" AndAlso Not permittedSubSystems.Contains(oParam.Value) Then 'liability code is fetched based on account system invariant to subsystem

                        Return False

                    End If
                Next
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Processes a CodeRequestCollection and updates the CodeList
    ''' </summary>
    ''' <param name="CodeRequests"></param>
    ''' <remarks></remarks>
    Public Sub ExecuteCodeRequest(ByVal CodeRequests As SqlObjects.QueryRequestCollection, Optional ByVal IsBatchedReqests As Boolean = False) Implements ICode.ExecuteCodeRequest

        ' Non-batched, one list collects the rows of every result and is cached under this
        ' instance's HashKey at the end. Batched, each "applicationcodes" result and each result
        ' of another table gets its own list. That list is stored under the key at keyIndex in
        ' BusinessObject.HashKeyList, so results must come back in the same order the keys were
        ' added. "defaultcode" results do not advance keyIndex.
        Dim result As SqlObjects.QueryResultCollection = Nothing
        Dim l As CodeList = Nothing
        Dim applicationCodeDefault As String

        Dim appCode As String = Nothing
        Dim subSystemCode As String = Nothing
        Dim Codecolumn As String = Nothing
        Dim descColumn As String = Nothing
        Dim index As Integer
        Dim keyIndex As Integer


        Try

            result = [Global].App.Execute(CodeRequests)

            ' Code Request - prefetch App Code
            '
            '     If all the code request are batched before calling application then the index hardcoding causing issue problems when it makes a roundtrip to application
            '     we should replace hard coded with index number of request for Business object.
            '

            If Not IsBatchedReqests Then
                l = New CodeList
            End If
            Dim oResultSet As SqlObjects.IQueryResult
            index = 0
            For Each oResultSet In result
                If oResultSet.Success Then
                    If Not oResultSet.DataSet Is Nothing AndAlso Not oResultSet.DataSet.Tables Is Nothing Then

                        If oResultSet.DataSet.Tables(0).TableName.ToString.ToLower = "applicationcodes" Then

                            If IsBatchedReqests Then
                                ' Add result only if the reports processing is not batched. Otherwise get new instance.
                                l = New CodeList
                            End If

                            Dim dr As DataRow
                            For Each dr In oResultSet.DataSet.Tables("applicationcodes").Rows
                                If Not dr.IsNull("Code") Then
                                    If dr.IsNull("Descr") Then
                                        l.Add(CType(dr("Code"), String), CType(dr("Code"), String))
                                    Else
                                        l.Add(CType(dr("Code"), String), CType(dr("Descr"), String))
                                    End If

                                    ' If the custom query contains the AccessPoint_Code column in the result then do the permission check.
                                    If Not dr.IsNull("AccessPoint_Code") AndAlso Not [Global].Personas(BusinessContext.OrgId, BusinessContext.OrgUnitId).HasAccesspointPermission(CType(dr("AccessPoint_Code"), String)) Then
                                        CType(l(index), CodeEntry).HasPermission = False
                                    End If
                                    index += 1
                                End If
                            Next
                            index = 0
                            If IsBatchedReqests Then
                                appCode = CType(Me.BusinessObject.HashKeyList(keyIndex), String)
                                [Global].App.CodeCache.Store(appCode, l)
                            End If
                            keyIndex += 1
                        ElseIf oResultSet.DataSet.Tables(0).TableName.ToString.ToLower = "defaultcode" Then

                            If oResultSet.DataSet.Tables("defaultcode").Rows.Count > 0 Then

                                If Not oResultSet.DataSet.Tables("defaultcode").Rows(0).IsNull("Primary_Code") Then

                                    applicationCodeDefault = CType(oResultSet.DataSet.Tables("defaultcode").Rows(0)("Primary_Code"), String)
                                    l.DefaultCode = applicationCodeDefault

                                    ' The default is written straight into an added row, bypassing
                                    ' the validation in SetCodeInternal, when it is this instance's
                                    ' own (batched, the list just built is under appCode). It is
                                    ' also attached to the list being built.
                                    If Not Me._Row Is Nothing AndAlso Me._Row.RowState = DataRowState.Added AndAlso (Not IsBatchedReqests OrElse appCode = Me.HashKey) Then
                                        Me._Row(Me._ColumnName) = applicationCodeDefault
                                    End If
                                End If
                            End If
                        Else

                            If IsBatchedReqests AndAlso Me.BusinessObject.HashKeyList.Count > 0 Then
                                ' Add result only if the reports processing is not batched. Otherwise get new instance.
                                l = New CodeList

                                ' In batched mode a key entry has the form
                                ' "cacheKey,table,codeColumn,descColumn", for example
                                ' "K,T,code,descr". The second part names the table read below.
                                ' The string is split on commas, so the cache key itself cannot
                                ' contain a comma.
                                Dim applicationCodeKeys As String() = CType(Me.BusinessObject.HashKeyList(keyIndex), String).Split(","c)
                                appCode = applicationCodeKeys(0)
                                subSystemCode = applicationCodeKeys(1)
                                Codecolumn = applicationCodeKeys(2)
                                descColumn = applicationCodeKeys(3)

                            End If

                            Dim dr As DataRow
                            For Each dr In oResultSet.DataSet.Tables(subSystemCode).Rows
                                If Not dr.IsNull(Codecolumn) Then
                                    If dr.IsNull(descColumn) Then
                                        l.Add(CType(dr(Codecolumn), String), CType(dr(Codecolumn), String))
                                    Else
                                        l.Add(CType(dr(Codecolumn), String), CType(dr(descColumn), String))
                                    End If
                                End If
                            Next

                            If IsBatchedReqests Then
                                [Global].App.CodeCache.Store(appCode, l)
                            End If
                            keyIndex += 1
                        End If
                    End If
                Else
                    ' One unsuccessful result aborts the rest of the batch. Lists already stored
                    ' for earlier keys stay in the cache.
                    If oResultSet.UserFriendErrorMessage.Length > 0 Then
                        Throw New ApplicationException(oResultSet.UserFriendErrorMessage)
                    Else
                        Throw New ApplicationException("An unknown error has occured in the FillList Method of the AppCode Class.")
                    End If
                End If
            Next

            If Not IsBatchedReqests Then
                [Global].App.CodeCache.Store(Me.HashKey, l)
            End If

        Finally
            ' The request collection is emptied even when a result fails. PrefetchApplicationCodes
            ' passes the business object's own ApplicationCodeRequests, so that queue is empty
            ' afterwards and the same requests are not sent again. Every result's DataSet and
            ' validation messages are cleared too.
            If Not result Is Nothing Then

                For Each oResultSet As SqlObjects.IQueryResult In result

                    If Not oResultSet.DataSet Is Nothing Then
                        oResultSet.DataSet.Clear()
                    End If

                    If Not oResultSet.ValidationMessages Is Nothing Then
                        oResultSet.ValidationMessages.Clear()
                    End If
                Next
            End If

            If Not CodeRequests Is Nothing Then CodeRequests.Clear()
            result = Nothing
            CodeRequests = Nothing

        End Try


    End Sub

    ''' <summary>
    ''' Prefetches all application codes.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrefetchApplicationCodes()
        ' Aggregate input application codes for fetch.
        '

        Dim codeInfo As ICode
        Dim propInfo As ICodePropertyInfo

        For Each propInfo In _BusinessObject.Schema.CodeProperties
            If propInfo.Type Is GetType(AppCode) Then


                codeInfo = _BusinessObject.GetCodeInfo(propInfo)
                'Business Object specified codes are already prefetched,
                'And list is cached for the current user

                If Not [Global].App.CodeCache.Contains(codeInfo.HashKey) AndAlso codeInfo.CanPrefetch Then
                    codeInfo.BusinessObject = Me._BusinessObject
                    ' Prefetch mode is set before FillList so the fill can act on it. Queued
                    ' requests then run as one batch below.
                    codeInfo.IsPrefetchAppCodes = True
                    codeInfo.FillList()
                End If
            End If
        Next

        If Not _BusinessObject.ApplicationCodeRequests Is Nothing AndAlso _BusinessObject.ApplicationCodeRequests.Count > 0 Then
            ExecuteCodeRequest(_BusinessObject.ApplicationCodeRequests, True)
        End If

    End Sub

#Region " ICode Interface "

    ''' <summary>
    '''     Gets or sets the reference to the parent Business Object
    '''     for the current Code.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BusinessObject() As IBusinessObject Implements ICode.BusinessObject
        Get
            Return _BusinessObject
        End Get
        Set(ByVal value As IBusinessObject)
            Me._BusinessObject = CType(value, BusinessObject)
        End Set
    End Property

    ''' <summary>
    ''' Resolution order is the explicit context, then the business object's context, then a new
    ''' empty context, but only when no row is bound. A row-bound Code with neither a context nor a
    ''' business object throws here, including from the access-point checks in Fill.
    ''' </summary>
    Public ReadOnly Property BusinessContext As BusinessContext Implements ICode.BusinessContext
        Get
            If Not Me._BusinessContext Is Nothing Then
                Return Me._BusinessContext
            ElseIf Not Me.BusinessObject Is Nothing Then
                Return Me.BusinessObject.BusinessContext
            ElseIf Me._Row Is Nothing Then
                Return New BusinessContext
            Else
                Throw New Exception("BusinessObject not found for the Lookup " + Me.GetType.Name)
            End If
        End Get
    End Property

#End Region

End Class
End Namespace
