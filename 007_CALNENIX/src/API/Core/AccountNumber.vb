' Represents a general-ledger account code that is either bound to a DataRow column or held on its
' own. Its valid values are loaded from fgl_account_master into the shared code cache. The filter
' values (class code, function code, account and org id) live in the inherited _Parameters
' collection. FillList turns each non-empty one into a WHERE condition, and HashKey, after forcing
' in an org id, names the cache entry. List loads that entry only once FetchData is true, and the
' Code getter and setter switch FetchData on when they meet a code that needs the list.
Imports CALNENIX.API.Core
Imports CALNENIX.DataAccess

Namespace API.Core
<Serializable(), System.ComponentModel.TypeConverter(GetType(CALNENIX.API.Core.CodeConverter)), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
Public Class AccountNumber
    Inherits Code
    Implements IAccountNumber

    ''' <summary>
    ''' Gates loading: while False, List returns whatever the cache already holds and never queries
    ''' the database.
    ''' </summary>
    Private _FetchData As Boolean
    ''' <summary>
    ''' Standalone code with no row, so the Code property reads and writes the value only through
    ''' _NewCode.
    ''' </summary>
    Public Sub New(ByVal Code As String)
        MyBase.New()
        Me.DisplayAsCode = True
        _NewCode = Code
    End Sub

    Public Sub New(ByVal oBusinessContext As BusinessContext)
        MyBase.New(oBusinessContext)
    End Sub

    ''' <summary>
    ''' Binds to Row(ColumnName) and keeps the owning business object, which the Code setter needs
    ''' to find and update the mapped property by reflection.
    ''' </summary>
    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal oBusinessObject As BusinessObject)
        MyBase.New(Row, ColumnName)
        Me._BusinessObject = oBusinessObject
        Me._NewCode = String.Empty
        Me.DisplayAsCode = True

    End Sub
    
    ''' <summary>
    ''' The filter values given here become query conditions in FillList. An empty OrganizationID
    ''' adds no condition there unless the OrganizationID getter or HashKey has filled it from the
    ''' business context first.
    ''' </summary>
    Public Sub New(ByVal Row As System.Data.DataRow, ByVal ColumnName As String, ByVal AccountClassCode As String, ByVal AccountFunctionCode As String, ByVal Account As String, Optional ByVal OrganizationID As String = "")
        MyBase.New(Row, ColumnName)
        Parameters.Add("account_class_code", AccountClassCode, False)
        Parameters.Add("account_function_code", AccountFunctionCode, False)
        ' In FillList, a parameter marked IsColumnReference is compared against the bound row's
        ' value in the column it names, not against its own text.
        Parameters.Add("account", Account, True)
        Parameters.Add("org_id", OrganizationID)
        DisplayAsCode = True
    End Sub

    Public Property Account As String Implements IAccountNumber.Account
        Get
            ' Each getter creates a missing parameter as empty first, so the Item lookup that
            ' follows always finds the name.
            If Not _Parameters.Contains("account") Then
                _Parameters.Add("account", String.Empty, False)
            End If
            Return _Parameters.Item("account").Value
        End Get
        Set(Value As String)
            _Parameters.Add("account", Value, False)
        End Set
    End Property

    Public Property AccountClassCode As String Implements IAccountNumber.AccountClassCode
        Get
            If Not _Parameters.Contains("account_class_code") Then
                _Parameters.Add("account_class_code", String.Empty, False)
            End If
            Return _Parameters.Item("account_class_code").Value
        End Get
        Set(Value As String)
            _Parameters.Add("account_class_code", Value)
        End Set
    End Property

    Public Property AccountFunctionCode As String Implements IAccountNumber.AccountFunctionCode
        Get
            If Not _Parameters.Contains("account_function_code") Then
                _Parameters.Add("account_function_code", String.Empty, False)
            End If
            Return _Parameters.Item("account_function_code").Value
        End Get
        Set(Value As String)
            _Parameters.Add("account_function_code", Value, False)
        End Set
    End Property


    Public Property OrganizationID As String Implements IAccountNumber.OrganizationID
        Get
            If Not _Parameters.Contains("org_id") Then
                _Parameters.Add("org_id", String.Empty)
            End If
            ' An empty org id falls back to the business context's OrgId and is written back, so
            ' later reads, HashKey and FillList all see it. Without a context the value stays
            ' empty.
            If String.IsNullOrEmpty(_Parameters.Item("org_id").Value) AndAlso BusinessContext IsNot Nothing Then
                _Parameters.Add("org_id", BusinessContext.OrgId)
            End If
            Return _Parameters.Item("org_id").Value
        End Get
        Set(Value As String)
            _Parameters.Add("org_id", Value)
        End Set
    End Property

  Protected Overrides ReadOnly Property HashKey As String
    Get
      ' Forces an org id into the parameters before the base key is built, so lists for different
      ' organizations are cached under different keys.
      If _Parameters.Item("org_id") Is Nothing OrElse String.IsNullOrEmpty(OrganizationID) Then
        OrganizationID = BusinessContext.OrgId
      End If
      Return MyBase.HashKey
    End Get
  End Property
  Public Overrides ReadOnly Property List As CodeList
    Get
            Dim key As String = HashKey
      ' Loads only when the key is non-empty, is not yet cached and FetchData is on. Otherwise the
      ' cache's entry for the key is returned as it is, possibly empty.
      If key IsNot Nothing AndAlso key.Length > 0 AndAlso Not [Global].App.CodeCache.Contains(key) AndAlso _FetchData Then
        FillList()
      End If

      Return [Global].App.CodeCache.Fetch(key)
    End Get
  End Property
    Public Property FetchData() As Boolean Implements IAccountNumber.FetchData
        Get
            Return _FetchData
        End Get
        Set(ByVal value As Boolean)
            _FetchData = value
            ' Turning FetchData on loads the list immediately when the cached list for the current
            ' key is empty. Turning it off leaves the cache untouched.
            If _FetchData Then
                Dim key As String = HashKey()
                If [Global].App.CodeCache.Fetch(key).Count = 0 Then
                    FillList()
                End If
            End If
        End Set
    End Property
  Public Overrides Property Code As String
    Get
      ' When the row has no usable value, _NewCode is returned. For a new (Added) or Detached row,
      ' an empty _NewCode is first seeded with the list's DefaultCode, so new records start with
      ' the default.
      If _Row Is Nothing OrElse _ColumnName = "" OrElse _Row.IsNull(_ColumnName) OrElse CStr(_Row.Item(_ColumnName)).Length = 0 Then
        If _NewCode.Length = 0 AndAlso List.DefaultCode IsNot Nothing AndAlso List.DefaultCode.Length > 0 AndAlso _Row IsNot Nothing Then
          If _Row.RowState = DataRowState.Added OrElse _Row.RowState = DataRowState.Detached Then
            _NewCode = List.DefaultCode
          End If
        End If
        Return _NewCode
      Else
        If _Row.IsNull(_ColumnName) Then 'if value is null, return default value
          Return List.DefaultCode
        Else
          ' A stored code the list cannot resolve switches FetchData on, which loads the list if
          ' this key's cache entry is empty. The raw row value is returned either way.
          If List.GetCode(_Row.Item(_ColumnName)).Length = 0 Then
            FetchData = True
          End If
          Return _Row.Item(_ColumnName)
        End If

      End If
    End Get
    Set(ByVal value As String)
      If _Row Is Nothing OrElse _ColumnName.Length = 0 Then
        _NewCode = value
      Else 'row is available
        If Me.ValidateCode Then
          ' Runs only when the column is DBNull or holds a different value, so reassigning the
          ' same code changes nothing.
          If CBool((_Row.Item(_ColumnName) Is DBNull.Value) OrElse (Not _Row.Item(_ColumnName) = value)) Then
            Dim oPropertyInfo As Reflection.PropertyInfo
            Dim strOldValue As String = ""
            'save previous value, we'll use if we need to reset value
            If _Row.Item(_ColumnName) IsNot DBNull.Value Then strOldValue = _Row.Item(_ColumnName)
            _Row.Item(_ColumnName) = value 'need to set the value so the value exist in the list
            ' Any non-empty code triggers loading of the list, so the GetCode checks below run
            ' against fetched data.
            FetchData = Not String.IsNullOrEmpty(_Row.Item(_ColumnName))
            oPropertyInfo = _BusinessObject.GetType.GetProperty(_BusinessObject.Schema.GetColumnToPropertyMap.Item(_ColumnName))
            ' Required columns keep only codes the list knows. Example: the old value is 1000 and
            ' the new value 9999 is not in the list. The row goes back to 1000, normalized through
            ' GetCode if the list has it and otherwise restored as the raw old text.
            If _BusinessObject.Required(oPropertyInfo.Name) OrElse _BusinessObject.Schema.Item(oPropertyInfo.Name).IsRequired Then
              If List.GetCode(value).Length > 0 Then
                oPropertyInfo.SetValue(_BusinessObject, New Code(value), Nothing) ' need to update property info...
                _Row.Item(_ColumnName) = List.GetCode(value)
              Else
                If List.Count > 0 AndAlso List.GetCode(strOldValue).Length > 0 Then
                  oPropertyInfo.SetValue(_BusinessObject, New Code(strOldValue), Nothing) ' need to update property info...
                  _Row.Item(_ColumnName) = List.GetCode(strOldValue)
                Else
                  _Row.Item(_ColumnName) = strOldValue
                End If
              End If
            Else
              'update the PropertyInfo property
              oPropertyInfo.SetValue(_BusinessObject, New Code(value), Nothing)  ' update property info...
              'need to set the value after updating PropertyInfo since we are relying on a reference to the PropertyObject going down to the row.
              _Row.Item(_ColumnName) = List.GetCode(value)

            End If

          End If
        Else 'set column, don't validate because we might be setting code twice because first time setting code when data does not exist in the data table.
          ' With ValidateCode off, the raw value is written with no list lookup and no update of
          ' the business object.
          _Row.Item(_ColumnName) = value
        End If


      End If
    End Set
  End Property


  ''' <summary>
  ''' Builds one SELECT of active accounts (code, description, class, function and org) and adds a
  ''' condition for each non-empty parameter. It then passes the request set to the base Fill under
  ''' the name account, with org restriction on.
  ''' </summary>
  Protected Overrides Sub FillList()

      Dim selectRequest1 As SelectRequest
      Dim oRequestSet As CALNENIX.Interfaces.IRequestSet
      Dim sqlcondition As String
      Dim oCodeParameter As ICodeParameter
      Dim aryValues() As String
      Dim sqlValues As System.Text.StringBuilder
      Dim intCount As Integer
      Dim blnRestrictByOrg As Boolean
      oRequestSet = New RequestSet()
      blnRestrictByOrg = True
      selectRequest1 = New SelectRequest("account", Nothing)
      With selectRequest1
        .AddTable("fgl_account_master")
        .AddColumn("account as code")
        .AddColumn("description")
        .AddColumn("account_class_code")
        .AddColumn("account_function_code")
        .AddColumn("Org_Id")
        .AddCondition("active_flag='Y'")
        For Each oCodeParameter In _Parameters
          ' A comma makes the value a list, and each single quote is doubled. Example:
          ' account_class_code = A,B'C becomes account_class_code in ('A','B''C').
          If oCodeParameter.Value.IndexOf(",") > - 1 Then 'contains commas, thus a collection of values, therefore create an "in" condition
            aryValues = oCodeParameter.Value.Split(",")
            sqlValues = New System.Text.StringBuilder
            For intCount = 0 To aryValues.Length - 1
              sqlValues.Append("'" & aryValues(intCount).Replace("'", "''") & "'")
              If intCount < aryValues.Length - 1 Then
                sqlValues.Append(",")
              End If
            Next
            sqlcondition = oCodeParameter.Name & " in (" & sqlValues.ToString & ")"
            .AddCondition(sqlcondition)
          ElseIf oCodeParameter.Value.Length > 0 Then
            ' A column reference reads its value from the bound row. If there is no row or that
            ' column is null, the parameter's own text is compared instead.
            If oCodeParameter.IsColumnReference AndAlso _Row IsNot Nothing AndAlso Not _Row.IsNull(oCodeParameter.Value) Then
              .AddCondition(oCodeParameter.Name & "='" & CStr(_Row.Item(oCodeParameter.Value)).Replace("'", "''") & "'")
            Else
              .AddCondition(oCodeParameter.Name & "='" & oCodeParameter.Value.ToString.Replace("'", "''") & "'")
            End If
          End If
        Next
      End With
      oRequestSet.Add(selectRequest1)
      Fill(oRequestSet, "account", blnRestrictByOrg, False)
  End Sub

End Class
End Namespace
