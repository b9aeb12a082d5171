' Provides a typed collection of award program link objects and the schema that maps them to the
' AWD_PROGRAM_LINK table. initializeClass sets the collection's name and namespace and asks App
' for the concrete list and item types behind the two interfaces. InitializeSchema reads
' _ListInterface, so it depends on initializeClass having run first; it then describes fourteen
' properties with their columns, limits and defaults. The typed members wrap the base collection
' and cast between IBusinessObject and IAwardProgramLink. PropertyDescriptors hands the binding
' metadata request to the item type.
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Interfaces

Namespace AwardInfo

	<Serializable()> _
	<Description("A collection of Award Program Link objects")> _
	<ListBindable(True)> _
	<Bindable(True)> _
	Public Class AwardProgramLinks
		Inherits CALNENIX.API.Core.BusinessObjectCollection 
		Implements CALNENIX.API.AwardInfo.IAwardProgramLinks

		#Region "Constructors"
		Public Sub New()
			MyBase.New()
			End Sub

		Public Sub New(ByVal OrgId AS String , ByVal OrgUnitId AS String)
			MyBase.New(OrgId, OrgUnitId)
		End Sub

		Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
			MyBase.New(Name, ParentObject)
		End Sub

		Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, _
									 ByVal context As System.Runtime.Serialization.StreamingContext)
			MyBase.New(info, context)
		End Sub
#End Region

		#Region "Initialize"
		''' <summary>
		''' The name is set only when it is still empty, so a name passed to the (Name,
		''' ParentObject) constructor is kept. The concrete list and item types come from
		''' App.GetAPITypeForInterface, not fixed class names, so whatever type App maps to each
		''' interface is used.
		''' </summary>
		Protected Overrides Sub initializeClass()
			If Me.Name.Length = 0 Then me.Name = "AwardProgramLinks"
      Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.AwardInfo
			Me._ListInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramLinks)
			' Must follow the line above, because the lookup reads _ListInterface; with the order
			' swapped it would receive Nothing.
			Me._ListType = App.GetAPITypeForInterface(me._ListInterface)
			Me._ItemInterface = GetType(CALNENIX.API.AwardInfo.IAwardProgramLink)
			' Same order rule: _ItemInterface must already be set when _ItemType is resolved from
			' it.
			Me._ItemType = App.GetAPITypeForInterface(me._ItemInterface)
			End Sub
#End Region

		#Region "Interface"
		''' <summary>
		''' Out-of-range indexes return Nothing instead of reaching the base indexer. For example,
		''' with 3 items, index 3 or -1 gives Nothing and index 2 gives the last item.
		''' </summary>
		Public Overloads ReadOnly Property Item ( ByVal nIndex As Integer ) As CALNENIX.API.AwardInfo.IAwardProgramLink Implements API.AwardInfo.IAwardProgramLinks.Item
			Get
				If nIndex >= 0 and nIndex < Me.items.Count Then
					Return CType(MyBase.Item( nIndex ), CALNENIX.API.AwardInfo.IAwardProgramLink)
				Else
					return Nothing
				End If
			End Get
		End Property
		''' <summary>
		''' Filter belongs to the collection and stays set after this call. It is reset first so
		''' only the key condition added here is in place when the parameterless Fill runs.
		''' </summary>
		Public Overridable Overloads Sub Fill( AwardProgramLinkId as Long ) Implements API.AwardInfo.IAwardProgramLinks.Fill
			Filter.Reset()
			Filter.Add( "AwardProgramLinkId", AwardProgramLinkId )
			Fill()
		End Sub
		''' <summary>
		''' The index returned is Count - 1, the last position. For example, adding to a 2-item
		''' collection reports 2.
		''' </summary>
		Public Overloads	Function Add( ByVal Item as CALNENIX.API.AwardInfo.IAwardProgramLink) As Integer Implements API.AwardInfo.IAwardProgramLinks.Add
      MyBase.Add(CType(Item, CALNENIX.API.Core.IBusinessObject))
			Return me.Count -1
		End Function
		Public Overloads	Function AddNew() As CALNENIX.API.AwardInfo.IAwardProgramLink Implements CALNENIX.API.AwardInfo.IAwardProgramLinks.AddNew
			Return CType(MyBase.AddNew(), CALNENIX.API.AwardInfo.IAwardProgramLink)
		End Function
		''' <summary>
		''' Unlike AddNew, this goes through BaseCreateNew and then marks the object as new before
		''' returning it typed as IAwardProgramLink.
		''' </summary>
		Public Overloads Function CreateNew() As CALNENIX.API.AwardInfo.IAwardProgramLink Implements API.AwardInfo.IAwardProgramLinks.CreateNew
      Dim result = CType(MyBase.BaseCreateNew(), CALNENIX.API.Core.IBusinessObject)
      result.IsNewObjectFlag = True
      Return CType(result ,CALNENIX.API.AwardInfo.IAwardProgramLink)
    End Function
    Public Overloads	Sub Remove(ByVal Item as CALNENIX.API.AwardInfo.IAwardProgramLink) Implements CALNENIX.API.AwardInfo.IAwardProgramLinks.Remove
      mybase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
		End Sub
