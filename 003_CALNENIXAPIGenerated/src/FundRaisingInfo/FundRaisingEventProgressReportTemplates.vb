' A typed collection of fund-raising event progress report template business objects, layered on
' BusinessObjectCollection. InitializeClass sets the collection name and namespace and records the
' list and item interfaces, resolving their concrete types through [Global].App. InitializeSchema
' then describes the backing table column by column and reads _ListInterface, so it needs
' InitializeClass to have run first. The typed members cast to and from IBusinessObject and hand
' the work to the base collection, with Fill narrowing the shared Filter to one template id before
' loading. PropertyDescriptors gives binding code the item type's descriptors without needing an
' instance.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Imports CALNENIX.API.FundRaisingInfo


Namespace FundRaisingInfo
  
  <Serializable()> _
  <Bindable(True)> _
  <ListBindable(True)> _
  <Description("A collection of Fund Raising Event Progress Report Template objects")> _
  Public Class FundRaisingEventProgressReportTemplates
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates
  
 #Region "Public Constructors"
    
     ''' <summary>
     ''' Each constructor only forwards its arguments to the matching BusinessObjectCollection
     ''' constructor and adds no state of its own.
     ''' </summary>
     Public Sub New()
      MyBase.New()
    End Sub
    
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub
    
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    
    ''' <summary>
    ''' Deserialization constructor that goes with the Serializable attribute, so the collection can
    ''' be rebuilt from a SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub
  
    
#End Region
    
  
#Region "Protected Methods"
  
  Protected Overrides Sub InitializeClass()
  
    ' A name already set, for example through the Name/ParentObject constructor, is kept; the
    ' default is used only when Name is empty.
    If Name.Length = 0 Then Name = "FundRaisingEventProgressReportTemplates"
    CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
    _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplates)
    ' The concrete list type comes from App's interface-to-type lookup rather than GetType(Me), so
    ' it may be a different class than this one.
    _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
    _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate)
    _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)
    
  End Sub
  
  Protected Overrides Sub InitializeSchema()
      
    ' One schema describes the whole table; each property info added below maps one property Name
    ' to one ColumnName, and every entry here is marked ReadOnly.
    Dim sch As ISchema : sch = New Schema
    
    sch.Name = _ListInterface.FullName
    sch.ItemCaption = "Fund Raising Event Progress Report Template"
    sch.TableName =  "FND_EVENT_PROG_RPT_TEMPLATE"
    sch.DatabaseObjectType = DatabaseObjectTypeEnum.Table
    
    ' The template id is the only entry with a KeyPosition, so it alone forms the key. Its range
    ' runs from 0 to 999999999999, which needs a Long because the upper bound is larger than
    ' Integer.MaxValue.
    Dim templateIdInfo As New LongValuePropertyInfo()
    With templateIdInfo
      .Name = "FundRaisingEventProgressReportTemplateId"
      .ColumnName = "FND_EVENT_PROGRESS_REPORT_TEMPLATE_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Fund Raising Event Progress Report Template Id"
      .Description = "Fund Raising Event Progress Report Template Id"
      .IsValueType = True
      .IsRequired = True
      .KeyPosition = 1
      .MinValue = 0
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "bigint"
    End With
    sch.Add(templateIdInfo)
    
    Dim templateNameInfo As New StringValuePropertyInfo()
    With templateNameInfo
      .Name = "TemplateName"
      .ColumnName = "TEMPLATE_NAME"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Template Name"
      .Description = "Template Name"
      .IsValueType = True
      .MaxLength = 80
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "varchar"
    End With
    sch.Add(templateNameInfo)
    
    Dim templateDescriptionInfo As New StringValuePropertyInfo()
    With templateDescriptionInfo
      .Name = "TemplateDescription"
      .ColumnName = "TEMPLATE_DESCRIPTION"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Template Description"
      .Description = "Template Description"
      .IsValueType = True
      .MaxLength = 250
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "varchar"
    End With
    sch.Add(templateDescriptionInfo)
    
    ' The begin and end dates have no DefaultValue and are not required, so either may be empty.
    Dim availableBeginDateInfo As New DateValuePropertyInfo()
    With availableBeginDateInfo
      .Name = "AvailableBeginDate"
      .ColumnName = "AVAILABLE_BEGIN_DATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Available Begin Date"
      .Description = "Available Begin Date"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    sch.Add(availableBeginDateInfo)
    
    ' Name and ColumnName are spelled exactly as shown; changing either one changes which property
    ' or column this entry refers to.
    Dim availalbeEndDateInfo As New DateValuePropertyInfo()
    With availalbeEndDateInfo
      .Name = "AvailalbeEndDate"
      .ColumnName = "AVAILALBE_END_DATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Availalbe End Date"
      .Description = "Availalbe End Date"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    sch.Add(availalbeEndDateInfo)
    
    ' This flag defaults to True, while NationalFlag below defaults to False; both use the YES_NO
    ' type reference rather than a plain bit type.
    Dim activeFlagInfo As New BooleanValuePropertyInfo()
    With activeFlagInfo
      .Name = "ActiveFlag"
      .ColumnName = "ACTIVE_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Active"
      .Description = "Active"
      .IsValueType = True
      .DefaultValue = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "YES_NO"
    End With
    sch.Add(activeFlagInfo)
    
    Dim nationalFlagInfo As New BooleanValuePropertyInfo()
    With nationalFlagInfo
      .Name = "NationalFlag"
      .ColumnName = "NATIONAL_FLAG"
      .Type = GetType(Boolean)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "National"
      .Description = "National"
      .IsValueType = True
      .DefaultValue = False
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "YES_NO"
    End With
    sch.Add(nationalFlagInfo)
    
    ' MaxLength is read from a runtime parameter when the schema is built, so the allowed length
    ' depends on configuration. The value is set to be trimmed, upper-cased and left-padded with
    ' "0" with no prefix.
    Dim chapterMasterCustomerIdInfo As New StringValuePropertyInfo()
    With chapterMasterCustomerIdInfo
      .Name = "ChapterMasterCustomerId"
      .ColumnName = "CHAPTER_MASTER_CUSTOMER_ID"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Chapter Master Customer Id"
      .Description = "Chapter Master Customer Id"
      .IsValueType = True
      .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
      .Capitalization = Enumerations.CapitalizationRuleEnum.TrimUpper
      .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
      .PaddingCharacter = "0"c
      .PaddingPrefix = ""
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "CUSTOMER_ID"
    End With
    sch.Add(chapterMasterCustomerIdInfo)
    
    ' The chapter sub id is an Integer limited to -999 through 999.
    Dim chapterSubCustomerIdInfo As New IntegerValuePropertyInfo()
    With chapterSubCustomerIdInfo
      .Name = "ChapterSubCustomerId"
      .ColumnName = "CHAPTER_SUB_CUSTOMER_ID"
      .Type = GetType(Integer)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Chapter Sub Customer Id"
      .Description = "Chapter Sub Customer Id"
      .IsValueType = True
      .MinValue = -999
      .MaxValue = 999
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "SUB_SEQUENCE"
    End With
    sch.Add(chapterSubCustomerIdInfo)
    
    ' The two merge text columns are set up the same way, each allowing up to 2000 characters.
    Dim defaultMergeText1Info As New StringValuePropertyInfo()
    With defaultMergeText1Info
      .Name = "DefaultMergeText1"
      .ColumnName = "DEFAULT_MERGE_TEXT_1"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Default Merge Text 1"
      .Description = "Default Merge Text 1"
      .IsValueType = True
      .MaxLength = 2000
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "varchar"
    End With
    sch.Add(defaultMergeText1Info)
    
    Dim defaultMergeText2Info As New StringValuePropertyInfo()
    With defaultMergeText2Info
      .Name = "DefaultMergeText2"
      .ColumnName = "DEFAULT_MERGE_TEXT_2"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Default Merge Text 2"
      .Description = "Default Merge Text 2"
      .IsValueType = True
      .MaxLength = 2000
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "varchar"
    End With
    sch.Add(defaultMergeText2Info)
    
    ' AddedBy is required and ChangedBy is not; both are upper-cased, trimmed and limited to 20
    ' characters.
    Dim addedByInfo As New StringValuePropertyInfo()
    With addedByInfo
      .Name = "AddedBy"
      .ColumnName = "ADDOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added By"
      .Description = "Added By"
      .IsValueType = True
      .IsRequired = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.TrimUpper
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "USER_ID"
    End With
    sch.Add(addedByInfo)
    
    Dim addedOnInfo As New DateValuePropertyInfo()
    With addedOnInfo
      .Name = "AddedOn"
      .ColumnName = "ADDDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Added On"
      .Description = "Added On"
      .IsValueType = True
      .IsRequired = True
      ' Date.Today already has a zero time part, so the default is midnight of the day
      ' InitializeSchema ran. It is captured once here and is not recomputed when a row is added.
      .DefaultValue = Date.Today.Date
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    sch.Add(addedOnInfo)
    
    Dim changedByInfo As New StringValuePropertyInfo()
    With changedByInfo
      .Name = "ChangedBy"
      .ColumnName = "MODOPER"
      .Type = GetType(String)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Changed By"
      .Description = "Changed By"
      .IsValueType = True
      .MaxLength = 20
      .Capitalization = Enumerations.CapitalizationRuleEnum.TrimUpper
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "USER_ID"
    End With
    sch.Add(changedByInfo)
    
    Dim changedOnInfo As New DateValuePropertyInfo()
    With changedOnInfo
      .Name = "ChangedOn"
      .ColumnName = "MODDATE"
      .Type = GetType(Date)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Changed On"
      .Description = "Changed On"
      .IsValueType = True
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "datetime"
    End With
    sch.Add(changedOnInfo)
    
    ' The concurrency id defaults to 0 and, unlike the key, may be negative, from -999999999999
    ' through 999999999999.
    Dim concurrencyIdInfo As New LongValuePropertyInfo()
    With concurrencyIdInfo
      .Name = "ConcurrencyId"
      .ColumnName = "CONCURRENCY_ID"
      .Type = GetType(Long)
      .PropertyType = Enumerations.PropertyTypeEnum.Value
      .Caption = "Concurrency Id"
      .Description = "Concurrency Id"
      .IsValueType = True
      .DefaultValue = 0
      .MinValue = -999999999999
      .MaxValue = 999999999999
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .TypeRef = "CONCURRENCY_ID"
    End With
    sch.Add(concurrencyIdInfo)
    
    ' A code-typed property whose value is an AppCode. It has no TypeRef; instead it carries a
    ' "Type" parameter set to "TEMPLATE_TYPE".
    Dim templateTypeCodeInfo As New CodePropertyInfo()
    With templateTypeCodeInfo
      .Name = "TemplateTypeCode"
      .ColumnName = "TEMPLATE_TYPE_CODE"
      .IsValueType = True
      .PropertyType = Enumerations.PropertyTypeEnum.Code
      .Type = GetType(AppCode)
      .Caption = "Template Type"
      .Description = "Template Type"
      .AccessModifier = Enumerations.AccessModifiers.ReadOnly
      .Parameters.Add(New CodeParameter("Type", "TEMPLATE_TYPE", False))
    End With
    sch.Add(templateTypeCodeInfo)
    
    ' Only this one schema is registered, which makes the column list above the full description
    ' of the collection's items.
    Schemas.Add(sch)
    
  End Sub
  
#End Region
      
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate
      Get
        ' An out-of-range index returns Nothing instead of throwing. For example, with 3 items,
        ' nIndex -1 or 3 gives Nothing, while 0 to 2 give the cast item.
        If (nIndex >= 0 And nIndex < Items.Count) Then _
        Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate)
        Return Nothing
      End Get
    End Property
    
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventProgressReportTemplateId As Long)
    
      ' Reset clears any earlier filter conditions, so the load matches the given id only. The
      ' filter is left in place on the collection after the call.
      Filter.Reset()
      ' The filter takes string values, so the id is converted with CStr; for example, 42 becomes
      ' "42".
      Filter.Add("FundRaisingEventProgressReportTemplateId", CStr(FundRaisingEventProgressReportTemplateId))
      Fill()
      
    End Sub 
    
    Public Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate) As Integer
      ' DirectCast throws InvalidCastException if the object does not also implement
      ' IBusinessObject.
      Call MyBase.Add(DirectCast(Item, IBusinessObject))
      ' Count - 1 is reported as the new item's index; for example, adding to a collection of 3
      ' returns 3.
      Return Count - 1
    End Function
    
    Public Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate
      Return DirectCast(MyBase.AddNew(),CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate)
    End Function
        
    Public Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate
      ' Unlike AddNew, this goes through BaseCreateNew and then sets IsNewObjectFlag explicitly
      ' before returning the typed object.
      Dim obj As IBusinessObject = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate)
    End Function
    
    Public Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate)
      Call MyBase.Remove(DirectCast(Item, IBusinessObject))
    End Sub
    
        
  ''' <summary>
  ''' This method is Shared, so a caller can get the column descriptors without building a
  ''' collection. It first resolves the concrete item type through App, in the same way
  ''' InitializeClass does.
  ''' </summary>
  Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
  
    Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProgressReportTemplate))

    ' FlattenHierarchy together with Static and Public also finds a public shared
    ' PropertyDescriptors method that the item type inherits from a base class.
    Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors",
    Reflection.BindingFlags.Static Or
    Reflection.BindingFlags.Public Or
    Reflection.BindingFlags.FlattenHierarchy)
  
    If m Is Nothing Then
      ' If the item type has no such method, the descriptors come from standard TypeDescriptor
      ' reflection over the type's public properties.
      Return TypeDescriptor.GetProperties(t)
    Else
      ' The method is invoked as static with no arguments, and its result must be a
      ' PropertyDescriptorCollection or the DirectCast throws.
      Return DirectCast(m.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End If

  End Function
    
  End Class
    
End Namespace
