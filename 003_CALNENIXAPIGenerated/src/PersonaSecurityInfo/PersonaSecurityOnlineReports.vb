' Holds a list of persona-security online report objects and describes how they map to the
' PSM_ONLINE_REPORT table. InitializeClass names the list and resolves the list and item
' interfaces to concrete API types through Global.App. InitializeSchema builds one schema whose
' Name comes from the list interface set there, so it relies on InitializeClass having run first.
' Typed Item, Add, AddNew, CreateNew and Remove members wrap the base collection, and Fill selects
' by the two-part key of ReportId and Application.
Option Explicit On

Imports System
Imports System.Runtime.CompilerServices
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports Microsoft.VisualBasic.CompilerServices
Imports CALNENIX.API
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.ReportingInfo
Imports CALNENIX.Enumerations

Namespace PersonaSecurityInfo

  #Region "Class PersonaSecurityOnlineReports"
  <Serializable(),  _
  ListBindable(True),  _
  Bindable(True),  _
  Description("A collection of PersonaSecurityOnlineReport objects.")>  _
  Public Class PersonaSecurityOnlineReports
    Inherits BusinessObjectCollection
    Implements IPersonaSecurityOnlineReports
  
    Public Sub New()

      MyBase.New()

    End Sub
    Public Sub New(ByVal OrgId As String,  _
    ByVal OrgUnitId As String)

      MyBase.New(OrgId, OrgUnitId)

    End Sub
    Public Sub New(ByVal Name As String,  _
    ByVal ParentObject As IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo,  _
    ByVal context As System.Runtime.Serialization.StreamingContext)

      MyBase.New(info, context)

    End Sub
  
    ' INITIALIZE CLASS
    Protected Overrides Sub InitializeClass()

      ' Only an empty name is replaced by the default, so a non-empty name already set on the
      ' collection is kept.
      If Me.Name.Length = 0 Then
         Me.Name = "PersonaSecurityOnlineReports"
      End If

      Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo
      Me._ListInterface = GetType(IPersonaSecurityOnlineReports)
      ' The concrete list and item types come from the application's interface mapping rather than
      ' being fixed here. The items created or cast may therefore be a type other than
      ' PersonaSecurityOnlineReport.
      Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IPersonaSecurityOnlineReport)
      Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub
    Public ReadOnly Property Item(ByVal nIndex As Integer) As IPersonaSecurityOnlineReport
    Get

      ' An index outside 0 to Count-1 returns Nothing instead of throwing; with three items,
      ' indexes 3 and -1 both give Nothing.
      If (nIndex >= 0) And (nIndex < Me.Items.Count) Then

         Return CType(MyBase.Item(nIndex), IPersonaSecurityOnlineReport)

      End If

      Return Nothing

    End Get
    End Property
    Public Overridable Overloads Sub Fill(ByVal ReportId As String,  _
    ByVal Application As String)

      ' Resetting first drops criteria left from any earlier fill. Both key columns are then added
      ' before the parameterless Fill is called.
      Filter.Reset()
      Filter.Add("ReportId", ReportId)
      Filter.Add("Application", Application)
      Fill()

    End Sub
    Public Overloads Function Add(ByVal Item As IPersonaSecurityOnlineReport) As Integer
      
      MyBase.Add(Item)

      ' The returned index assumes the base Add appends at the end: with two items before the
      ' call, Count becomes 3 and 2 is returned.
      Return (Count - 1)

    End Function
    Public Overloads Function AddNew() As IPersonaSecurityOnlineReport

      Return CType(MyBase.AddNew(), IPersonaSecurityOnlineReport)

    End Function
    Public Overloads Function CreateNew() As IPersonaSecurityOnlineReport

      ' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag
      ' itself before returning it.
      Dim obj As IBusinessObject = MyBase.BaseCreateNew()
      obj.IsNewObjectFlag = true

      Return CType(obj, IPersonaSecurityOnlineReport)

    End Function
    Public Overloads Sub Remove(ByVal Item As IPersonaSecurityOnlineReport)
      
      MyBase.Remove(Item)

    End Sub
    ''' <summary>
    ''' Declares, property by property, the column name, type, caption, validation and access for
    ''' each item property. The Name values match the strings the item passes to Getter and Setter.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

      Dim Schema As ISchema
      Schema = New Schema
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Persona Security Online Report"
      Schema.TableName = "PSM_ONLINE_REPORT"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim ReportId As New StringValuePropertyInfo()
      With ReportId

        .Name = "ReportId"
        .ColumnName = "REPORT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Report ID"
        .Description = "This value property displays the report ID."
        .IsValueType = true
        .IsRequired = true
        ' ReportId takes the first key position and Application the second, so together they form
        ' the key that Fill(ReportId, Application) filters on. Both are required, upper-cased and
        ' at most 120 characters.
        .KeyPosition = 1
        .MaxLength = 120
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UPPER
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "APPLICATION_CODE"

      End With
      Schema.Add(ReportId)

      Dim Application As New StringValuePropertyInfo()
      With Application

        .Name = "Application"
        .ColumnName = "APPLICATION"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Application"
        .Description = "This value property displays the application."
        .IsValueType = true
        .IsRequired = true
        .KeyPosition = 2
        .MaxLength = 120
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UPPER
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "APPLICATION_CODE"

      End With
      Schema.Add(Application)

      ' ActiveFlag is not marked required, unlike the two key columns.
      Dim ActiveFlag As New BooleanValuePropertyInfo()
      With ActiveFlag

        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Active"
        .Description = "This value property displays whether the user is active."
        .IsValueType = true
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "YES_NO"

      End With
      Schema.Add(ActiveFlag)

      Dim AddedBy As New StringValuePropertyInfo()
      With AddedBy

        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Added By"
        .Description = "This value property displays the name of the person who created the record."
        .IsValueType = true
        ' AddedBy is required and limited to 20 upper-cased characters, while ChangedBy below has
        ' the same limit but is optional.
        .IsRequired = true
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UPPER
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "USER_ID"

      End With
      Schema.Add(AddedBy)

      Dim AddedOn As New DateValuePropertyInfo()
      With AddedOn

        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Added On"
        .Description = "This value property displays the date the record was created."
        .IsValueType = true
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "datetime"

      End With
      Schema.Add(AddedOn)

      Dim ChangedBy As New StringValuePropertyInfo()
      With ChangedBy

        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Modified By"
        .Description = "This value property displays the name of the person who last modifed the record."
        .IsValueType = true
        .MaxLength = 20
        .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.UPPER
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "USER_ID"

      End With
      Schema.Add(ChangedBy)

      Dim ChangedOn As New DateValuePropertyInfo()
      With ChangedOn

        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Modified On"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = true
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "datetime"

      End With
      Schema.Add(ChangedOn)

      Dim ConcurrencyId As New LongValuePropertyInfo()
      With ConcurrencyId

        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = true
        .MinValue = 0
        ' The upper bound of twelve nines fits comfortably in a Long.
        .MaxValue = 999999999999
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .TypeRef = "CONCURRENCY_ID"

      End With
      Schema.Add(ConcurrencyId)

      ' Typed as AppCode with PropertyType CodeData rather than as a string. It is required but
      ' has no MaxLength or capitalization rule, and the two CodeParameter entries are attached to
      ' it.
      Dim ReportCategoryCode As New CodePropertyInfo()
      With ReportCategoryCode

        .Name = "ReportCategoryCode"
        .ColumnName = "REPORT_CATEGORY_CODE"
        .IsValueType = true
        .PropertyType = PropertyTypeEnum.CodeData
        .Type = GetType(AppCode)
        .Caption = "Report Category"
        .Description = "Report Category"
        .IsRequired = true
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .Parameters.Add(New CodeParameter("Subsystem", "TRS", False))
        .Parameters.Add(New CodeParameter("Type", "REPORT_CATEGORY", False))

      End With
      Schema.Add(ReportCategoryCode)

      ' No ColumnName is set because this is an embedded relationship, not a table column. It
      ' links to at most one IReportingApplications entry through the RelationshipPair built from
      ' ReportId and Application, with ValuePropogationFlags.Both.
      Dim ReportingApplication As New ListPropertyInfo()
      With ReportingApplication

        .Name = "ReportingApplication"
        .Type = GetType(IReportingApplication)
        .PropertyType = PropertyTypeEnum.ListData
        .Caption = ""
        .Description = "This list property displays the reporting application."
        .IsValueType = false
        .Relationship.TargetCollectionInterface = GetType(IReportingApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ReportId", "Application", true, ValuePropogationFlags.Both) )
        .Relationship.RelationshipType = RelationshipTypeEnum.Embedded
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE

      End With
      Schema.Add(ReportingApplication)

      ' Same zero-to-one embedded shape and ReportId/Application pair as ReportingApplication, but
      ' the target is IPersonaSecurityApplications.
      Dim PSMApplication As New ListPropertyInfo()
      With PSMApplication

        .Name = "PSMApplication"
        .Type = GetType(IPersonaSecurityApplication)
        .PropertyType = PropertyTypeEnum.ListData
        .Caption = "PSMApplication"
        .Description = "This list property displays the PSM application."
        .IsValueType = false
        .Relationship.TargetCollectionInterface = GetType(IPersonaSecurityApplications)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        .Relationship.Add(New RelationshipPair("ReportId", "Application", true, ValuePropogationFlags.Both) )
        .Relationship.RelationshipType = RelationshipTypeEnum.Embedded
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE

      End With
      Schema.Add(PSMApplication)

      ' Has no ColumnName and defaults to False; the item reads this value from its
      ' _HasViewPermission field rather than through Getter.
      Dim HasViewPermission As New BooleanValuePropertyInfo()
      With HasViewPermission

        .Name = "HasViewPermission"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.ValueType
        .Caption = "Has VIEW Permission?"
        .Description = "This transient property specifies whether the user has permission to VIEW the report."
        .IsValueType = true
        .AccessModifier = Global.CALNENIX.Enumerations.AccessModifiers.READ_WRITE_CREATE
        .DefaultValue = False

      End With
      Schema.Add(HasViewPermission)
      ' The schema is added only after every property has been put on it.
      Schemas.Add(Schema)

    End Sub
    ''' <summary>
    ''' Looks for a public shared PropertyDescriptors method on the mapped item type;
    ''' FlattenHierarchy lets one inherited from a base class count. If found, it is invoked with no
    ''' target and no arguments, so the item's fixed ordering is reused. Otherwise
    ''' TypeDescriptor.GetProperties describes the type directly.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      
      Dim interfaceType As Type = [Global].App.GetAPITypeForInterface(GetType(IPersonaSecurityOnlineReport))      
      Dim collectionMTD As Reflection.MethodInfo = interfaceType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

      If collectionMTD Is Nothing Then       
         Return TypeDescriptor.GetProperties(interfaceType)
      end if
    
      Return CType(collectionMTD.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

   End Function

 End Class
  #End Region


End Namespace
