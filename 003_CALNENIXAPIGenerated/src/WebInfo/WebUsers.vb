' Defines the collection type for web user records and the column, key and relationship layout
' those records map to. InitializeClass names the collection and resolves the concrete list and
' item types from their interfaces; InitializeSchema then builds one schema for the WEB_USER table
' and registers it. The schema's first two key columns, UserId and UserIdNum, are the same two
' values that Fill(UserId, UserIdNum) puts into the filter and that the Sequences relationship
' passes down to child rows. The typed Item, Add, AddNew, CreateNew and Remove members hand the
' work to the base collection and expose results as IWebUser.
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

''' <summary>
''' The attributes mark the collection as serializable and bindable as a list; the constructor
''' taking SerializationInfo and StreamingContext is the matching entry point for deserialization.
''' </summary>
<System.Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Description("A collection of WebUser objects."), System.ComponentModel.Bindable(True)> _
Public Class WebUsers
	Inherits BusinessObjectCollection
	Implements IWebUsers

#Region " Constructors "
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Passes an organization and organization-unit pair to the base collection.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	''' <summary>
	''' Takes a name and a parent business object; because InitializeClass only defaults an empty
	''' Name, a name passed here is kept.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
  ''' <summary>
  ''' Deserialization constructor; it only forwards both arguments to the base.
  ''' </summary>
  Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.New(info, context)
  End Sub
#End Region

#Region " Initialization / Schema "
  ''' <summary>
  ''' InitializeSchema reads _ListInterface.FullName, so it depends on this method having already
  ''' set _ListInterface.
  ''' </summary>
  Protected Overrides Sub InitializeClass()
    ' The default name is applied only when Name is empty, so a caller-supplied name is never
    ' overwritten.
    If Me.Name.Length = 0 Then Me.Name = "WebUsers"
		Me.CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
		Me._ListInterface = GetType(IWebUsers)
		' The concrete list and item types are looked up from their interfaces at run time rather
		' than fixed here, so whatever type the application registers for each interface is used.
		Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
		Me._ItemInterface = GetType(IWebUser)
		Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)
  End Sub

	Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebUser
		Get
			' An out-of-range index returns Nothing instead of raising an error: with three items,
			' indexes 0 to 2 return items, while -1 or 3 return Nothing. Callers must therefore
			' check the result for Nothing.
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return MyBase.Item(nIndex)
			Else
				Return Nothing
			End If
		End Get
	End Property
	''' <summary>
	''' Looks up records by the two key values that the schema marks as KeyPosition 1 and 2.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal UserId As String, ByVal UserIdNum As Int64)
    ' Reset clears earlier criteria, so only the two values added here are in the filter when the
    ' parameterless Fill runs.
    Me.Filter.Reset()
		Me.Filter.Add("UserId", UserId)
		Me.Filter.Add("UserIdNum", UserIdNum)
		Me.Fill()
	End Sub

	''' <summary>
	''' The returned index is Count minus one after the add. For example, adding to a collection of
	''' two items makes Count 3 and returns 2.
	''' </summary>
	Public Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebUser) As Integer
		MyBase.Add(Item)
		Return Me.Count - 1
	End Function
	Public Overloads Function AddNew() As IWebUser
		Return MyBase.AddNew()
	End Function
	''' <summary>
	''' Builds an object through BaseCreateNew and marks it as new before returning it typed as
	''' IWebUser.
	''' </summary>
	Public Overloads Function CreateNew() As IWebUser
		Dim bo As IBusinessObject = MyBase.BaseCreateNew()
		' Setting IsNewObjectFlag here is what separates an object from this method from one
		' loaded by Fill.
		bo.IsNewObjectFlag = True
		Return bo
	End Function
	Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebUser)
    MyBase.Remove(Item)
  End Sub
