' Holds a typed list of a user's favorite-application records on top of BusinessObjectCollection,
' converting between the item interface and IBusinessObject in each typed member. InitializeClass
' picks a default name and resolves concrete list and item types from their interfaces through
' App.GetAPITypeForInterface. InitializeSchema builds one schema that ties each item property to a
' column of PSM_USER_FAVORITE_APPLICATION. It reads _ListInterface, so InitializeClass must run
' first. Fill by id resets the shared Filter, adds one criterion and runs the base fetch, while
' Fill by user id always throws.
Imports CALNENIX.API.Core
Imports System.ComponentModel

Namespace PersonaSecurityInfo
''' <summary>
''' Marks the collection as serializable and as bindable as a list, so data-binding consumers can
''' treat it as a list source.
''' </summary>
<Serializable(), Bindable(True), Description("A collection of Persona Security User Favorite Application objects"), ComponentModel.ListBindable(True)> _
Public Class PersonaSecurityUserFavoriteApplications
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplications

#Region  " Constructors "
	''' <summary>
	''' Adds no setup of its own; all initialization comes from the base constructor.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub
	''' <summary>
	''' Passes the organization and organization unit scope through to the base collection
	''' unchanged.
	''' </summary>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
		MyBase.New(OrgId, OrgUnitId)
	End Sub
	''' <summary>
	''' A name passed here survives InitializeClass, which only assigns the default name when Name
	''' is empty.
	''' </summary>
	Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
		MyBase.New(Name, ParentObject)
	End Sub
	''' <summary>
	''' Used when the collection is rebuilt from serialized data; the stored info and context go
	''' straight to the base class.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub

	''' <summary>
	''' Sets the type information the rest of the class depends on. The default name is applied only
	''' when Name has zero length, so a caller-supplied name is kept. _ListInterface must be set
	''' here before InitializeSchema runs, because the schema takes its name from
	''' _ListInterface.FullName.
	''' </summary>
	Protected Overrides Sub InitializeClass()
		If Me.Name.Length = 0 Then
			Me.Name = "PersonaSecurityUserFavoriteApplications"
		End If
		' Places this collection in the PersonaSecurityInfo namespace grouping.
		CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
		_ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplications)
		' Resolves the concrete list type from the interface rather than referencing a class
		' directly.
		_ListType = App.GetAPITypeForInterface(_ListInterface)
		_ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication)
		' The concrete item type is likewise looked up from the item interface, so the object
		' actually created depends on App's mapping.
		_ItemType = App.GetAPITypeForInterface(_ItemInterface)
	End Sub

#End Region
	
#Region " Public Properties "
	''' <summary>
	''' Shadows the base indexer so callers get the typed item interface without casting. An index
	''' outside 0 to Items.Count - 1 returns Nothing instead of raising an error; with three items,
	''' indexes -1 and 3 both return Nothing.
	''' </summary>
	Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication
		Get
			If nIndex >= 0 And nIndex < Me.Items.Count Then
				Return CType(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication)
			End If
			Return Nothing
		End Get
	End Property

#End Region

	''' <summary>
	''' Filter.Reset runs first so that criteria left from an earlier fill cannot combine with the
	''' new id. The id is sent as text through CStr, so 42 becomes "42". The parameterless Fill then
	''' performs the fetch using the shared Filter.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal PersonaSecurityUserFavoriteApplicationId As Long)
		'-- Reset critiera.

		Filter.Reset()
		'-- Add selection criteria.

		Filter.Add("PersonaSecurityUserFavoriteApplicationId", CStr(PersonaSecurityUserFavoriteApplicationId))
		'-- Do the fetch.

		Fill()
	End Sub
	''' <summary>
	''' After the base Add, the method returns Count - 1, the last position; adding to a list of two
	''' items returns 2.
	''' </summary>
	Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication) As Integer
		MyBase.Add(CType(Item, IBusinessObject))
		Return Count - 1
	End Function

	''' <summary>
	''' Shadows the base AddNew and returns the base result cast to the item interface.
	''' </summary>
	Public Shadows Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication
		Return CType(MyBase.AddNew, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication)
	End Function
	''' <summary>
	''' Builds the item through BaseCreateNew and sets IsNewObjectFlag to True before returning it
	''' typed. No add to this list happens in this method.
	''' </summary>
	Public Shadows Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication
		Dim InterfaceObject As IBusinessObject = MyBase.BaseCreateNew()
		InterfaceObject.IsNewObjectFlag = True
		Return CType(InterfaceObject, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication)
	End Function

	''' <summary>
	''' Casts the typed item back to IBusinessObject so the base removal logic handles it.
	''' </summary>
	Public Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication)
		MyBase.Remove(CType(Item, IBusinessObject))
	End Sub

	''' <summary>
	''' Every call throws NotImplementedException, so callers needing a fill by user id must use the
	''' base layer method instead.
	''' </summary>
	Public Overridable Overloads Sub Fill(ByVal UserID As String)
		Throw New NotImplementedException(" Fill is not implemeted in the generated layer.  Please use the base layer method.")
	End Sub