#End Region

		#Region "Schema"
		''' <summary>
		''' Builds one Schema from fourteen property descriptions and registers it. The PropertyN
		''' numbers do not follow the order in which properties are added to the schema. That order
		''' is: key, AwardId, DisplayLabel, Description, UrlPath, WebEnabledFlag, ActiveFlag,
		''' SortOrder, the four audit columns, ConcurrencyId, and finally UrlType.
		''' </summary>
		Protected Overrides Sub InitializeSchema()
      Dim Schema      As New CALNENIX.API.Core.Schema
      Dim Property1	As CALNENIX.API.Core.StringValuePropertyInfo 
      Dim Property2	As CALNENIX.API.Core.DateValuePropertyInfo 
      Dim Property3	As CALNENIX.API.Core.LongValuePropertyInfo 
      Dim Property4	As CALNENIX.API.Core.LongValuePropertyInfo 
      Dim Property5	As CALNENIX.API.Core.StringValuePropertyInfo 
      Dim Property6	As CALNENIX.API.Core.DateValuePropertyInfo 
      Dim Property7	As CALNENIX.API.Core.LongValuePropertyInfo 
      Dim Property8	As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Property9	As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Property10 As CALNENIX.API.Core.IntegerValuePropertyInfo
      Dim Property11 As CALNENIX.API.Core.StringValuePropertyInfo
      Dim Property12 As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim Property13 As CALNENIX.API.Core.BooleanValuePropertyInfo
      Dim Property14 As CALNENIX.API.Core.CodePropertyInfo

      With Schema
        ' Uses the list interface's full name as the schema name, which needs _ListInterface to be
        ' set beforehand.
        .Name = _ListInterface.FullName
        .ItemCaption = "Award Program Link"
        .TableName = "AWD_PROGRAM_LINK"
        ' This setting is given as the string "False", not as a Boolean value.
        .UsePrimarySearchGroup = "False"
        .DatabaseObjectType = Global.CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
      '---------------------------------------------
      'AwardProgramLinkId
      '---------------------------------------------
      Property3 = New CALNENIX.API.Core.LongValuePropertyInfo
      ' The primary key: KeyPosition 1 makes it the first key part, and IsAutoNumbered together
      ' with IsNumberGeneratedUpfront mark the number as generated, not typed in. The range runs
      ' from 0 to 999999999999, twelve nines.
      With Property3
        .Name="AwardProgramLinkId"
        .ColumnName = "AWD_PROGRAM_LINK_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Award Program Link Id"
        .Description = "Award Program Link Id"
        .IsValueType = True
				.IsAutoNumbered = True
        .IsNumberGeneratedUpfront = True
        .IsRequired = True
        .KeyPosition = 1
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(Property3)

      '---------------------------------------------
      'AwardId
      '---------------------------------------------
      Property4 = New CALNENIX.API.Core.LongValuePropertyInfo
      ' Required, with the same 0 to 999999999999 range and NUMERIC_ID type reference as the key.
      With Property4
        .Name="AwardId"
        .ColumnName = "AWARD_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Award Id"
        .Description = "Award Id"
        .IsValueType = True
        .IsRequired = True
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "NUMERIC_ID"
      End With
      Schema.Add(Property4)

      '---------------------------------------------
      'DisplayLabel
      '---------------------------------------------
      Property11 = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Required text limited to 50 characters.
      With Property11
        .Name="DisplayLabel"
        .ColumnName = "DISPLAY_LABEL"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Display Label"
        .Description = "Display Label"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      Schema.Add(Property11)

      '---------------------------------------------
      'Description
      '---------------------------------------------
      Property8 = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Optional (no IsRequired) and allows up to 255 characters, the longest text limit in this
      ' schema.
      With Property8
        .Name="Description"
        .ColumnName = "DESCRIPTION"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Description"
        .Description = "Description"
        .IsValueType = True
        .MaxLength = 255
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "LONG_DESCRIPTION"
      End With
      Schema.Add(Property8)

      '---------------------------------------------
      'UrlPath
      '---------------------------------------------
      Property9 = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Required, at most 150 characters, and typed with the URL reference.
      With Property9
        .Name="UrlPath"
        .ColumnName = "URL_PATH"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Url Path"
        .Description = "Url Path"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 150
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "URL"
      End With
      Schema.Add(Property9)

      '---------------------------------------------
      'WebEnabledFlag
      '---------------------------------------------
      Property13 = New CALNENIX.API.Core.BooleanValuePropertyInfo
      ' Defaults to True, so new links start web-enabled unless this is set otherwise.
      With Property13
        .Name="WebEnabledFlag"
        .ColumnName = "WEB_ENABLED_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Web Enabled"
        .Description = "Web Enabled"
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "YES_NO"
      End With
      Schema.Add(Property13)

      '---------------------------------------------
      'ActiveFlag
      '---------------------------------------------
      Property12 = New CALNENIX.API.Core.BooleanValuePropertyInfo
      ' Also defaults to True, so new links start active.
      With Property12
        .Name="ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Active"
        .Description = "Active"
        .IsValueType = True
        .DefaultValue = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "YES_NO"
      End With
      Schema.Add(Property12)

      '---------------------------------------------
      'SortOrder
      '---------------------------------------------
			Property10 = New CALNENIX.API.Core.IntegerValuePropertyInfo
      ' Required and limited to 0 through 999, with 0 as the default.
      With Property10
        .Name="SortOrder"
        .ColumnName = "SORT_ORDER"
        .Type = GetType(Integer)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Sort Order"
        .Description = "Sort Order"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "SORT_ORDER"
      End With
      Schema.Add(Property10)

      '---------------------------------------------
      'AddedBy
      '---------------------------------------------
      Property1 = New CALNENIX.API.Core.StringValuePropertyInfo
      ' The audit user stored in ADDOPER is required, limited to 20 characters and set to upper
      ' case by its Capitalization rule.
      With Property1
        .Name="AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Added By"
        .Description = "Added By"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      Schema.Add(Property1)

      '---------------------------------------------
      'AddedOn
      '---------------------------------------------
      Property2 = New CALNENIX.API.Core.DateValuePropertyInfo
      ' Date.Today.Date is evaluated once, when InitializeSchema runs, so the default is midnight
      ' of that day, not a time taken when each record is created.
      With Property2
        .Name="AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Added On"
        .Description = "Added On"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = Date.Today.Date
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      Schema.Add(Property2)

      '---------------------------------------------
      'ChangedBy
      '---------------------------------------------
      Property5 = New CALNENIX.API.Core.StringValuePropertyInfo
      ' Unlike AddedBy, the modifying user is optional, but it has the same 20-character limit and
      ' upper-case rule.
      With Property5
        .Name="ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Changed By"
        .Description = "Changed By"
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.ToUpper
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "USER_ID"
      End With
      Schema.Add(Property5)

      '---------------------------------------------
      'ChangedOn
      '---------------------------------------------
      Property6 = New CALNENIX.API.Core.DateValuePropertyInfo
      ' Optional, with no default, unlike AddedOn.
      With Property6
        .Name="ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Changed On"
        .Description = "Changed On"
        .IsValueType = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "datetime"
      End With
      Schema.Add(Property6)

      '---------------------------------------------
      'ConcurrencyId
      '---------------------------------------------
      Property7 = New CALNENIX.API.Core.LongValuePropertyInfo
      ' Required and starts at 0 by default, in the same 0 to 999999999999 range as the key.
      With Property7
        .Name="ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Primitive
        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
        .IsValueType = True
        .IsRequired = True
        .DefaultValue = 0
        .MinValue = 0
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(Property7)

      '---------------------------------------------
      'UrlType
      '---------------------------------------------
      Property14 = New CALNENIX.API.Core.CodePropertyInfo
      ' A code-valued property typed as AppCode, not a plain column value. Its two parameters,
      ' Type = URL_TYPE and Subsystem = AWD, are attached to the property for code lookup.
      With Property14
        .Name="UrlType"
        .ColumnName = "URL_TYPE"
        .IsValueType = True
        .PropertyType = Global.CALNENIX.Enumerations.PropertyTypeEnum.Code
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Url Type"
        .Description = "Url Type"
        .IsRequired = True
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.Protected
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "URL_TYPE", False))
        .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "AWD", False))
      End With
      Schema.Add(Property14)

    End With
			' The finished schema is registered only after all fourteen properties have been
			' added.
			Me.Schemas.Add( Schema )
		End Sub
		#End Region


		''' <summary>
		''' Looks on the concrete item type for a public Shared PropertyDescriptors.
		''' FlattenHierarchy also finds one declared on a base class. When found, it is invoked with
		''' no target and no arguments; when not, TypeDescriptor.GetProperties on the item type is
		''' used instead.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim Type                as Type
      Dim method              As System.Reflection.MethodInfo

      Type = App.GetAPITypeForInterface(getType(CALNENIX.API.AwardInfo.IAwardProgramLink))
      method = Type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        ' Assigning to the function name sets the return value. Both branches assign it, so the
        ' function never falls through with Nothing from its own logic.
        PropertyDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(Type)
      Else
        PropertyDescriptors = CType(method.Invoke(Nothing,Nothing),PropertyDescriptorCollection)
      End If

    End Function'PropertyDescriptors

	End Class
End Namespace