#End Region

  ''' <summary>
  ''' Builds the single schema for this collection, one property descriptor per column or
  ''' relationship, and adds it to Schemas as the last step.
  ''' </summary>
  Protected Overrides Sub InitializeSchema()
    Dim oSchema As ISchema
    oSchema = New Schema
    ' The schema is keyed by the list interface's full name, which is why _ListInterface must
    ' already be set.
    oSchema.Name = Me._ListInterface.FullName
    oSchema.ItemCaption = "Web User"
    oSchema.TableName = "WEB_USER"
    oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

    Dim oStringPropInfo As StringValuePropertyInfo
    Dim oLongPropInfo As LongValuePropertyInfo
    Dim oIntegerPropInfo As IntegerValuePropertyInfo
    Dim oDatePropInfo As DateValuePropertyInfo
    Dim oBooleanPropInfo As BooleanValuePropertyInfo
    Dim oCodePropInfo As CodePropertyInfo
    Dim oListPropInfo As ListPropertyInfo

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "UserId"
      .ColumnName = "USER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "User ID"
      .Description = "User ID"
      .IsValueType = True
      .IsRequired = True
      ' UserId is the first key column and is also flagged unique on its own, with at most 100
      ' characters.
      .Unique = True
      .KeyPosition = 1
      .PropertySequenceNumber = 4
      .MaxLength = 100
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "varchar"
    End With
    oSchema.Add(oStringPropInfo)

    oLongPropInfo = New LongValuePropertyInfo
    With oLongPropInfo
      .Name = "UserIdNum"
      .ColumnName = "USER_ID_NUM"
      .Type = GetType(Int64)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "User ID"
      .Description = "User ID"
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 2
      .DefaultValue = 0
      ' The bounds are eighteen nines either way, which lies inside the Int64 range, so any value
      ' that passes the check also fits the declared type.
      .MinValue = -999999999999999999
      .MaxValue = 999999999999999999
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "numeric"
    End With
    oSchema.Add(oLongPropInfo)

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "Password"
      .ColumnName = "PASSWORD"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Password"
      .Description = "Password"
      .IsValueType = True
      .IsRequired = True
      ' Password is the only property in this schema flagged Encrypted; its MaxLength is 60.
      .Encrypted = True
      .PropertySequenceNumber = 5
      .MaxLength = 60
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "varchar"
    End With
    oSchema.Add(oStringPropInfo)

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "MasterCustomerId"
      .ColumnName = "MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Customer ID"
      .Description = "Customer ID"
      .IsValueType = True
      .IsRequired = True
      .PropertySequenceNumber = 1
      ' The length is not fixed here but read from the application's runtime parameters each time
      ' the schema is built.
      .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      ' The value is uppercased and padded on the left with the character "0", with an empty
      ' prefix. For example, with a configured length of 8, "123" would be stored as "00000123".
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.LeftSide
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "CUSTOMER_ID"
    End With
    oSchema.Add(oStringPropInfo)

    oIntegerPropInfo = New IntegerValuePropertyInfo
    With oIntegerPropInfo
      .Name = "SubCustomerId"
      .ColumnName = "SUB_CUSTOMER_ID"
      .Type = GetType(Int32)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Sub ID"
      .Description = "Sub ID"
      .IsValueType = True
      .IsRequired = True
      .PropertySequenceNumber = 2
      .MinValue = 0
      ' SubCustomerId is limited to 0 through 999.
      .MaxValue = 999
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "SUB_SEQUENCE"
    End With
    oSchema.Add(oIntegerPropInfo)

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      ' AddedBy is required, but ChangedBy further down is not; both are uppercased and limited to
      ' 20 characters.
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "USER_ID"
    End With
    oSchema.Add(oStringPropInfo)

    oDatePropInfo = New DateValuePropertyInfo
    With oDatePropInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "datetime"
    End With
    oSchema.Add(oDatePropInfo)

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Modified By"
      .Description = "Modified By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "USER_ID"
    End With
    oSchema.Add(oStringPropInfo)

    oDatePropInfo = New DateValuePropertyInfo
    With oDatePropInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Modified On"
      .Description = "Modified On"
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "datetime"
    End With
    oSchema.Add(oDatePropInfo)

    oLongPropInfo = New LongValuePropertyInfo
    With oLongPropInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Int64)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Concurrency ID"
      .Description = "Concurrency ID"
      .IsValueType = True
      .DefaultValue = 0
      .MinValue = 0
      ' ConcurrencyId defaults to 0 and is bounded from 0 to twelve nines, so it cannot be
      ' negative.
      .MaxValue = 999999999999
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "CONCURRENCY_ID"
    End With
    oSchema.Add(oLongPropInfo)

    oDatePropInfo = New DateValuePropertyInfo
    With oDatePropInfo
      .Name = "LastLoginDate"
      .ColumnName = "LAST_LOGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Last Login"
      .Description = "Last Login"
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "datetime"
    End With
    oSchema.Add(oDatePropInfo)

    oBooleanPropInfo = New BooleanValuePropertyInfo
    With oBooleanPropInfo
      .Name = "DisableLoginFlag"
      .ColumnName = "DISABLE_LOGIN_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Disable Login"
      .Description = "Disable Login"
      .IsValueType = True
      ' This flag and the other YES_NO flags below all default to False.
      .DefaultValue = False
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(oBooleanPropInfo)

    oBooleanPropInfo = New BooleanValuePropertyInfo
    With oBooleanPropInfo
      .Name = "AvailableWebFlag"
      .ColumnName = "AVAILABLE_WEB_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Available To Web"
      .Description = "Available To Web"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(oBooleanPropInfo)

    oBooleanPropInfo = New BooleanValuePropertyInfo
    With oBooleanPropInfo
      .Name = "MembersOnlyFlag"
      .ColumnName = "MEMBERS_ONLY_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Members Only"
      .Description = "Members Only"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(oBooleanPropInfo)

    oDatePropInfo = New DateValuePropertyInfo
    With oDatePropInfo
      .Name = "DirectoryStartDate"
      .ColumnName = "DIRECTORY_START_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Begin Date"
      .Description = "Begin Date"
      .IsValueType = True
      ' DirectoryStartDate is required, while DirectoryEndDate is optional.
      .IsRequired = True
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "datetime"
    End With
    oSchema.Add(oDatePropInfo)

    oDatePropInfo = New DateValuePropertyInfo
    With oDatePropInfo
      .Name = "DirectoryEndDate"
      .ColumnName = "DIRECTORY_END_DATE"
      .Type = GetType(Date)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "End Date"
      .Description = "End Date"
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "datetime"
    End With
    oSchema.Add(oDatePropInfo)

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "Comments"
      .ColumnName = "COMMENTS"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Comments"
      .Description = "Comments"
      .IsValueType = True
      .MaxLength = 2000
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "COMMENTS_LONG"
    End With
    oSchema.Add(oStringPropInfo)

    oBooleanPropInfo = New BooleanValuePropertyInfo
    With oBooleanPropInfo
      .Name = "IsPasswordChangeRequired"
      .ColumnName = "PASSWORD_CHANGE_REQ_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Require Password Change?"
      .Description = "Require Password Change?"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "YES_NO"
    End With
    oSchema.Add(oBooleanPropInfo)

    oStringPropInfo = New StringValuePropertyInfo
    With oStringPropInfo
      .Name = "HintAnswer"
      .ColumnName = "HINT_ANSWER"
      .Type = GetType(String)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Hint Answer"
      ' HintAnswer has an empty Description and, unlike the other string columns, sets no
      ' MaxLength.
      .Description = ""
      .IsValueType = True
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "varchar"
    End With
    oSchema.Add(oStringPropInfo)

    oIntegerPropInfo = New IntegerValuePropertyInfo
    With oIntegerPropInfo
      .Name = "LoginTried"
      .ColumnName = "LOGIN_TRIED"
      .Type = GetType(Int32)
      .PropertyType = PropertyTypeEnum.StandardValue
      .Caption = "Login Tried"
      .Description = "Login Tried"
      .IsValueType = True
      ' LoginTried defaults to 0 and has no MinValue or MaxValue.
      .DefaultValue = 0
      .AccessModifier = AccessModifiers.PublicPrim
      .TypeRef = "int"
    End With
    oSchema.Add(oIntegerPropInfo)

    oCodePropInfo = New CodePropertyInfo
    With oCodePropInfo
      .Name = "PreferredLanguage"
      .ColumnName = "PREFERRED_LANGUAGE"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.StandardCode
      ' PreferredLanguage is a code property of type AppLanguage and adds no code parameters.
      .Type = GetType(AppLanguage)
      .Caption = "Preferred Language"
      .Description = "Preferred Language"
      .AccessModifier = AccessModifiers.PublicPrim
    End With
    oSchema.Add(oCodePropInfo)

    oCodePropInfo = New CodePropertyInfo
    With oCodePropInfo
      .Name = "HintQuestionCode"
      .ColumnName = "HINT_QUESTION"
      .IsValueType = True
      .PropertyType = PropertyTypeEnum.StandardCode
      .Type = GetType(AppCode)
      .Caption = "Hint Question"
      .Description = ""
      .AccessModifier = AccessModifiers.PublicPrim
      ' The two parameters, Subsystem "CUS" and Type "HINT_QUESTION", narrow the AppCode values
      ' this property draws from.
      .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
      .Parameters.Add(New CodeParameter("Type", "HINT_QUESTION", False))
    End With
    oSchema.Add(oCodePropInfo)

    ' Sequences is a child list rather than a column, so it sets no ColumnName.
    oListPropInfo = New ListPropertyInfo
    With oListPropInfo
      .Name = "Sequences"
      .Type = GetType(IWebUserSequences)
      .PropertyType = PropertyTypeEnum.ListValue
      .Caption = ""
      .Description = ""
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(IWebUserSequences)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 0
      ' Both parent key values, UserId and UserIdNum, are copied from parent to child, so each
      ' child row carries the same two-part key as its user.
      .Relationship.Add(New RelationshipPair("UserId", "UserId", True, Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New RelationshipPair("UserIdNum", "UserIdNum", True, Enumerations.ValuePropogationFlags.ParentToChild))
      .AccessModifier = AccessModifiers.PublicPrim
    End With
    oSchema.Add(oListPropInfo)

    oListPropInfo = New ListPropertyInfo
    With oListPropInfo
      ' BillMeUser joins on the customer pair MasterCustomerId and SubCustomerId, not on the user
      ' key. Its Type is the single-item interface IWebUserBillme, while the target collection is
      ' IWebUserBillmes.
      .Name = "BillMeUser"
      .Type = GetType(IWebUserBillme)
      .PropertyType = PropertyTypeEnum.ListValue
      .Caption = "Bill Me User"
      .Description = "Bill Me User"
      .IsValueType = False
      .Relationship.TargetCollectionInterface = GetType(IWebUserBillmes)
      .Relationship.MinOccurs = 0
      .Relationship.MaxOccurs = 1
      .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
      .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, Enumerations.ValuePropogationFlags.ParentToChild))
      ' MaxOccurs 1 together with OneToOne allows at most one related record per user.
      .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
      .AccessModifier = AccessModifiers.PublicPrim
    End With
    oSchema.Add(oListPropInfo)

    Me.Schemas.Add(oSchema)

  End Sub

  ''' <summary>
  ''' Shared, so callers can get property descriptors without creating a collection.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
    Dim oType As Type = CType([Global].App.GetAPITypeForInterface(GetType(IWebUser)), Type)
    ' Looks for a public static PropertyDescriptors method on the resolved item type;
    ' FlattenHierarchy makes inherited static methods count as well.
    Dim oMethod As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
    If oMethod Is Nothing Then
      ' If the item type has no such method, the descriptors come from TypeDescriptor instead.
      Return ComponentModel.TypeDescriptor.GetProperties(oType)
    Else
      ' The method is invoked with no target and no arguments, because it was found as a static
      ' method.
      Return CType(oMethod.Invoke(Nothing, Nothing), ComponentModel.PropertyDescriptorCollection)
    End If
  End Function


End Class
End Namespace
