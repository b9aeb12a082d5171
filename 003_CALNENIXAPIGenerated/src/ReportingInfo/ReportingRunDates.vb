' Holds ReportingRunDate items loaded from table TRS_RUN_DATE and describes how each property maps
' to a column. InitializeClass records the list and item interfaces and resolves their concrete
' types through App. InitializeSchema declares nine properties with column names, sizes and rules;
' Application, OrganizationId and OrganizationUnitId form a three-part key. The Fill overload
' loads rows by setting those three key values as filter criteria before calling the base Fill.
' The remaining members wrap base collection calls so callers get results typed as
' IReportingRunDate.
Imports System.Runtime.Serialization

Namespace ReportingInfo
    <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of ReportingRunDate objects.")> _
    Public Class ReportingRunDates
        Inherits API.Core.BusinessObjectCollection
        Implements API.ReportingInfo.IReportingRunDates

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Organization and unit IDs are forwarded unchanged to the base constructor.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Collection and Class Level Methods "

        Protected Overrides Sub InitializeClass()
            ' The default name is applied only when Name is empty, so any nonempty name already
            ' set is kept.
            If Name.Length = 0 Then Name = "ReportingRunDates"
            CALNENIXNamespace = Enumerations.NamespaceEnum.ReportingInfo
            _ListInterface = GetType(API.ReportingInfo.IReportingRunDates)
            ' Concrete list and item types come from App's interface mapping, so they need not be
            ' these exact classes.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.ReportingInfo.IReportingRunDate)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        Default Overloads Public ReadOnly Property Item(nIndex As Integer) As API.ReportingInfo.IReportingRunDate
            Get
                ' Out-of-range indexes return Nothing instead of throwing; with three items, index
                ' 3 or -1 both yield Nothing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), API.ReportingInfo.IReportingRunDate)
                End If
                Return Nothing
            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal Application As String, _
                                    ByVal OrganizationId As String, _
                                    ByVal OrganizationUnitId As String)
            ' The filter is reset before adding criteria so each call starts from the same filter
            ' state, whatever earlier calls added.
            Filter.Reset()
            ' These filter names are the schema property names that map to APPLICATION, ORG_ID and
            ' ORG_UNIT_ID, the three key columns.
            Filter.Add("Application", Application)
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Fill()
        End Sub

        Public Function Add(Item As API.ReportingInfo.IReportingRunDate) As Integer
            MyBase.Add(Item)
            ' Reports the new item's index as Count - 1, which assumes the base Add appends at the
            ' end; with two items already present this returns 2.
            Return Count - 1
        End Function

        Public Function AddNew() As API.ReportingInfo.IReportingRunDate
            Return CType(MyBase.AddNew, API.ReportingInfo.IReportingRunDate)
        End Function

        Public Function CreateNew() As API.ReportingInfo.IReportingRunDate
            ' Unlike AddNew, this path builds the object through BaseCreateNew and then marks it
            ' new explicitly.
            Dim o As API.Core.IBusinessObject = BaseCreateNew()
            o.IsNewObjectFlag = True
            Return CType(o, API.ReportingInfo.IReportingRunDate)
        End Function

        ''' <summary>
        ''' Shadows hides the base Remove so calls on this type take the typed parameter.
        ''' </summary>
        Public Shadows Sub Remove(Item As API.ReportingInfo.IReportingRunDate)
            MyBase.Remove(Item)
        End Sub

#End Region

#Region " Schema "

        Protected Overrides Sub InitializeSchema()
            Dim Schema As API.Core.ISchema = New API.Core.Schema()

            ' The schema is named after the full name of the list interface.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Reporting Run Date"
            Schema.TableName = "TRS_RUN_DATE"
            Schema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

#Region " Properties "

            Dim Property_Application As New API.Core.StringValuePropertyInfo
            With Property_Application
                .Name = "Application"
                .ColumnName = "APPLICATION"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Application"
                .Description = "This value property displays the application."
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition 1 to 3 on the first three properties defines the order of the
                ' composite key.
                .KeyPosition = 1
                .MaxLength = 120
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "APPLICATION_CODE_MEDIUM"
            End With
            Schema.Add(Property_Application)

            Dim Property_OrganizationId As New API.Core.StringValuePropertyInfo
            With Property_OrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                ' Organization and unit IDs are limited to 8 characters and carry an uppercase
                ' capitalization rule.
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(Property_OrganizationId)

            Dim Property_OrganizationUnitId As New API.Core.StringValuePropertyInfo
            With Property_OrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                .MaxLength = 8
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "ORG"
            End With
            Schema.Add(Property_OrganizationUnitId)

            Dim Property_LastRunDate As New API.Core.DateValuePropertyInfo
            With Property_LastRunDate
                .Name = "LastRunDate"
                .ColumnName = "LAST_RUN_DATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Last Run"
                .Description = "This value property displays the last day the report was run."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(Property_LastRunDate)

            Dim Property_AddedBy As New API.Core.StringValuePropertyInfo
            With Property_AddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                ' AddedBy is required, while AddedOn, ChangedBy and ChangedOn are not marked
                ' required.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(Property_AddedBy)

            Dim Property_AddedOn As New API.Core.DateValuePropertyInfo
            With Property_AddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(Property_AddedOn)

            Dim Property_ChangedBy As New API.Core.StringValuePropertyInfo
            With Property_ChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "USER_ID"
            End With
            Schema.Add(Property_ChangedBy)

            Dim Property_ChangedOn As New API.Core.DateValuePropertyInfo
            With Property_ChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "datetime"
            End With
            Schema.Add(Property_ChangedOn)

            Dim Property_ConcurrencyId As New API.Core.LongValuePropertyInfo
            With Property_ConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.Value
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                ' The bounds allow a concurrency value of up to twelve digits.
                .MaxValue = 999999999999
                .AccessModifier = Enumerations.AccessModifiers.ReadOnly
                .TypeRef = "CONCURRENCY_ID"
            End With
            Schema.Add(Property_ConcurrencyId)

#End Region

            ' The finished schema must be added to Schemas for the collection to use it.
            Schemas.Add(Schema)

        End Sub

#End Region

        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim t As Type = App.GetAPITypeForInterface(GetType(API.ReportingInfo.IReportingRunDate))
            ' Looks for a public shared PropertyDescriptors method on the resolved item type;
            ' FlattenHierarchy also finds one inherited from a base class.
            Dim m As Reflection.MethodInfo = t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            If m Is Nothing Then
                ' When no such method exists, the fallback returns every property from
                ' TypeDescriptor, without the Bindable filter or the fixed sort order.
                Return System.ComponentModel.TypeDescriptor.GetProperties(t)
            Else
                ' A shared method is invoked with Nothing as the target and no arguments.
                Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class 'ReportingRunDates

End Namespace
