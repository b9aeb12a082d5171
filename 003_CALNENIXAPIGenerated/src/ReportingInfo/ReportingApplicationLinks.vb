' Holds and loads report-to-application link items and defines the schema that the items read
' their values through. InitializeClass names the collection and resolves the list and item
' classes from their interfaces. InitializeSchema reads the list interface set there, maps each
' property to a column of TRS_APPLICATION_LINK, sets keys, limits and capitalization, and declares
' two link relationships and a transient permission flag. Fill narrows loading to one ReportId and
' Application pair, and the typed Add, AddNew, CreateNew, Remove and Item members cast between the
' base collection and the item interface.
Option Infer On

Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.Enumerations

Namespace ReportingInfo
<Serializable()> _
<System.ComponentModel.Description("A collection of ReportingApplicationLink objects.")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Public Class ReportingApplicationLinks
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks


    Public Sub New()
      MyBase.New()
    End Sub


    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Initializes class level values.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Keeps any name already set and falls back to the class name only when the current name is
      ' empty.
      If Name.Length = 0 Then
        Name = "ReportingApplicationLinks"
      End If
			CALNENIXNamespace = NamespaceEnum.ReportingInfo
      _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationLinks)
      ' The concrete list and item classes are looked up from their interfaces through App rather
      ' than named directly, so whatever class App maps each interface to is recorded here.
      _ListType = CType(Global.App.GetAPITypeForInterface(_ListInterface), Type)
      _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationLink)
      _ItemType = CType(Global.App.GetAPITypeForInterface(_ItemInterface), Type)

    End Sub
    ''' <summary>Returns the specified item from the collection by it's index.</summary>
    ''' <param name="nIndex">The index to the item.</param>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationLink Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0
            ' to 2 return items, while -1 or 3 return Nothing.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingApplicationLink)
            End If
            Return Nothing
        End Get
    End Property
    Public Overridable Overloads Sub Fill(ByVal ReportId As String, ByVal Application As String) Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks.Fill
      ' Reset clears earlier criteria so that a repeated Fill does not combine old and new values.
      ' The two values added are the schema's two key columns, positions 1 and 2.
      Filter.Reset()
      Filter.Add("ReportId", ReportId)
      Filter.Add("Application", Application)
      Fill()
    End Sub
    ''' <summary>Add an existing ReportingApplicationLink object to the collection.</summary>
  Public Function Add(Item As CALNENIX.API.ReportingInfo.IReportingApplicationLink) As Integer Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks.Add
      MyBase.Add(Item)
      ' Returns Count - 1 as the new index, which is the item's position when the base Add appends
      ' at the end. For example, adding to a collection of 4 gives Count 5 and returns 4.
      Return Me.Count - 1
    End Function

    ''' <summary>Add and return a new ReportingApplicationLink object to this collection.</summary>
    Public Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationLink Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks.AddNew
      Return DirectCast(MyBase.AddNew(), CALNENIX.API.ReportingInfo.IReportingApplicationLink)
    End Function

    ''' <summary>Create and return a new ReportingApplicationLink object.</summary>
    ''' <remarks>This will not add this new ReportingApplicationLink object to the collection.</remarks>
    Public Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationLink Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks.CreateNew
      ' The new item is marked with IsNewObjectFlag but is left out of the collection; AddNew or
      ' Add places an item in it.
      Dim itm As IBusinessObject = MyBase.BaseCreateNew()
      itm.IsNewObjectFlag = True
      Return DirectCast(itm, CALNENIX.API.ReportingInfo.IReportingApplicationLink)
    End Function

    ''' <summary>Remove a specific ReportingApplicationLink from this collection.</summary>
    Public Overloads Sub Remove(Item As CALNENIX.API.ReportingInfo.IReportingApplicationLink) Implements CALNENIX.API.ReportingInfo.IReportingApplicationLinks.Remove
      MyBase.Remove(Item)
    End Sub

    ''' <summary>Initializes the ReportingApplicationLinks CALNENIXSchema object describing the schema for this class.</summary>
    Protected Overrides Sub InitializeSchema()

      Dim schema As ISchema = New Schema()
      ' The schema name comes from _ListInterface, so InitializeClass must have set it before this
      ' runs.
      schema.Name = _ListInterface.FullName
      schema.ItemCaption = "Reporting Application Link"
      schema.TableName = "TRS_APPLICATION_LINK"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim prop As ValuePropertyInfo
      Dim propcode As CodePropertyInfo
      prop = New StringValuePropertyInfo
      With prop
        .Name = "ReportId"
        .ColumnName = "REPORT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Report ID"
        .Description = "This value property displays the report ID."
        .IsValueType = True
        .IsRequired = True
        ' ReportId is key position 1, is capped at 12 characters and is uppercased.
        CType(prop, ValuePropertyInfo).KeyPosition = 1
        CType(prop, StringValuePropertyInfo).MaxLength = 12
        CType(prop, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "APPLICATION_CODE"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(prop)
      prop = New StringValuePropertyInfo
      With prop
        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = True
        .IsRequired = True
        CType(prop, ValuePropertyInfo).KeyPosition = 2
        ' Application is key position 2 and allows up to 120 characters; unlike ReportId, it has
        ' no capitalization rule.
        CType(prop, StringValuePropertyInfo).MaxLength = 120
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "APPLICATION_CODE_MEDIUM"
      End With
      schema.Add(prop)
      prop = New BooleanValuePropertyInfo
      With prop
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Active"
        .Description = "This value property allows for the setting of the Active flag."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "YES_NO"
        .IsAvailableforAdvancedSearch = True
      End With
      schema.Add(prop)
      prop = New StringValuePropertyInfo
      With prop
        .Name = "AddedBy"
        ' The audit columns AddedBy, AddedOn, ChangedBy and ChangedOn have no setters on the item
        ' class. Only AddedBy is required, and both user columns are capped at 20 uppercase
        ' characters.
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        .IsRequired = True
        CType(prop, StringValuePropertyInfo).MaxLength = 20
        CType(prop, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(prop)
      prop = New DateValuePropertyInfo
      With prop
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(prop)
      prop = New StringValuePropertyInfo
      With prop
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        CType(prop, StringValuePropertyInfo).MaxLength = 20
        CType(prop, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      schema.Add(prop)
      prop = New DateValuePropertyInfo
      With prop
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(DateTime)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "datetime"
      End With
      schema.Add(prop)
      prop = New LongValuePropertyInfo
      With prop
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        ' ConcurrencyId is limited to the range 0 through 999,999,999,999, a twelve-digit maximum.
        CType(prop, LongValuePropertyInfo).MinValue = 0
        CType(prop, LongValuePropertyInfo).MaxValue = 999999999999
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      schema.Add(prop)
      prop = New StringValuePropertyInfo
      With prop
        .Name = "ApplicationPersonify"
        .ColumnName = "APPLICATION_PERSONIFY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Application Screen"
        .Description = "This value property displays the application screen."
        .IsValueType = True
        .IsRequired = True
        ' No MaxLength is set for ApplicationPersonify, so only the required and uppercase rules
        ' apply to it.
        CType(prop, StringValuePropertyInfo).Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.Public
        .TypeRef = "APPLICATION_CODE"
      End With
      schema.Add(prop)
      propcode = New CodePropertyInfo
      With propcode
        .Name = "ReportCategoryCode"
        .ColumnName = "REPORT_CATEGORY_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.Code
        ' The category is stored as an AppCode whose allowed values are selected by the Subsystem
        ' TRS and Type REPORT_CATEGORY parameters. The item's ReportCategoryCodeString setter
        ' converts text through this code's List.
        .Type = GetType(AppCode)
        .Caption = "Report Category"
        .Description = "Report Category"
        .IsRequired = True
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers.Public
        .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
        .Parameters.Add(New CodeParameter("Type", "REPORT_CATEGORY", False))
      End With
      schema.Add(propcode)
      Dim proplist As ListPropertyInfo
      proplist = New ListPropertyInfo
      With proplist
        .Name = "ReportingApplication"
        .Type = GetType(CALNENIX.API.ReportingInfo.IReportingApplication)
        .PropertyType = PropertyTypeEnum.List
        ' Both list properties describe optional single-target links (MinOccurs 0, MaxOccurs 1)
        ' through the same ReportId and Application pair with the Key propagation flag. They
        ' differ only in the target collection: reporting applications here and persona security
        ' applications below.
        .Caption = ""
        .Description = "This list property displays the reporting application."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ReportId", "Application", True, ValuePropogationFlags.Key))
        .Relationship.RelationshipType = RelationshipTypeEnum.Link
        .AccessModifier = AccessModifiers.Public
      End With
      schema.Add(proplist)
      proplist = New ListPropertyInfo
      With proplist
        .Name = "PSMApplication"
        .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplication)
        .PropertyType = PropertyTypeEnum.List
        .Caption = "PSMApplication"
        .Description = "This list property displays the PSM application."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ReportId", "Application", True, ValuePropogationFlags.Key))
        .Relationship.RelationshipType = RelationshipTypeEnum.Link
        .AccessModifier = AccessModifiers.Public
      End With
      schema.Add(proplist)

      Dim bprop As BooleanValuePropertyInfo
      bprop = New BooleanValuePropertyInfo
      With bprop
        ' HasViewPermission has no ColumnName, which matches its description as transient. The
        ' item class keeps it in a field rather than reading it by name, and it defaults to False.
        .Name = "HasViewPermission"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Value
        .Caption = "Has VIEW Permission?"
        .Description = "This transient property specifies whether the user has permission to view the report."
        .IsValueType = True
        .AccessModifier = AccessModifiers.Public
				.DefaultValue = False
			End With
			schema.Add(bprop)

			' Registers the schema only after all thirteen property definitions have been added to
			' it.
			Schemas.Add(schema)

    End Sub
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Reflection is used because the item class comes from the interface mapping.
      ' FlattenHierarchy lets an inherited public static PropertyDescriptors count, and Invoke
      ' passes Nothing as the target because the method is static. When the type has no such
      ' method, TypeDescriptor.GetProperties returns all of its properties, with no bindable
      ' filter or ordering.
      Dim itmtype As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationLink))
      Dim method As Reflection.MethodInfo = itmtype.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      If method Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(itmtype)
      Else
        Return CType(method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

    End Function



  End Class

End Namespace
