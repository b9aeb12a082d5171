' Defines a business object for one security application record and a collection type for
' application type records. Every data property of the application object reads and writes through
' the base class's Getter and Setter, keyed by a property name string. The group-privilege and
' save methods all throw, and are left to overriding code. The collection registers its list and
' item interfaces in InitializeClass, and InitializeSchema then uses them to map item properties
' onto columns of PSM_APPLICATION_TYPE, including a containment list of applications linked by
' ApplicationTypeCode. Fill narrows the collection's Filter to one type code before loading, and
' both PropertyDescriptors functions resolve the concrete type behind an interface at run time.
Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo
Imports CALNENIX.API.ApplicationInfo
Imports CALNENIX.API.ReportingInfo


Namespace PersonaSecurityInfo

    ''' <summary>
    ''' Business object whose values live in the base class's storage, reached through Getter and
    ''' Setter with a string key. Each key must match a property name the base class knows, or the
    ''' lookup will not find the value.
    ''' </summary>
    <Serializable()> _
    <Description("Persona Security Application")> _
    Public Class PersonaSecurityApplication
        Inherits BusinessObject
        Implements IPersonaSecurityApplication

#Region " Member Variables "

        ''' <summary>
        ''' Declared Friend so code elsewhere in the assembly can assign it. Nothing in this class
        ''' ever assigns it, so PermittedGroups returns Nothing until outside code does.
        ''' </summary>
        Friend _PermittedGroups As System.Data.DataView
        ''' <summary>
        ''' Same pattern as _PermittedGroups. It stays Nothing unless code elsewhere in the assembly
        ''' sets it.
        ''' </summary>
        Friend _NonPermittedGroups As System.Data.DataView

#End Region

#Region " Business Properties and Methods "


#Region " Constructors "

        ''' <summary>
        ''' Parameterless construction leaves all setup to BusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Attaches the object to its owning collection and passes Nothing as the row, so no
        ''' backing data row is supplied.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.new(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Hands the owning collection and the data row to the base class together. Getter and
        ''' Setter then work against whatever storage the base builds from them.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.new(Container, Row)
        End Sub

        ''' <summary>
        ''' Builds the object from a schema alone, with no container.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.new(Schema)
        End Sub

        ''' <summary>
        ''' Deserialization constructor. The runtime calls this signature when the type uses custom
        ''' serialization, and all state restoration is delegated to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Tells the base class which collection type holds items of this class.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType As Type
            Get
                Return GetType(PersonaSecurityApplications)
            End Get
        End Property

        <Description(" Displays the application code. ")>
        Public Overridable Property Application() As String Implements IPersonaSecurityApplication.Application
            Get
                ' If Getter returns Nothing, CType to String yields Nothing rather than throwing.
                Return CType(Getter("Application"), String)
            End Get
            Set(Value As String)
                ' The key string must match the one used by the getter, or reads and writes would
                ' reach different values.
                Setter("Application", Value)
            End Set
        End Property


        <Description(" Displays the application description. ")>
        Public Overridable Property ApplicationDescription() As String Implements IPersonaSecurityApplication.ApplicationDescription
            Get
                Return CType(Getter("ApplicationDescription"), String)
            End Get
            Set(Value As String)
                Setter("ApplicationDescription", Value)
            End Set
        End Property

        <Description(" Displays the application type. ")>
        Public Overridable Property ApplicationTypeCode() As CALNENIX.API.Core.ICode Implements IPersonaSecurityApplication.ApplicationTypeCode
            Get
                ' The stored value must be an ICode object. Any other non-null type makes CType
                ' throw InvalidCastException.
                Return CType(Getter("ApplicationTypeCode"), Core.ICode)
            End Get
            Set(Value As CALNENIX.API.Core.ICode)
                Setter("ApplicationTypeCode", Value)
            End Set
        End Property

        <Description(" Displays the application type. ")>
        Public Property ApplicationTypeCodeString() As String Implements IPersonaSecurityApplication.ApplicationTypeCodeString
            Get
                ' Reads the same "ApplicationTypeCode" key as the typed property, but uses the
                ' Getter overload with a True second argument and casts the result to String.
                Return CType(Getter("ApplicationTypeCode", True), String)
            End Get
            Set(Value As String)
                ' Looks up Value in the list reached from the current code object, converts the
                ' match to a code object, and assigns it through the typed ApplicationTypeCode
                ' property. That way both setters end in the same Setter call.
                ApplicationTypeCode = ApplicationTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        <Description(" Allows for active registration of the user. ")>
        Public Overridable Property ActiveFlag() As Boolean Implements IPersonaSecurityApplication.ActiveFlag
            Get
                ' If Getter returns Nothing, the Boolean conversion yields False instead of
                ' throwing.
                Return CType(Getter("ActiveFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("ActiveFlag", Value)
            End Set
        End Property

        <Description(" Displays the name of the person who created the record. ")>
        Public Overridable ReadOnly Property AddedBy() As String Implements IPersonaSecurityApplication.AddedBy
            Get
                ' The audit properties have no setter here, so their values can only arrive
                ' through the base storage.
                Return CType(Getter("AddedBy"), String)
            End Get
        End Property


        <Description(" Displays the date the record was created.  ")>
        Public Overridable ReadOnly Property AddedOn() As Date Implements IPersonaSecurityApplication.AddedOn
            Get
                ' If Getter returns Nothing, the Date conversion yields Date.MinValue, which is
                ' 1/1/0001.
                Return CType(Getter("AddedOn"), Date)
            End Get
        End Property


        <Description(" Displays the name of the person who changed the record.  ")>
        Public Overridable ReadOnly Property ChangedBy() As String Implements IPersonaSecurityApplication.ChangedBy
            Get
                Return CType(Getter("ChangedBy"), String)
            End Get
        End Property

        <Description(" Displays the date the record was last modified. ")>
        Public Overridable ReadOnly Property ChangedOn() As Date Implements IPersonaSecurityApplication.ChangedOn
            Get
                Return CType(Getter("ChangedOn"), Date)
            End Get
        End Property

        <Description(" Displays the concurrency Id of the object. ")>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IPersonaSecurityApplication.ConcurrencyId
            Get
                ' Read-only here, so callers cannot change the value through this property. A
                ' Nothing value converts to 0.
                Return CType(Getter("ConcurrencyId"), Long)
            End Get
        End Property

        <Description(" This list property displays the assignment of the various permissions to the particular application. ")>
        Public Overridable ReadOnly Property MemberApplicationPermissions() As IPersonaSecurityApplicationPermissions Implements IPersonaSecurityApplication.MemberApplicationPermissions
            Get
                ' List-valued properties also go through Getter, and the stored object is cast to
                ' the collection interface.
                Return CType(Getter("MemberApplicationPermissions"), IPersonaSecurityApplicationPermissions)
            End Get
        End Property

        <Description(" This list property holds all the permissions available in the system. ")>
        Public Overridable ReadOnly Property AvailablePermissions() As IPersonaSecurityPermissions Implements IPersonaSecurityApplication.AvailablePermissions
            Get
                Return CType(Getter("AvailablePermissions"), IPersonaSecurityPermissions)
            End Get
        End Property


        <Description(" This list property holds all the available groups on a environment basis. ")>
        Public Overridable ReadOnly Property AvailableGroups() As IPersonaSecurityGroups Implements IPersonaSecurityApplication.AvailableGroups
            Get
                Return CType(Getter("AvailableGroups"), IPersonaSecurityGroups)
            End Get
        End Property

        <Description(" This list property holds all the groups that are permitted access to the permission. ")>
        Public Overridable ReadOnly Property PermittedGroups() As System.Data.DataView Implements IPersonaSecurityApplication.PermittedGroups
            Get
                ' Unlike the other properties, this one returns the Friend field directly and
                ' bypasses Getter.
                Return _PermittedGroups
            End Get
        End Property

        <Description(" This list property holds all the groups that do not permitted access to the permission. ")>
        Public Overridable ReadOnly Property NonPermittedGroups() As System.Data.DataView Implements IPersonaSecurityApplication.NonPermittedGroups
            Get
                ' Returns the Friend field directly, like PermittedGroups.
                Return _NonPermittedGroups
            End Get
        End Property


        <Description(" This value property displays if the application is standalone when set to true and not an application in BO. ")>
        Public Overridable Property IsStandAlone() As Boolean Implements IPersonaSecurityApplication.IsStandAlone
            Get
                ' Stored under the same key name as the property.
                Return CType(Getter("IsStandAlone"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("IsStandAlone", Value)
            End Set
        End Property

        <Description(" This list property displays the metadata for each application. ")>
        Public Overridable ReadOnly Property ApplicationMetaViews() As IApplicationMetadatasView Implements IPersonaSecurityApplication.ApplicationMetaViews
            Get
                ' Metadata list fetched through Getter and cast to IApplicationMetadatasView.
                Return CType(Getter("ApplicationMetaViews"), IApplicationMetadatasView)
            End Get
        End Property

        <Description(" This value property displays the Override Security Flag. ")>
        Public Overridable Property OverrideSecurity() As Boolean Implements IPersonaSecurityApplication.OverrideSecurity
            Get
                Return CType(Getter("OverrideSecurity"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("OverrideSecurity", Value)
            End Set
        End Property

        <Description(" This value property displays the Online Report Information. ")>
        Public Overridable ReadOnly Property OnlineReportInfo() As IPersonaSecurityOnlineReport Implements IPersonaSecurityApplication.OnlineReportInfo
            Get
                ' A single object rather than a list, read from base storage under
                ' "OnlineReportInfo".
                Return CType(Getter("OnlineReportInfo"), IPersonaSecurityOnlineReport)
            End Get
        End Property


        <Description(" This list property displays the online reports. ")>
        Public Overridable ReadOnly Property OnlineReports() As IPersonaSecurityOnlineReports Implements IPersonaSecurityApplication.OnlineReports
            Get
                Return CType(Getter("OnlineReports"), IPersonaSecurityOnlineReports)
            End Get
        End Property

        <Description(" This list property displays the reporting applications. ")>
        Public Overridable ReadOnly Property ReportingApplicationInfo() As IReportingApplication Implements IPersonaSecurityApplication.ReportingApplicationInfo
            Get
                Return CType(Getter("ReportingApplicationInfo"), IReportingApplication)
            End Get
        End Property

        <Description(" This value property allows for the setting of the administrative flag. ")>
        Public Overridable ReadOnly Property AdministrativeFlag() As Boolean Implements IPersonaSecurityApplication.AdministrativeFlag
            Get
                ' Read-only, unlike the neighbouring flags, so AdministrativeFlag can only be
                ' populated through the base storage.
                Return CType(Getter("AdministrativeFlag"), Boolean)
            End Get
        End Property

        <Description(" This value property displays the Enforce Segmentation. ")>
        Public Overridable Property EnforceSegmentation() As Boolean Implements IPersonaSecurityApplication.EnforceSegmentation
            Get
                Return CType(Getter("EnforceSegmentation"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("EnforceSegmentation", Value)
            End Set
        End Property

        <Description(" This value property allows for the setting of the Search Flag. ")>
        Public Overridable Property AdvanceSearchFlag() As Boolean Implements IPersonaSecurityApplication.AdvanceSearchFlag
            Get
                Return CType(Getter("AdvanceSearchFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("AdvanceSearchFlag", Value)
            End Set
        End Property

        <Description(" This value property displays the Allow User View Flag. ")>
        Public Overridable Property AllowUserViewFlag() As Boolean Implements IPersonaSecurityApplication.AllowUserViewFlag
            Get
                Return CType(Getter("AllowUserViewFlag"), Boolean)
            End Get
            Set(Value As Boolean)
                Setter("AllowUserViewFlag", Value)
            End Set
        End Property

#End Region

#Region " Initialization "


#End Region

        ''' <summary>
        ''' Every privilege method from here down throws NotImplementedException on every call. They
        ''' are Overridable, so a derived class must supply the behaviour before they can be used.
        ''' </summary>
        Public Overridable Sub AssignGroupPrivilege(GroupId As String, PermissionCode As String) Implements IPersonaSecurityApplication.AssignGroupPrivilege
            Throw New NotImplementedException(" AssignGroupPrivilege is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub UnAssignGroupPrivilegeAll(PermissionCode As String) Implements IPersonaSecurityApplication.UnAssignGroupPrivilegeAll
            Throw New NotImplementedException(" UnAssignGroupPrivilegeAll is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub AssignGroupPrivilegeAll(PermissionCode As String) Implements IPersonaSecurityApplication.AssignGroupPrivilegeAll
            Throw New NotImplementedException(" AssignGroupPrivilegeAll is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        Public Overridable Sub UnAssignGroupPrivilege(GroupId As String, PermissionCode As String) Implements IPersonaSecurityApplication.UnAssignGroupPrivilege
            Throw New NotImplementedException(" UnAssignGroupPrivilege is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Throws on every call; a derived class has to override it.
        ''' </summary>
        Public Overridable Sub FillMemberGroups(PermissionCode As String) Implements IPersonaSecurityApplication.FillMemberGroups
            Throw New NotImplementedException(" FillMemberGroups is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Throws on every call; a derived class has to override it.
        ''' </summary>
        Public Overridable Sub SynchronizeWithBOEnvironment() Implements IPersonaSecurityApplication.SynchronizeWithBOEnvironment
            Throw New NotImplementedException(" SynchronizeWithBOEnvironment is not implemeted in the generated layer.  Please use the base layer method.")
        End Sub

        ''' <summary>
        ''' Never returns a value, because it always throws.
        ''' </summary>
        Public Overridable Function SaveApplicationPermissions(ApplicationPermissionsTable As DataTable) As Boolean Implements IPersonaSecurityApplication.SaveApplicationPermissions
            Throw New NotImplementedException(" SaveApplicationPermissions is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        ''' <summary>
        ''' Shadows hides the base class's shared PropertyDescriptors. It returns only properties
        ''' marked Bindable(True) on the concrete type resolved for IPersonaSecurityApplication.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Upper bound 0 gives a one-element array holding the single filter attribute.
            Dim sAttributes(0) As Attribute
            Dim sProperties As PropertyDescriptorCollection
            sAttributes(0) = New BindableAttribute(True)
            sProperties = App.TypeCache.GetProperties(GetAPITypeForInterface(GetType(IPersonaSecurityApplication)), sAttributes)
            ' PropertyDescriptorCollection.Sort places the listed names first, in this order, and
            ' sorts the rest alphabetically after them. For example, bindable properties that are
            ' not listed, such as the list properties, would come after AllowUserViewFlag.
            Return sProperties.Sort(New String() {"Application", "ApplicationDescription", "ApplicationTypeCode", "ActiveFlag", "AddedBy", "AddedOn", "ChangedBy", "ChangedOn", "ConcurrencyId", "IsStandAlone", "OverrideSecurity", "AdministrativeFlag", "EnforceSegmentation", "AdvanceSearchFlag", "AllowUserViewFlag"})
        End Function

    End Class

    ''' <summary>
    ''' Bindable collection of application type items, backed by the PSM_APPLICATION_TYPE schema
    ''' built below.
    ''' </summary>
    <Serializable()> _
<Description("A collection of Persona Security Application Type objects"), _
ListBindable(True), _
Bindable(True)> _
Public Class PersonaSecurityApplicationTypes
        Inherits BusinessObjectCollection
        Implements IPersonaSecurityApplicationTypes

#Region " Business Properties and Methods "

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Organization identifiers are passed straight to the base collection.
        ''' </summary>
        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.new(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' A name given here survives InitializeClass, which only assigns a default name when Name
        ''' is empty.
        ''' </summary>
        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#End Region

#Region " Initialization "

        ''' <summary>
        ''' Must run before InitializeSchema, because the schema name is read from _ListInterface,
        ''' which is set here.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so a name passed through the
            ' constructor is kept.
            If Name.Length = 0 Then Name = "PersonaSecurityApplicationTypes"
            CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo
            _ListInterface = GetType(IPersonaSecurityApplicationTypes)
            ' Each interface is resolved to its concrete API type at run time, not fixed at
            ' compile time.
            _ListType = GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IPersonaSecurityApplicationType)
            _ItemType = GetAPITypeForInterface(_ItemInterface)
        End Sub

       ''' <summary>
       ''' Returns Nothing instead of throwing for an out-of-range index. With three items, for
       ''' example, indexes -1 and 3 both give Nothing, while 0 to 2 return items. The
       ''' non-short-circuit And evaluates both comparisons, which is harmless here.
       ''' </summary>
       Public Shadows ReadOnly Property Item(nIndex As Integer) As IPersonaSecurityApplicationType
            Get
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IPersonaSecurityApplicationType)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

        ''' <summary>
        ''' The order matters: Reset clears earlier criteria so repeated calls do not stack up. A
        ''' single ApplicationTypeCode criterion is then added, and the parameterless Fill loads
        ''' using that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ApplicationTypeCode As String) Implements IPersonaSecurityApplicationTypes.Fill
            Filter.Reset()
            Filter.Add("ApplicationTypeCode", ApplicationTypeCode)
            Me.Fill()
        End Sub

        ''' <summary>
        ''' The return value assumes the base appends at the end. For example, adding to a two-item
        ''' collection gives Count 3 and returns index 2.
        ''' </summary>
        Public Shadows Function Add(Item As IPersonaSecurityApplicationType) As Integer Implements IPersonaSecurityApplicationTypes.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Casts the base's new item to the item interface.
        ''' </summary>
        Public Shadows Function AddNew() As IPersonaSecurityApplicationType Implements IPersonaSecurityApplicationTypes.AddNew
            Return CType(MyBase.AddNew, IPersonaSecurityApplicationType)
        End Function

        ''' <summary>
        ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag on it before returning it
        ''' as the item interface.
        ''' </summary>
        Public Shadows Function CreateNew() As IPersonaSecurityApplicationType Implements IPersonaSecurityApplicationTypes.CreateNew
            Dim obj As IBusinessObject = MyBase.BaseCreateNew()
            obj.IsNewObjectFlag = True
            Return CType(obj, IPersonaSecurityApplicationType)
        End Function

        Public Shadows Sub Remove(Item As IPersonaSecurityApplicationType) Implements IPersonaSecurityApplicationTypes.Remove
            MyBase.Remove(Item)
        End Sub

#Region " Object Schema "

        ''' <summary>
        ''' Builds one schema that maps item properties to columns of PSM_APPLICATION_TYPE. The
        ''' schema is named after the list interface's full name, so it depends on InitializeClass
        ''' having already set _ListInterface.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As ISchema
            Dim item As String = "Persona Security Application Type"

            oSchema = New Schema
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = item
            oSchema.TableName = "PSM_APPLICATION_TYPE"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

	
' Required string with read access, limited to 50 characters.
Dim TmpStringValuePropertyInfo2 As StringValuePropertyInfo = New StringValuePropertyInfo With
{
.Name = "ApplicationTypeDescription", 
.ColumnName = "APPLICATION_TYPE_DESCR",
.Type = GetType(String),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Application Type Description",
.Description = "This value property displays a description of the application type.",
.IsValueType = true,
.IsRequired = true,
.AccessModifier = Enumerations.AccessModifiers.Read,
.MaxLength = 50,
.TypeRef = "MEDIUM_DESCRIPTION"}
oSchema.Add(TmpStringValuePropertyInfo2)
	
' Not marked required, and defaults to True when no value is supplied.
Dim TmpBooleanValuePropertyInfo1 As BooleanValuePropertyInfo = New BooleanValuePropertyInfo With
{
.Name = "ActiveFlag", 
.ColumnName = "ACTIVE_FLAG",
.Type = GetType(Boolean),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Is Active?",
.Description = "This value property allows for the setting of the Is Active? flag.",
.IsValueType = true,
.DefaultValue = True,
.AccessModifier = Enumerations.AccessModifiers.Read,
.TypeRef = "YES_NO"}
oSchema.Add(TmpBooleanValuePropertyInfo1)
	
' Required, limited to 20 characters, and set to upper-case capitalization.
Dim TmpStringValuePropertyInfo7 As StringValuePropertyInfo = New StringValuePropertyInfo With
{
.Name = "AddedBy", 
.ColumnName = "ADDOPER",
.Type = GetType(String),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Added By",
.Description = "This value property displays the name of the person who created the record.",
.IsValueType = true,
.IsRequired = true,
.AccessModifier = Enumerations.AccessModifiers.Read,
.Capitalization = CapitalizationRuleEnum.Upper,
.MaxLength = 20,
.TypeRef = "USER_ID"}
oSchema.Add(TmpStringValuePropertyInfo7)
	
' Required date of record creation.
Dim TmpDateValuePropertyInfo8 As DateValuePropertyInfo = New DateValuePropertyInfo With
{
.Name = "AddedOn", 
.ColumnName = "ADDDATE",
.Type = GetType(Date),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Added On",
.Description = "This value property displays the date the record was created.",
.IsValueType = true,
.IsRequired = true,
.AccessModifier = Enumerations.AccessModifiers.Read,
.TypeRef = "datetime"}
oSchema.Add(TmpDateValuePropertyInfo8)
	
' Optional counterpart of AddedBy, with the same upper-case rule and 20-character limit.
Dim TmpStringValuePropertyInfo6 As StringValuePropertyInfo = New StringValuePropertyInfo With
{
.Name = "ChangedBy", 
.ColumnName = "MODOPER",
.Type = GetType(String),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Changed By",
.Description = "This value property displays the name of the person who last modified the record.",
.IsValueType = true,
.AccessModifier = Enumerations.AccessModifiers.Read,
.Capitalization = CapitalizationRuleEnum.Upper,
.MaxLength = 20,
.TypeRef = "USER_ID"}
oSchema.Add(TmpStringValuePropertyInfo6)
	
' Optional modification date, not marked required.
Dim TmpDateValuePropertyInfo5 As DateValuePropertyInfo = New DateValuePropertyInfo With
{
.Name = "ChangedOn", 
.ColumnName = "MODDATE",
.Type = GetType(Date),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Changed On",
.Description = "This value property displays the date the record was last modified.",
.IsValueType = true,
.AccessModifier = Enumerations.AccessModifiers.Read,
.TypeRef = "datetime"}
oSchema.Add(TmpDateValuePropertyInfo5)
	
' Required, and bounded to the range -999999999999 through 999999999999.
Dim TmpLongValuePropertyInfo10 As LongValuePropertyInfo = New LongValuePropertyInfo With
{
.Name = "ConcurrencyId", 
.ColumnName = "CONCURRENCY_ID",
.Type = GetType(Long),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Concurrency Id",
.Description = "This value property displays the concurrency ID.",
.IsValueType = true,
.IsRequired = true,
.AccessModifier = Enumerations.AccessModifiers.Read,
.MinValue = -999999999999, 
.MaxValue = 999999999999,
.TypeRef = "CONCURRENCY_ID"}
oSchema.Add(TmpLongValuePropertyInfo10)
	
' The only property in this schema with a KeyPosition, so it is the sole key column. It is
' required, upper case, and at most 24 characters.
Dim TmpStringValuePropertyInfo3 As StringValuePropertyInfo = New StringValuePropertyInfo With
{
.Name = "ApplicationTypeCode", 
.ColumnName = "APPLICATION_TYPE_CODE",
.Type = GetType(String),
.PropertyType = PropertyTypeEnum.Value,
.Caption = "Application Type",
.Description = "This value property displays the application type code.",
.IsValueType = true,
.IsRequired = true,
.KeyPosition = 1,
.AccessModifier = Enumerations.AccessModifiers.Read,
.Capitalization = CapitalizationRuleEnum.Upper,
.MaxLength = 24,
.TypeRef = "CODE_CODE"}
' Flags the key column as read-only for the update case.
TmpStringValuePropertyInfo3.IsReadOnly.OnUpdate = True
oSchema.Add(TmpStringValuePropertyInfo3)
	
' List property that holds applications rather than a column, so it has no ColumnName.
Dim TmpListPropertyInfo4 As ListPropertyInfo = New ListPropertyInfo With
{
.Name = "Applications", 
.Type = GetType(IPersonaSecurityApplications),
.PropertyType = PropertyTypeEnum.List,
.Caption = "Applications",
.Description = "This list property displays the different applications.",
.IsValueType = false,
.AccessModifier = Enumerations.AccessModifiers.Read}
With TmpListPropertyInfo4
.Relationship.TargetCollectionInterface = GetType(IPersonaSecurityApplications)
.Relationship.MinOccurs = 0
.Relationship.MaxOccurs = 0
' Links the parent's ApplicationTypeCode to the child's ApplicationTypeCode, with the Parent
' propagation flag.
.Relationship.Add(New RelationshipPair("ApplicationTypeCode", "ApplicationTypeCode", True, Enumerations.ValuePropogationFlags.Parent))
' Declared as a containment relationship between this type and its applications.
.Relationship.RelationshipType =  Enumerations.RelationshipTypeEnum.Containment
End With
oSchema.Add(TmpListPropertyInfo4)
 ' The schema is registered only after every property has been added to it.
 Schemas.Add(oSchema)
        End Sub

#End Region

        ''' <summary>
        ''' Resolves the concrete item type, then looks for a public shared PropertyDescriptors
        ''' method on it, including inherited ones through FlattenHierarchy.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim pd As System.Reflection.MethodInfo
            Dim t As Type = GetAPITypeForInterface(GetType(IPersonaSecurityApplicationType))
            pd = t.GetMethod("PropertyDescriptors", _
            Reflection.BindingFlags.Static Or _
            Reflection.BindingFlags.Public Or _
            Reflection.BindingFlags.FlattenHierarchy)
            ' If no such method exists, falls back to the standard TypeDescriptor property list
            ' for the type.
            If pd Is Nothing Then
                Return TypeDescriptor.GetProperties(t)
            Else
                ' The method is shared and takes no parameters, so it is invoked with no target
                ' and no arguments.
                Return CType(pd.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If

        End Function

    End Class


End Namespace
