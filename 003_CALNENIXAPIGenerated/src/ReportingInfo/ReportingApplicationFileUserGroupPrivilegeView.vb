' Defines a read-only business object over the database view TRS_APPL_FILE_USER_GROUP_PRIVILEGE_VW
' and the collection that holds it. The list's InitializeClass resolves the concrete list and item
' types from their interfaces through App, and InitializeSchema then describes the view's six
' columns, each marked ReadOnlyAccess. Items read every value through Getter, keyed by the
' property Name strings registered in the schema, so those names and the Getter keys must stay
' identical. The list's shared PropertyDescriptors finds the item type and uses reflection to call
' its shared PropertyDescriptors, which returns the bindable properties sorted in column order.
Option Explicit On

Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization

Namespace ReportingInfo

    ''' <summary>
    ''' The ListBindable and Bindable attributes let data-binding components treat this collection
    ''' as a bindable list.
    ''' </summary>
    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of Reporting Application File User Group Privilege View objects")>
    Public Class ReportingApplicationFileUserGroupPrivilegeViewList
        Inherits BusinessObjectCollection
        Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and organization unit ids straight to the base collection.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds a named collection under a parent object, and InitializeClass keeps that name
        ''' instead of the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Deserialization constructor that hands the stored state to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Exposed Methods & Properties"

        ''' <summary>
        ''' InitializeSchema reads _ListInterface.FullName, so the interface and type fields set
        ''' here must already be in place when the schema is built.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Me.Name.Length = 0 Then
                Me.Name = "ReportingApplicationFileUserGroupPrivilegeViewList"
            End If
            CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.ReportingInfo
            _ListInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList)
            ' The concrete list and item types come from App's lookup by interface rather than
            ' being named directly in this class.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList.Item
            Get
                ' An index that is out of range returns Nothing instead of throwing, so with 3
                ' items both -1 and 3 yield Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns Count - 1 after the add, for example 4 once the list reaches 5 items, which is
        ''' the new item's index when the base appends it at the end.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView) As Integer Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Shadows hides the base AddNew so callers receive the typed interface, and the return
        ''' relies on implicit conversion because only Option Explicit is set.
        ''' </summary>
        Public Shadows Function AddNew() As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList.AddNew
            Return MyBase.AddNew
        End Function

        ''' <summary>
        ''' The item comes from BaseCreateNew and is flagged with IsNewObjectFlag before it is
        ''' returned as the typed interface.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList.CreateNew
            Dim oItem As IBusinessObject = MyBase.BaseCreateNew()
            oItem.IsNewObjectFlag = True
            Return CType(oItem, CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView)
        End Function

        Public Shadows Sub Remove(ByVal Item As CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView) Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeViewList.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds a single schema named after the list interface, points it at the database view,
        ''' and gives one PropertyInfo per column, where Name is the key the item's Getter uses and
        ''' ColumnName is the view column.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim oProperty As CALNENIX.API.Core.PropertyInfo
            Dim oSchema As ISchema = New Schema
            oSchema.Name = Me._ListInterface.FullName
            oSchema.ItemCaption = "Reporting Application File User Group Privilege View"
            oSchema.TableName = "TRS_APPL_FILE_USER_GROUP_PRIVILEGE_VW"
            oSchema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' ORG_ID
            oProperty = New StringValuePropertyInfo()
            With CType(oProperty, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Organization Id"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Both organization fields are required, default to STARTUP, and are limited to 8
                ' characters.
                .DefaultValue = "STARTUP"
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LetterCommands
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "ORG"
            End With
            oSchema.Add(CType(oProperty, CALNENIX.API.Core.PropertyInfo))

            ' ORG_UNIT_ID
            oProperty = New StringValuePropertyInfo()
            With CType(oProperty, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Organization Unit Id"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .DefaultValue = "STARTUP"
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LetterCommands
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "ORG"
            End With
            oSchema.Add(CType(oProperty, CALNENIX.API.Core.PropertyInfo))

            ' OPERATION_PRIVILEGE
            oProperty = New IntegerValuePropertyInfo()
            With CType(oProperty, IntegerValuePropertyInfo)
                .Name = "OperationPrivilege"
                .ColumnName = "OPERATION_PRIVILEGE"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Operation Privilege"
                .Description = "This value property displays the operation privilege."
                .IsValueType = True
                ' Operation privilege is an integer column that is not marked required, with a
                ' range of -99999 to 99999.
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "int"
            End With
            oSchema.Add(CType(oProperty, CALNENIX.API.Core.PropertyInfo))

            ' GROUP_ID
            oProperty = New StringValuePropertyInfo()
            With CType(oProperty, StringValuePropertyInfo)
                .Name = "GroupId"
                .ColumnName = "GROUP_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Group Id"
                .Description = "This value property displays the group ID."
                .IsValueType = True
                .IsRequired = True
                ' GroupId is required like the organization fields, but it has no default value
                ' and allows up to 30 characters.
                .MaxLength = 30
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.LetterCommands
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "GROUP_CODE"
            End With
            oSchema.Add(CType(oProperty, CALNENIX.API.Core.PropertyInfo))

            ' PROGRAM_NAME
            oProperty = New StringValuePropertyInfo()
            With CType(oProperty, StringValuePropertyInfo)
                .Name = "ProgramName"
                .ColumnName = "PROGRAM_NAME"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueType
                .Caption = "Program Name"
                .Description = "This value property displays the program name."
                .IsValueType = True
                ' ProgramName is neither required nor capitalized, and it allows up to 200
                ' characters.
                .MaxLength = 200
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .TypeRef = "FILE_PATH"
            End With
            oSchema.Add(CType(oProperty, CALNENIX.API.Core.PropertyInfo))

            ' SUBMIT_TYPE_CODE
            oProperty = New CodePropertyInfo
            With CType(oProperty, CodePropertyInfo)
                .Name = "SubmitTypeCode"
                .ColumnName = "SUBMIT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeType
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Submit Type Code"
                .Description = "Submit Type Code"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.ReadOnlyAccess
                .Parameters.Add(New CodeParameter("Type", "SUBMIT_TYPE", False))
            End With
            oSchema.Add(CType(oProperty, CALNENIX.API.Core.PropertyInfo))
            ' The schema is registered only after all six properties have been added to it.
            Me.Schemas.Add(oSchema)
        End Sub

        '
        ' Property Descriptors
        '
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Returns the descriptors for the item type rather than for the list, so bound grids
            ' show the view's columns.
            Dim oType As System.Type
            Dim oMethod As MethodInfo

            oType = App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView))
            ' FlattenHierarchy also matches a public shared PropertyDescriptors declared on a base
            ' class of the resolved type.
            oMethod = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If (oMethod Is Nothing) Then
                ' If the type has no such method, the standard TypeDescriptor properties are
                ' returned unfiltered and unsorted.
                Return TypeDescriptor.GetProperties(oType)
            Else
                Return CType(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
            End If
        End Function

#End Region

    End Class

    ''' <summary>
    ''' One read-only row of the view, whose values are fetched through Getter from the state
    ''' managed by BusinessObject.
    ''' </summary>
    <Serializable()>
    <Description("Reporting Application File User Group Privilege View")>
    Public Class ReportingApplicationFileUserGroupPrivilegeView
        Inherits BusinessObject
        Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView


#Region "Constructor"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates an item attached to a container but with no DataRow, passing Nothing for the
        ''' row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates an item backed by an existing DataRow from the given container.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Exposed Methods & Properties"

        ''' <summary>
        ''' Links the item back to its collection type.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As System.Type
            Get
                Return GetType(ReportingApplicationFileUserGroupPrivilegeViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.OrganizationId
            Get
                ' The Getter key must match the Name given to the property in the list's
                ' InitializeSchema, or the lookup will not find the column.
                Return CType(Getter("OrganizationId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.OrganizationUnitId
            Get
                Return CType(Getter("OrganizationUnitId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property OperationPrivilege() As Integer Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.OperationPrivilege
            Get
                ' When Getter returns Nothing, CType to Integer yields 0, so a missing value reads
                ' as 0.
                Return CType(Getter("OperationPrivilege"), Integer)
            End Get
        End Property

        Public Overridable ReadOnly Property GroupId() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.GroupId
            Get
                Return CType(Getter("GroupId"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property ProgramName() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.ProgramName
            Get
                Return CType(Getter("ProgramName"), String)
            End Get
        End Property

        Public Overridable ReadOnly Property SubmitTypeCode() As ICode Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.SubmitTypeCode
            Get
                ' Returns the code object for SUBMIT_TYPE_CODE, typed as ICode.
                Return CType(Getter("SubmitTypeCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property SubmitTypeCodeString() As String Implements CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView.SubmitTypeCodeString
            Get
                ' Uses the same SubmitTypeCode key with a second argument of True and converts the
                ' result to String, giving a string form next to the ICode property.
                Return CType(Getter("SubmitTypeCode", True), String)
            End Get
        End Property

        '
        ' Property Descriptors
        '
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oShadowProperties As PropertyDescriptorCollection
            ' In VB, oSort(5) declares six slots, 0 through 5, one for each schema property.
            Dim oSort(5) As String
            Dim oMyAttributes(0) As Attribute

            oSort(0) = "OrganizationId"
            oSort(1) = "OrganizationUnitId"
            oSort(2) = "OperationPrivilege"
            oSort(3) = "GroupId"
            oSort(4) = "ProgramName"
            oSort(5) = "SubmitTypeCode"

            ' Only properties carrying Bindable(True) are kept by the TypeCache lookup.
            oMyAttributes(0) = New BindableAttribute(True)
            oShadowProperties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.ReportingInfo.IReportingApplicationFileUserGroupPrivilegeView)), oMyAttributes)
            ' Sorts the descriptors so they follow the column order used in InitializeSchema.
            Return oShadowProperties.Sort(oSort)

        End Function

#End Region

    End Class

End Namespace
