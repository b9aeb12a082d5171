' Defines a bindable, serializable collection of meeting badge config detail items, backed by the
' MTG_BADGE_CONFIG_DETAIL table. InitializeClass names the collection and resolves the concrete
' list and item types from their interfaces through App. InitializeSchema reads the _ListInterface
' that InitializeClass sets, so InitializeClass has to run first; it then builds one schema that
' maps each property to its column with its rules and registers it in Schemas. Fill(id) loads rows
' through the shared Filter. Add, AddNew, CreateNew and Remove wrap the base collection operations
' with the item interface type.
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.MeetingInfo

Namespace MeetingInfo
  ''' <summary>
  ''' The attributes let the collection be serialized and let UI data binding treat it as a bindable
  ''' list source.
  ''' </summary>
  <Serializable()> _
  <System.ComponentModel.Description("A collection of Meeting Badge Config Detail objects")> _
  <System.ComponentModel.ListBindable(True)> _
  <System.ComponentModel.Bindable(True)> _
  Public Class MeetingBadgeConfigDetails
      Inherits BusinessObjectCollection
      Implements IMeetingBadgeConfigDetails

#Region "Constructors"
    ''' <summary>
    ''' Leaves all setup to the base class; the name and types are settled later in InitializeClass.
    ''' </summary>
    Public Sub New()
      MyBase.New
    End Sub
    ''' <summary>
    ''' Passes the organization and organization unit ids straight to the base collection, which
    ''' keeps them.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    ''' <summary>
    ''' Gives the collection a name and a parent object. A name supplied here is kept by
    ''' InitializeClass, which only fills in a default.
    ''' </summary>
    Public Sub New(Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.new(Name, ParentObject)
    End Sub
    ''' <summary>
    ''' Deserialization constructor: the serialization runtime calls it to rebuild a serialized
    ''' collection, and the base class restores all state from info.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "InitializeClass and InitializeSchema Methods"

    Protected Overrides Sub InitializeClass()
      ' Only an empty name is replaced, so a name given to the constructor survives.
      If Me.Name.Length = 0 Then
        Me.Name = "MeetingBadgeConfigDetails"
      End If
      ' Sets the namespace group for this collection to MeetingInfo.
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.MeetingInfo
      _ListInterface = GetType(IMeetingBadgeConfigDetails)
      ' The concrete types come from App's mapping for each interface, not from a fixed class. The
      ' item type found here is the one the base collection works with.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(IMeetingBadgeConfigDetail)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Item Property"

    Default Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As IMeetingBadgeConfigDetail Implements IMeetingBadgeConfigDetails.Item
      Get
        ' Bounds check that gives Nothing instead of an error for a bad index. With three items,
        ' indexes 0 to 2 return an item, while 3 or -1 return Nothing. Callers must handle
        ' Nothing. The plain And evaluates both sides, which is harmless here.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return Me.Items(nIndex)
        End If
        Return Nothing
      End Get
    End Property

#End Region

#Region "Fill Methods"

    ''' <summary>
    ''' Load the properties of this object based on key field values.
    ''' </summary>
    Public Overridable Overloads Sub Fill(MeetingBadgeConfigDetailId as long)
      ' Reset clears any earlier criteria first; without it, old filter terms would further narrow
      ' this key lookup. For example, Fill(42) leaves one term, MeetingBadgeConfigDetailId = 42,
      ' before the parameterless Fill runs the load.
      Filter.Reset()
      Filter.Add("MeetingBadgeConfigDetailId", MeetingBadgeConfigDetailId)
      Me.Fill()
    End Sub

#End Region

    Public Overloads Function Add(Item As IMeetingBadgeConfigDetail) As Integer Implements IMeetingBadgeConfigDetails.Add
       ' The returned index is Count - 1 after the add, which assumes the base appends at the end.
       ' Adding to a collection of 4 returns 4.
       MyBase.Add(Item)
       Return Me.Count - 1
     End Function

     Public Overloads Function AddNew() As IMeetingBadgeConfigDetail Implements IMeetingBadgeConfigDetails.AddNew
       ' Narrows the base AddNew result to the item interface; the cast fails if the base returns
       ' an object of another type.
       Return CType(MyBase.AddNew(), IMeetingBadgeConfigDetail)
     End Function

     Public Overloads Function CreateNew() As IMeetingBadgeConfigDetail Implements IMeetingBadgeConfigDetails.CreateNew
       ' After creation the object is flagged as new. Nothing here adds it to the collection, so
       ' the caller decides whether to add it. The return relies on an implicit conversion that
       ' works only if the created object implements IMeetingBadgeConfigDetail.
       Dim o As IBusinessObject = MyBase.BaseCreateNew()
       o.IsNewObjectFlag = True
       Return o
     End Function

     Public Overloads Sub Remove(Item As IMeetingBadgeConfigDetail) Implements IMeetingBadgeConfigDetails.Remove
       ' Delegates to the base removal, typed to the item interface.
       MyBase.Remove(Item)
     End Sub

     Protected Overrides Sub InitializeSchema()

#Region "SchemaDefinition"

       ' The schema is named after the list interface's full name, so _ListInterface must already
       ' be set by InitializeClass.
       Dim Schema As ISchema = New Schema
       Schema.Name = _ListInterface.FullName
       Schema.ItemCaption = "Meeting Badge Config Detail"
       Schema.TableName = "MTG_BADGE_CONFIG_DETAIL"
       ' CBool("False") is simply False, so the primary search group is switched off for this
       ' schema.
       Schema.UsePrimarySearchGroup = CBool("False")
       Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


  ' The primary key is KeyPosition 1. It is auto-numbered and its number is generated before
  ' insert. It cannot change on update. Its range is 0 to 999999999999, a limit of twelve digits.
  Dim newLongPropertyInfo_1 as New LongValuePropertyInfo
       With newLongPropertyInfo_1
              .Name = "MeetingBadgeConfigDetailId"
              .ColumnName = "MTG_BADGE_CONFIG_DETAIL_ID"
              .Type = GetType(Long)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Meeting Badge Config Detail Id"
              .Description = "Meeting Badge Config Detail Id"
              .IsValueType = True
              .IsAutoNumbered = True
              .IsNumberGeneratedUpfront = True
              .IsRequired = True
              .IsReadOnly.OnUpdate = True
              .KeyPosition = 1
              .DatabaseFillPriority = CALNENIX.Enumerations.DatabasePropertyLoadPriority.Medium
              .MinValue = 0
              .MaxValue = 999999999999
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "NUMERIC_ID"

      End With
      Schema.Add(newLongPropertyInfo_1)

      ' Required master id with the same twelve-digit range and NUMERIC_ID type as the key. It has
      ' no key position, so it does not take part in the key.
      Dim newLongPropertyInfo_2 as New LongValuePropertyInfo
       With newLongPropertyInfo_2
              .Name = "MeetingBadgeConfigMasterId"
              .ColumnName = "MTG_BADGE_CONFIG_MASTER_ID"
              .Type = GetType(Long)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Meeting Badge Config Master Id"
              .Description = "Meeting Badge Config Master Id"
              .IsValueType = True
              .IsRequired = True
              .MinValue = 0
              .MaxValue = 999999999999
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "NUMERIC_ID"

      End With
      Schema.Add(newLongPropertyInfo_2)

      ' A single-character delimiter (MaxLength 1). It is not marked required, so it may be left
      ' unset.
      Dim newStringPropertyInfo_3 as New StringValuePropertyInfo
      With newStringPropertyInfo_3
              .Name = "Delimiter"
              .ColumnName = "DELIMITER"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Delimiter"
              .Description = "Delimiter"
              .IsValueType = True
              .MaxLength = 1
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "char"

      End With
      Schema.Add(newStringPropertyInfo_3)

      ' This flag and the four after it are YES_NO booleans that default to False when no value is
      ' given.
      Dim newBooleanPropertyInfo_4 as New BooleanValuePropertyInfo
       With newBooleanPropertyInfo_4
              .Name = "RequiredFlag"
              .ColumnName = "REQUIRED_FLAG"
              .Type = GetType(Boolean)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Required"
              .Description = "Required"
              .IsValueType = True
          .DefaultValue = False
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "YES_NO"

      End With
      Schema.Add(newBooleanPropertyInfo_4)

      Dim newBooleanPropertyInfo_5 as New BooleanValuePropertyInfo
       With newBooleanPropertyInfo_5
              .Name = "DisplayOnWeb"
              .ColumnName = "DISPLAY_ON_WEB_FLAG"
              .Type = GetType(Boolean)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Display on Web"
              .Description = "Display on Web"
              .IsValueType = True
          .DefaultValue = False
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "YES_NO"

      End With
      Schema.Add(newBooleanPropertyInfo_5)

      Dim newBooleanPropertyInfo_6 as New BooleanValuePropertyInfo
       With newBooleanPropertyInfo_6
              .Name = "DisplayForInternationalOnlyFlag"
              .ColumnName = "DISPLAY_FOR_INTERNATIONAL_ONLY_FLAG"
              .Type = GetType(Boolean)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Display For International Only"
              .Description = "Display For International Only"
              .IsValueType = True
          .DefaultValue = False
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "YES_NO"

      End With
      Schema.Add(newBooleanPropertyInfo_6)

      Dim newBooleanPropertyInfo_7 as New BooleanValuePropertyInfo
       With newBooleanPropertyInfo_7
              .Name = "BoldFlag"
              .ColumnName = "BOLD_FLAG"
              .Type = GetType(Boolean)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Bold"
              .Description = "Bold"
              .IsValueType = True
          .DefaultValue = False
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "YES_NO"

      End With
      Schema.Add(newBooleanPropertyInfo_7)

      Dim newBooleanPropertyInfo_8 as New BooleanValuePropertyInfo
       With newBooleanPropertyInfo_8
              .Name = "ItalicsFlag"
              .ColumnName = "ITALICS_FLAG"
              .Type = GetType(Boolean)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Italics"
              .Description = "Italics"
              .IsValueType = True
          .DefaultValue = False
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "YES_NO"

      End With
      Schema.Add(newBooleanPropertyInfo_8)

      ' Audit field for the creating user: required, at most 20 characters, and forced to
      ' uppercase.
      Dim newStringPropertyInfo_9 as New StringValuePropertyInfo
      With newStringPropertyInfo_9
              .Name = "AddedBy"
              .ColumnName = "ADDOPER"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Added By"
              .Description = "Added By"
              .IsValueType = True
              .IsRequired = True
              .MaxLength = 20
              .Capitalization = CapitalizationRuleEnum.UppercaseAll
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "USER_ID"

      End With
      Schema.Add(newStringPropertyInfo_9)

      ' Required creation timestamp. The changed-by and changed-on pair below is optional, since
      ' no required flag is set on either.
      Dim newDatePropertyInfo_10 as New DateValuePropertyInfo
       With newDatePropertyInfo_10
              .Name = "AddedOn"
              .ColumnName = "ADDDATE"
              .Type = GetType(Date)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Added On"
              .Description = "Added On"
              .IsValueType = True
              .IsRequired = True
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "datetime"

      End With
      Schema.Add(newDatePropertyInfo_10)

      Dim newStringPropertyInfo_11 as New StringValuePropertyInfo
      With newStringPropertyInfo_11
              .Name = "ChangedBy"
              .ColumnName = "MODOPER"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Changed By"
              .Description = "Changed By"
              .IsValueType = True
              .MaxLength = 20
              .Capitalization = CapitalizationRuleEnum.UppercaseAll
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "USER_ID"

      End With
      Schema.Add(newStringPropertyInfo_11)

      Dim newDatePropertyInfo_12 as New DateValuePropertyInfo
       With newDatePropertyInfo_12
              .Name = "ChangedOn"
              .ColumnName = "MODDATE"
              .Type = GetType(Date)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Changed On"
              .Description = "Changed On"
              .IsValueType = True
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "datetime"

      End With
      Schema.Add(newDatePropertyInfo_12)

      ' Required concurrency id, limited to 0 to 999999999999, with its own CONCURRENCY_ID type
      ' reference.
      Dim newLongPropertyInfo_13 as New LongValuePropertyInfo
       With newLongPropertyInfo_13
              .Name = "ConcurrencyId"
              .ColumnName = "CONCURRENCY_ID"
              .Type = GetType(Long)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Concurrency Id"
              .Description = "Concurrency Id"
              .IsValueType = True
              .IsRequired = True
              .MinValue = 0
              .MaxValue = 999999999999
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "CONCURRENCY_ID"

      End With
      Schema.Add(newLongPropertyInfo_13)

      ' Required caption text, at most 24 characters, with no capitalization rule, so the case
      ' entered is kept.
      Dim newStringPropertyInfo_14 as New StringValuePropertyInfo
      With newStringPropertyInfo_14
              .Name = "FieldCaptionOnScreen"
              .ColumnName = "FIELD_CAPTION_ON_SCREEN"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.DataProperty
              .Caption = "Field Caption on Screen"
              .Description = "Field Caption on Screen"
              .IsValueType = True
              .IsRequired = True
              .MaxLength = 24
              .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Publik
              .TypeRef = "varchar"

      End With
      Schema.Add(newStringPropertyInfo_14)


      ' Code properties are typed as AppCode and looked up by the Type and Subsystem parameters;
      ' here that is BADGE_FIELD within MTG. Badge field, line number and position are required.
      Dim newCodePropertyInfo_1 As New CodePropertyInfo
      With newCodePropertyInfo_1
        .Name = "BadgeFieldCode"
        .ColumnName = "BADGE_FIELD_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Badge Field"
        .Description = "Badge Detail Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Publik
        .Parameters.Add(New CodeParameter("Type", "BADGE_FIELD", False))
        .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))

      End With
      Schema.Add(newCodePropertyInfo_1)

      Dim newCodePropertyInfo_2 As New CodePropertyInfo
      With newCodePropertyInfo_2
        .Name = "LineNumberCode"
        .ColumnName = "LINE_NUMBER_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Line Number"
        .Description = "Line Number Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Publik
        .Parameters.Add(New CodeParameter("Type", "LINE_NUMBER", False))
        .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))

      End With
      Schema.Add(newCodePropertyInfo_2)

      ' Position code, restricted to the POSITION codes of the MTG subsystem.
      Dim newCodePropertyInfo_3 As New CodePropertyInfo
      With newCodePropertyInfo_3
        .Name = "PositionCode"
        .ColumnName = "POSITION_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Position"
        .Description = "Position Code"
        .IsRequired = True
        .AccessModifier = AccessModifiers.Publik
        .Parameters.Add(New CodeParameter("Type", "POSITION", False))
        .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))

      End With
      Schema.Add(newCodePropertyInfo_3)

      ' Font size is optional but defaults to the code value "16". That default is a code string,
      ' not a number, so it must match an existing FONT_SIZE code.
      Dim newCodePropertyInfo_4 As New CodePropertyInfo
      With newCodePropertyInfo_4
        .Name = "FontSizeCode"
        .ColumnName = "FONT_SIZE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Font Size"
        .Description = "Font Size Code"
        .AccessModifier = AccessModifiers.Publik
        .Parameters.Add(New CodeParameter("Type", "FONT_SIZE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
          .DefaultValue = "16"

      End With
      Schema.Add(newCodePropertyInfo_4)

      ' Font type is optional and defaults to the code "ARIAL", which must exist among the
      ' FONT_TYPE codes of the MTG subsystem.
      Dim newCodePropertyInfo_5 As New CodePropertyInfo
      With newCodePropertyInfo_5
        .Name = "FontTypeCode"
        .ColumnName = "FONT_TYPE_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeProperty
        .Type = GetType(AppCode)
        .Caption = "Font Type"
        .Description = "Font Type Code"
        .AccessModifier = AccessModifiers.Publik
        .Parameters.Add(New CodeParameter("Type", "FONT_TYPE", False))
        .Parameters.Add(New CodeParameter("Subsystem", "MTG", False))
          .DefaultValue = "ARIAL"

      End With
      Schema.Add(newCodePropertyInfo_5)

      ' The schema is registered only after all nineteen property definitions are added, so the
      ' registered schema is complete.
      Schemas.Add(Schema)

#End Region

    End Sub

    ''' <summary>
    ''' Shared helper that returns the item type's property descriptors without needing a collection
    ''' instance.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' Resolves the item type through App, the same way InitializeClass does, so it matches the
      ' type the collection holds.
      Dim typ As Type = App.GetAPITypeForInterface(GetType(IMeetingBadgeConfigDetail))
      ' Looks for a public static PropertyDescriptors method on the item type, including one
      ' inherited from a base class (FlattenHierarchy).
      Dim method As System.Reflection.MethodInfo = typ.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public)
      If method Is Nothing Then
        ' If no such method exists, the descriptors come from standard TypeDescriptor reflection
        ' over the item type.
        Return System.ComponentModel.TypeDescriptor.GetProperties(typ)
      Else
        ' Invoked with no target because the method is static. The Object result is converted to a
        ' PropertyDescriptorCollection on return.
        Return method.Invoke(Nothing, Nothing)
      End If
    End Function

  End Class

End Namespace