#Region " Schema Initialization "
	''' <summary>
	''' Builds the complete metadata for one item and registers it with Schemas. Property infos are
	''' added in the order written here. The schema name comes from _ListInterface, which
	''' InitializeClass must already have set.
	''' </summary>
	Protected Overrides Sub InitializeSchema()
        Dim vProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim dProp As CALNENIX.API.Core.DateValuePropertyInfo
        Dim LastModifiedProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim LastModifiedDateProp As CALNENIX.API.Core.DateValuePropertyInfo
        Dim sProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim cProp As CALNENIX.API.Core.CodePropertyInfo
        Dim qProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim lProp As CALNENIX.API.Core.LongValuePropertyInfo
        Dim cmdSchemeProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim cmdTypeProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim comProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim intProp As CALNENIX.API.Core.IntegerValuePropertyInfo
        Dim OrgProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim OrgUnitProp As CALNENIX.API.Core.StringValuePropertyInfo
        Dim Schema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Persona Security User Favorite Application"
        Schema.TableName = "PSM_USER_FAVORITE_APPLICATION"
        Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

        ' This is the only property with a KeyPosition, so it alone forms the key. It is
        ' auto-numbered and generated upfront. Its range of -999999999999 to 999999999999 allows
        ' twelve digits on each side of zero.
        Dim PersonaSecurityUserFavoriteApplicationIdProp As New CALNENIX.API.Core.LongValuePropertyInfo
        With PersonaSecurityUserFavoriteApplicationIdProp
            .Name = "PersonaSecurityUserFavoriteApplicationId"
            .ColumnName = "PSM_USER_FAVORITE_APPLICATION_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Persona Security User Favorite Application Id"
            .Description = "Persona Security User Favorite Application Id"
            .IsValueType = True
            .IsAutoNumbered = True
            .IsNumberGeneratedUpfront = True
            .IsRequired = True
            .KeyPosition = 1
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        Schema.Add(PersonaSecurityUserFavoriteApplicationIdProp)

        ' OrganizationId
        OrgProp = New CALNENIX.API.Core.StringValuePropertyInfo
        ' Organization Id is required, limited to 8 characters and uppercased. Organization Unit
        ' Id below shares the same rules and the same ORG TypeRef.
        With OrgProp
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Organization Id"
            .Description = "Organization Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrgProp)

        ' OrganizationUnitId
        OrgUnitProp = New Core.StringValuePropertyInfo
        With OrgUnitProp
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Organization Unit Id"
            .Description = "Organization Unit Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "ORG"
        End With
        Schema.Add(OrgUnitProp)

        ' UserId
        vProp = New CALNENIX.API.Core.StringValuePropertyInfo
        ' UserId follows the 20-character, uppercase USER_ID shape that AddedBy and ChangedBy also
        ' use.
        With vProp
            .Name = "UserId"
            .ColumnName = "USER_ID"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "User Id"
            .Description = "User Id"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(vProp)

        ' Caption
        sProp = New CALNENIX.API.Core.StringValuePropertyInfo
        ' The caption is required and capped at 50 characters, with no capitalization rule.
        With sProp
            .Name = "Caption"
            .ColumnName = "CAPTION"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Caption"
            .Description = "Caption"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With
        Schema.Add(sProp)

        ' Command
        comProp = New CALNENIX.API.Core.StringValuePropertyInfo
        ' Command is not marked required and allows up to 2000 characters.
        With comProp
            .Name = "Command"
            .ColumnName = "COMMAND"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Command"
            .Description = "Command"
            .IsValueType = True
            .MaxLength = 2000
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SQLSTATEMENT"
        End With
        Schema.Add(comProp)

        ' Display Order
        intProp = New CALNENIX.API.Core.IntegerValuePropertyInfo
        ' DisplayOrder is required and limited to -999 through 999, so values such as 1000 fall
        ' outside the range.
        With intProp
            .Name = "DisplayOrder"
            .ColumnName = "DISPLAY_ORDER"
            .Type = GetType(Integer)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Display Order"
            .Description = "Display Order"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(intProp)

        ' ActiveFlag
        Dim BProp As New CALNENIX.API.Core.BooleanValuePropertyInfo
        ' ActiveFlag has no IsRequired setting but defaults to True.
        With BProp
            .Name = "ActiveFlag"
            .ColumnName = "ACTIVE_FLAG"
            .Type = GetType(Boolean)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Active"
            .Description = "Active"
            .IsValueType = True
            .DefaultValue = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "YES_NO"
        End With
        Schema.Add(BProp)

        ' AddedBy
        vProp = New CALNENIX.API.Core.StringValuePropertyInfo
        With vProp
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Added By"
            .Description = "Added By"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(vProp)

        ' AddedOn
        dProp = New CALNENIX.API.Core.DateValuePropertyInfo
        ' The default comes from Date.Today.Date evaluated while this method runs, so the default
        ' date is fixed when the schema is built.
        With dProp
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Added On"
            .Description = "Added On"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = Date.Today.Date
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(dProp)

        ' ChangedBy
        LastModifiedProp = New CALNENIX.API.Core.StringValuePropertyInfo
        ' ChangedBy is not required, unlike AddedBy, and ChangedOn below has no default, unlike
        ' AddedOn.
        With LastModifiedProp
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Changed By"
            .Description = "Changed By"
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "USER_ID"
        End With
        Schema.Add(LastModifiedProp)

        ' ChangedOn
        LastModifiedDateProp = New CALNENIX.API.Core.DateValuePropertyInfo
        With LastModifiedDateProp
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Changed On"
            .Description = "Changed On"
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "datetime"
        End With
        Schema.Add(LastModifiedDateProp)

        ' ConcurrencyId
        lProp = New CALNENIX.API.Core.LongValuePropertyInfo
        ' ConcurrencyId is required, defaults to 0, and uses the same twelve-digit range as the
        ' key.
        With lProp
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Concurrency Id"
            .Description = "Concurrency Id"
            .IsValueType = True
            .IsRequired = True
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = Enumerations.AccessModifiers.Public
            .TypeRef = "CONCURRENCY_ID"
        End With
        Schema.Add(lProp)

        ' CategoryCode
        cProp = New CALNENIX.API.Core.CodePropertyInfo
        ' CategoryCode is the only code-valued property in this schema and is typed as AppCode. It
        ' carries two CodeParameter entries, Subsystem "SEC" and Type "FAVORITE_CATEGORY_TYPE",
        ' each created with False as its third argument.
        With cProp
            .Name = "CategoryCode"
            .ColumnName = "CATEGORY_CODE"
            .IsValueType = True
            .PropertyType = Enumerations.PropertyTypeEnum.CodeValue
            .Type = GetType(AppCode)
            .Caption = "Category"
            .Description = "Category"
            .AccessModifier = Enumerations.AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "SEC", False))
            .Parameters.Add(New CodeParameter("Type", "FAVORITE_CATEGORY_TYPE", False))
        End With
        Schema.Add(cProp)

        ' Command Name
        qProp = New CALNENIX.API.Core.StringValuePropertyInfo
        ' CommandName, CommandType and CommandScheme set no ColumnName and no TypeRef, unlike
        ' every earlier property in this schema.
        With qProp
            .Name = "CommandName"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Command Name"
            .Description = ""
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(qProp)

        ' Command Type
        cmdTypeProp = New CALNENIX.API.Core.StringValuePropertyInfo
        With cmdTypeProp
            .Name = "CommandType"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Command Type"
            .Description = ""
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(cmdTypeProp)

        ' Command Scheme
        cmdSchemeProp = New CALNENIX.API.Core.StringValuePropertyInfo
        With cmdSchemeProp
            .Name = "CommandScheme"
            .Type = GetType(String)
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DataValue
            .Caption = "Command Scheme"
            .Description = ""
            .IsValueType = True
            .AccessModifier = Enumerations.AccessModifiers.Public
        End With
        Schema.Add(cmdSchemeProp)

        ' The finished schema is added to Schemas only after all of its properties have been
        ' added.
        Schemas.Add(Schema)
    End Sub
#End Region
	''' <summary>
	''' Resolves the concrete item type and looks for a public static PropertyDescriptors method on
	''' it, including inherited ones through FlattenHierarchy. If one exists, it is invoked with no
	''' instance and its result is returned. Otherwise the method falls back to
	''' TypeDescriptor.GetProperties for that type.
	''' </summary>
	Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
		Dim methodInfo As Reflection.MethodInfo
		Dim _type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUserFavoriteApplication))
		methodInfo = _type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
		If methodInfo Is Nothing Then
			Return System.ComponentModel.TypeDescriptor.GetProperties(_type)
		Else
            Return CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
		End If
	End Function

End Class
End Namespace
