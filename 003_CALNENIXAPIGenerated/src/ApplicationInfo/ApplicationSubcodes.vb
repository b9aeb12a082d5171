' Holds a typed, bindable collection of application subcode business objects on top of
' BusinessObjectCollection, and describes how each item maps to the APP_SUBCODE table.
' InitializeClass records the list and item interfaces and resolves their concrete API types
' through App. InitializeSchema then builds one schema from the list interface's full name, so it
' relies on InitializeClass having set _ListInterface first. Callers narrow a load by setting the
' four key filter values and calling the base Fill. Adding, creating and removing items go through
' overloads that hand work to the base collection and cast results to IApplicationSubcode.
Imports CALNENIX.API.Core
Imports System.Reflection
Namespace ApplicationInfo
  ''' <summary>
  ''' The binding attributes let UI data binding treat the class as a list source. Serializable
  ''' works together with the deserialization constructor below.
  ''' </summary>
  <Serializable()> <System.ComponentModel.ListBindable(True)> <System.ComponentModel.Bindable(True)> <System.ComponentModel.Description("A collection of ApplicationSubcode objects.")>
  Public Class ApplicationSubcodes
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ApplicationInfo.IApplicationSubcodes

    ''' <summary>
    ''' Every constructor only forwards to the matching base constructor and adds no state of its
    ''' own.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub
    ''' <summary>
    ''' Scopes the collection to an organisation and organisation unit, which the base keeps.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Creates a named collection that belongs to a parent business object. InitializeClass keeps
    ''' this name rather than replacing it with the default.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Used by the runtime when it rebuilds a serialized instance; the stored state is passed
    ''' straight to the base.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub
    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when no name was set, so a name given through the
      ' Name/ParentObject constructor wins.
      If Me.Name.Length = 0 Then Me.Name = "ApplicationSubcodes"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
      Me._ListInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSubcodes)
      ' The concrete list type is looked up from the interface at run time, not fixed in this
      ' class, so App decides which implementation backs the interface.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationSubcode)
      ' The item type is resolved the same way; the schema's PropertyDescriptors lookup below uses
      ' this same mapping.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' The typed indexer shadows the base indexer so callers get IApplicationSubcode without
    ''' casting.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ApplicationInfo.IApplicationSubcode Implements CALNENIX.API.ApplicationInfo.IApplicationSubcodes.Item
      Get
        ' An index outside 0 to Count - 1 returns Nothing rather than raising an error; with three
        ' items, indexes 3 and -1 both give Nothing. The And here evaluates both comparisons,
        ' which is harmless because neither has side effects.
        If nIndex >= 0 And nIndex < Me.Items.Count Then Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.ApplicationInfo.IApplicationSubcode)
        Return Nothing
      End Get
    End Property
    ''' <summary>
    ''' Loads subcodes matching all four key values. For example, Fill("AR", "T1", "C1", "S1")
    ''' narrows the load to that one key combination before the parameterless base Fill runs.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Subsystem As String, ByVal Type As String, ByVal Code As String, ByVal Subcode As String)
      ' The reset clears criteria left by an earlier call, so filters from a previous Fill do not
      ' pile up with the new ones.
      Filter.Reset()
      Filter.Add("Subsystem", Subsystem)
      Filter.Add("Type", Type)
      Filter.Add("Code", Code)
      Filter.Add("Subcode", Subcode)
      Fill()
    End Sub
    ''' <summary>
    ''' The returned index is Count - 1 after the base Add, which assumes the base appends at the
    ''' end; adding to a list of two items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSubcode) As Integer Implements CALNENIX.API.ApplicationInfo.IApplicationSubcodes.Add
      MyBase.Add(Item)
      Return Me.Count - 1
    End Function
    ''' <summary>
    ''' The base creates and adds the item, and the result is only cast to the typed interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.ApplicationInfo.IApplicationSubcode Implements CALNENIX.API.ApplicationInfo.IApplicationSubcodes.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.ApplicationInfo.IApplicationSubcode)
    End Function
    ''' <summary>
    ''' The object comes from BaseCreateNew and has IsNewObjectFlag set before it is returned.
    ''' Unlike AddNew, this method adds nothing to the collection itself.
    ''' </summary>
    Public Overloads Function CreateNew() As CALNENIX.API.ApplicationInfo.IApplicationSubcode Implements CALNENIX.API.ApplicationInfo.IApplicationSubcodes.CreateNew
      Dim o As CALNENIX.API.Core.IBusinessObject
      o = MyBase.BaseCreateNew()
      o.IsNewObjectFlag = True
      Return DirectCast(o, CALNENIX.API.ApplicationInfo.IApplicationSubcode)
    End Function
    ''' <summary>
    ''' Forwards to the base Remove; the typed parameter only narrows what callers may pass.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.ApplicationInfo.IApplicationSubcode) Implements CALNENIX.API.ApplicationInfo.IApplicationSubcodes.Remove
      MyBase.Remove(Item)
    End Sub
    ''' <summary>
    ''' Builds the metadata for each item: column names, captions, lengths, required flags, key
    ''' positions, defaults and relationships. The key is Subsystem, Type, Code and Subcode at
    ''' KeyPosition 1 to 4, even though Code and Subcode are added after most non-key properties.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim oSchema As CALNENIX.API.Core.ISchema
      Dim oStringProp As API.Core.StringValuePropertyInfo
      Dim oProps As API.Core.IPropertyInfoList
      oSchema = New CALNENIX.API.Core.Schema
      ' The schema takes the list interface's full name, so _ListInterface must already be set
      ' here.
      oSchema.Name = Me._ListInterface.FullName
      oSchema.ItemCaption = "Application Subcode"
      oSchema.TableName = "APP_SUBCODE"
      oSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

      ' The same schema object is used through its property-list interface, so each Add below puts
      ' a property into the schema itself.
      oProps = oSchema

      '------------------------- KEY PROPERTIES ------------------------
      oStringProp = New API.Core.StringValuePropertyInfo With {.Name = "Subsystem", .ColumnName = "SUBSYSTEM", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Subsystem", .Description = "This value property displays the subsystem.", .IsValueType = True, .IsRequired = True, .KeyPosition = 1, .MaxLength = 4, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "SUBSYSTEM_CODE"}
      ' Key columns may be set when a row is created but are read-only on update, so an item's
      ' identity cannot change after it is stored.
      oStringProp.IsReadOnly.OnUpdate = True
      oProps.Add(oStringProp)
      ' Type is the second key part, allows up to 24 characters and is held in capitals, like
      ' Subsystem.
      oStringProp = New API.Core.StringValuePropertyInfo With {.Name = "Type", .ColumnName = "TYPE", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Type", .Description = "This value property displays the type.", .IsValueType = True, .IsRequired = True, .KeyPosition = 2, .MaxLength = 24, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "CODE_TYPE"}
      oStringProp.IsReadOnly.OnUpdate = True
      oProps.Add(oStringProp)

      '------------------------- NON-KEY Properties --------------------------
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "ScreenRestriction", .ColumnName = "SCREEN_RESTRICTION", .Type = GetType(String), .Caption = "Screen Security", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the screen security.", .MaxLength = 12, .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "SCREEN_RESTRICTION"})
      ' Description is the only required non-key text here and is limited to 50 characters.
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "Description", .ColumnName = "DESCR", .Type = GetType(String), .Caption = "Description", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the descriptioin.", .MaxLength = 50, .IsValueType = True, .IsRequired = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "MEDIUM_DESCRIPTION"})
      ' New items start active because the default is True.
      oProps.Add(New API.Core.BooleanValuePropertyInfo With {.Name = "ActiveFlag", .ColumnName = "ACTIVE_FLAG", .Type = GetType(Boolean), .Caption = "Active", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property allows for the setting of the Active flag.", .IsValueType = True, .DefaultValue = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "YES_NO"})
      oProps.Add(New API.Core.DateValuePropertyInfo With {.Name = "StatusChangeDate", .ColumnName = "STATUS_CHANGE_DATE", .Type = GetType(Date), .Caption = "Status Date", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the status change date.", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "datetime"})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "Option1", .ColumnName = "OPTION_1", .Type = GetType(String), .Caption = "Option 1", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays Option 1.", .MaxLength = 30, .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "varchar"})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "Option2", .ColumnName = "OPTION_2", .Type = GetType(String), .Caption = "Option 2", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays Option 2.", .MaxLength = 30, .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "varchar"})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "Option3", .ColumnName = "OPTION_3", .Type = GetType(String), .Caption = "Option 3", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays Option 3.", .MaxLength = 30, .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "varchar"})
      ' AddedBy is required and held in capitals, while the ChangedBy column below is optional.
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .Caption = "Added by", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the name of the person who added the record.", .IsRequired = True, .IsValueType = True, .MaxLength = 20, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "USER_ID"})
      oProps.Add(New API.Core.DateValuePropertyInfo With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(Date), .Caption = "Added on", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the date the record was added.", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "datetime"})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(String), .Caption = "Modified by", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the name of the person who last modified the record.", .MaxLength = 20, .IsValueType = True, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "USER_ID"})
      oProps.Add(New API.Core.DateValuePropertyInfo With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(Date), .Caption = "Modified on", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the date the record was last modified.", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "datetime"})
      ' The range reaches 999,999,999,999, well above Integer.MaxValue (2,147,483,647), which is
      ' why a Long property type is used.
      oProps.Add(New API.Core.LongValuePropertyInfo With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(Long), .Caption = "Concurrency ID", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the concurrency ID.", .IsValueType = True, .MinValue = 0, .MaxValue = 999999999999, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "CONCURRENCY_ID"})
      ' Code is the third key part and, like the other keys, is required, held in capitals and
      ' read-only on update.
      oStringProp = New API.Core.StringValuePropertyInfo With {.Name = "Code", .ColumnName = "CODE", .Type = GetType(String), .Caption = "Code", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the code.", .IsValueType = True, .IsRequired = True, .KeyPosition = 3, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "CODE_TYPE"}
      oStringProp.IsReadOnly.OnUpdate = True
      oProps.Add(oStringProp)
      ' Subcode completes the four-part key at position 4, with up to 24 characters.
      oStringProp = New API.Core.StringValuePropertyInfo With {.Name = "Subcode", .ColumnName = "SUBCODE", .Type = GetType(String), .Caption = "Sub-Code", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the subcode.", .IsValueType = True, .IsRequired = True, .KeyPosition = 4, .MaxLength = 24, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "varchar"}
      oStringProp.IsReadOnly.OnUpdate = True
      oProps.Add(oStringProp)
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "AccessPointCode", .ColumnName = "ACCESSPOINT_CODE", .Type = GetType(String), .Caption = "Access Point Code", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the Access Point code.", .IsValueType = True, .MaxLength = 24, .Capitalization = Enumerations.CapitalizationRuleEnum.AllCaps, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "CODE_CODE"})
      ' AvailableToWebFlag defaults to True, while AutoPopulateFlag further down defaults to
      ' False.
      oProps.Add(New API.Core.BooleanValuePropertyInfo With {.Name = "AvailableToWebFlag", .ColumnName = "AVAILABLE_TO_WEB_FLAG", .Type = GetType(Boolean), .Caption = "Available To Web", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays the Available To Web Flag.", .IsValueType = True, .DefaultValue = True, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "YES_NO"})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "UserInstruction", .ColumnName = "USER_INSTRUCTION", .Type = GetType(String), .Caption = "User Instruction", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property displays instructions for the user.", .IsValueType = True, .MaxLength = 2000, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "COMMENTS_SHORT"})
      ' DisplayOrder is kept between 0 and 999.
      oProps.Add(New API.Core.IntegerValuePropertyInfo With {.Name = "DisplayOrder", .ColumnName = "DISPLAY_ORDER", .Type = GetType(Integer), .Caption = "Display Order", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "", .IsValueType = True, .MinValue = 0, .MaxValue = 999, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "SORT_ORDER"})
      oProps.Add(New API.Core.BooleanValuePropertyInfo With {.Name = "AutoPopulateFlag", .ColumnName = "AUTO_POPULATE_FLAG", .Type = GetType(Boolean), .Caption = "Auto Populate", .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Description = "This value property sets the AutoPopulateFlag.", .IsValueType = True, .DefaultValue = False, .AccessModifier = Enumerations.AccessModifiers.Protected, .TypeRef = "YES_NO"})

      '-------------------------- Relationship Properties ------------------------
      Dim ListProp As API.Core.ListPropertyInfo
      ' Links each subcode to at most one application type (MinOccurs 0, MaxOccurs 1). The match
      ' uses the same-named Subsystem and Type values, and ValuePropogationFlags.None means no
      ' values are pushed across.
      ListProp = New API.Core.ListPropertyInfo With {.Name = "ApplicationType", .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationType), .PropertyType = Enumerations.PropertyTypeEnum.List, .Caption = "Application Type", .Description = "This list property displays the application type.", .IsValueType = False, .AccessModifier = Enumerations.AccessModifiers.Protected}
      ListProp.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationTypes)
      ListProp.Relationship.MinOccurs = 0
      ListProp.Relationship.MaxOccurs = 1
      ListProp.Relationship.Add(New API.Core.RelationshipPair("Subsystem", "Subsystem", True, Enumerations.ValuePropogationFlags.None))
      ListProp.Relationship.Add(New API.Core.RelationshipPair("Type", "Type", True, Enumerations.ValuePropogationFlags.None))
      ListProp.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
      oProps.Add(ListProp)

      ' The application code link matches on three values, adding Code to Subsystem and Type, so
      ' it points to the code this subcode sits under.
      ListProp = New API.Core.ListPropertyInfo With {.Name = "ApplicationCode", .Type = GetType(CALNENIX.API.ApplicationInfo.IApplicationCode), .PropertyType = Enumerations.PropertyTypeEnum.List, .Caption = "Application Code", .Description = "This list property displays the application code.", .IsValueType = False, .AccessModifier = Enumerations.AccessModifiers.Protected}
      ListProp.Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ApplicationInfo.IApplicationCodes)
      ListProp.Relationship.MinOccurs = 0
      ListProp.Relationship.MaxOccurs = 1
      ListProp.Relationship.Add(New API.Core.RelationshipPair("Subsystem", "Subsystem", True, Enumerations.ValuePropogationFlags.None))
      ListProp.Relationship.Add(New API.Core.RelationshipPair("Type", "Type", True, Enumerations.ValuePropogationFlags.None))
      ListProp.Relationship.Add(New API.Core.RelationshipPair("Code", "Code", True, Enumerations.ValuePropogationFlags.None))
      ListProp.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Association
      oProps.Add(ListProp)

      '-------------------------- Non Serialized Properties --------------------
      oProps.Add(New ObjectValuePropertyInfo With {.Name = "ProductOptionImageBytes", .Type = GetType(Byte()), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Product Option Image Bytes", .Description = "", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected})
      ' IsProductOptionImageChanged sits beside the image bytes and is held only in memory, like
      ' them.
      oProps.Add(New API.Core.BooleanValuePropertyInfo With {.Name = "IsProductOptionImageChanged", .Type = GetType(Boolean), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Is Image Changed", .Description = "", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected})
      ' The three option caption properties are transient text values that sit beside the Option1
      ' to Option3 columns.
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "SubCodeOption1Caption", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Subcode Option1 Caption", .Description = "This transient property returns subcode option1 caption", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "SubCodeOption2Caption", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Subcode Option2 Caption", .Description = "This transient property returns subcode option2 caption", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected})
      oProps.Add(New API.Core.StringValuePropertyInfo With {.Name = "SubCodeOption3Caption", .Type = GetType(String), .PropertyType = Enumerations.PropertyTypeEnum.DataProperty, .Caption = "Subcode Option3 Caption", .Description = "This transient property returns subcode option3 caption", .IsValueType = True, .AccessModifier = Enumerations.AccessModifiers.Protected})

      ' The schema is registered only after all its properties and relationships are in place.
      Schemas.Add(oSchema)
    End Sub
    ''' <summary>
    ''' Gives binding code the item's property descriptors without needing an instance. The concrete
    ''' item type is found through App, then asked for its own public static PropertyDescriptors
    ''' method. FlattenHierarchy lets a static method inherited from a base type be found too.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim api_type As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ApplicationInfo.IApplicationSubcode))
      Dim mi As MethodInfo = api_type.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, standard reflection over the item type's public
      ' properties is used instead.
      If mi Is Nothing Then Return System.ComponentModel.TypeDescriptor.GetProperties(api_type)
      ' The method is static and takes no arguments, so Invoke is called with no target and no
      ' parameters.
      Return mi.Invoke(Nothing, Nothing)
    End Function

  End Class
End Namespace
