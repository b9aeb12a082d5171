' Defines a bindable collection of lookup-detail business objects and the schema that maps each
' item's properties to columns of the APP_SF_LOOKUP_DETAIL table. InitializeClass fixes the list
' and item interfaces and resolves their concrete types through App. InitializeSchema describes
' every column, its limits and defaults, and the Parent link to a master collection. Fill narrows
' loading to one detail id through the shared Filter. Items are reached through typed wrappers
' over the base collection, and the shared PropertyDescriptors defers to the item type's own
' descriptor function when one exists.
Option Explicit On
Option Strict On

Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo
    <Serializable(), ComponentModel.ListBindable(True), ComponentModel.Bindable(True), ComponentModel.Description("A collection of Application Sf Lookup Detail objects")>
    Public Class ApplicationSfLookupDetails
        Inherits Core.BusinessObjectCollection
        Implements IApplicationSfLookupDetails

#Region "  Constructors  "

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' OrgId and OrgUnitId go unchanged to the base.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Name and ParentObject go to the base; InitializeClass keeps a non-empty Name instead of
        ''' replacing it.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "  Protected Methods  "

        ''' <summary>
        ''' Sets the collection's name and namespace, and fills the base fields holding the list and
        ''' item interfaces and their concrete types.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced, so a name passed to a constructor survives.
            If Me.Name.Length = 0 Then
                Me.Name = "ApplicationSfLookupDetails"
            End If
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.ApplicationInfo
            MyBase._ListInterface = GetType(IApplicationSfLookupDetails)
            ' The concrete types come from App.GetAPITypeForInterface, so they follow whatever
            ' type is mapped to each interface rather than being fixed here.
            MyBase._ListType = App.GetAPITypeForInterface(MyBase._ListInterface)
            MyBase._ItemInterface = GetType(IApplicationSfLookupDetail)
            MyBase._ItemType = App.GetAPITypeForInterface(MyBase._ItemInterface)
        End Sub

        ''' <summary>
        ''' Returns Nothing instead of throwing when the index is out of range: with 3 items,
        ''' indexes 0 to 2 return items, while -1 or 3 return Nothing.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IApplicationSfLookupDetail
            Get
                ' And does not short-circuit, so both bounds are always evaluated; failing either
                ' one leads to Nothing.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IApplicationSfLookupDetail)
                End If
                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads only the detail with the given id. The filter is cleared first so earlier criteria
        ''' do not narrow the load, then the id is added as text (42 becomes "42"), and the base
        ''' Fill runs with that filter.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal ApplicationSfLookupDetailId As System.Int64)
            Filter.Reset()
            Filter.Add("ApplicationSfLookupDetailId", CStr(ApplicationSfLookupDetailId))
            Fill()
        End Sub

        ''' <summary>
        ''' Returns Count - 1, the index of the last item, which is where the new item sits when the
        ''' base Add appends it: adding to a list of 4 returns 4.
        ''' </summary>
        Public Function Add(ByVal Item As IApplicationSfLookupDetail) As Integer
            MyBase.Add(Item)
            Return Count - 1
        End Function

        ''' <summary>
        ''' Shadows the untyped base AddNew so the new item comes back as
        ''' IApplicationSfLookupDetail.
        ''' </summary>
        Public Shadows Function AddNew() As IApplicationSfLookupDetail
            Return CType(MyBase.AddNew(), IApplicationSfLookupDetail)  ' Add a new object to the collection
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it as new before returning it typed,
        ''' unlike AddNew, which relies on the base AddNew alone.
        ''' </summary>
        Public Shadows Function CreateNew() As IApplicationSfLookupDetail
            Dim oNew As Core.IBusinessObject = MyBase.BaseCreateNew()   'Get the base to create a new object in default container mode
            oNew.IsNewObjectFlag = True
            Return CType(oNew, IApplicationSfLookupDetail)
        End Function

        Public Sub Remove(ByVal Item As IApplicationSfLookupDetail)   ' Remove an object from the collection
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds the single schema for this list, where each property info gives a property's
        ''' name, column, type, limits and defaults. The schema is registered with Schemas only
        ''' after all of them are added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim sch As Core.ISchema = New Core.Schema
            ' The schema is keyed by the list interface's full name, so InitializeClass must
            ' already have set _ListInterface.
            sch.Name = _ListInterface.FullName
            sch.ItemCaption = "Application Sf Lookup Detail"
            sch.TableName = "APP_SF_LOOKUP_DETAIL"
            ' CType of the string "False" gives False, so the primary search group is not used;
            ' the other string settings below convert the same way.
            sch.UsePrimarySearchGroup = CType("False", Boolean)
            sch.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table


            'Define Schema Properties


            Dim propApplicationSfLookupDetailIdPropertyInfo As New Core.LongValuePropertyInfo
            With propApplicationSfLookupDetailIdPropertyInfo
                .Name = "ApplicationSfLookupDetailId"
                .ColumnName = "APP_SF_LOOKUP_DETAIL_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Application Sf Lookup Detail Id"
                .Description = "Application Sf Lookup Detail Id"
                .IsValueType = True
                ' Auto-numbered, required and the only property given a key position in this
                ' schema. MinValue 0 and MaxValue 999999999999 limit it to at most twelve digits.
                .IsAutoNumbered = CType("True", Boolean)
                .IsRequired = CType("True", Boolean)
                .KeyPosition = CType("1", Integer)
                .MinValue = CType("0", Int64)
                .MaxValue = CType("999999999999", Int64)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(propApplicationSfLookupDetailIdPropertyInfo)

            ' Links each detail to its master; the Parent relationship below matches on this
            ' property name.
            Dim propApplicationSfLookupMasterIdPropertyInfo As New Core.LongValuePropertyInfo
            With propApplicationSfLookupMasterIdPropertyInfo
                .Name = "ApplicationSfLookupMasterId"
                .ColumnName = "APP_SF_LOOKUP_MASTER_ID"
                .Type = GetType(System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Application Sf Lookup Master Id"
                .Description = "Application Sf Lookup Master Id"
                .IsValueType = True
                .IsRequired = CType("True", Boolean)
                .MinValue = CType("0", Int64)
                .MaxValue = CType("999999999999", Int64)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "NUMERIC_ID"
            End With
            sch.Add(propApplicationSfLookupMasterIdPropertyInfo)

            Dim propPersonifyCodePropertyInfo As New Core.StringValuePropertyInfo
            With propPersonifyCodePropertyInfo
                .Name = "PersonifyCode"
                .ColumnName = "PERSONIFY_CODE"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Personify Code"
                .Description = "Personify"
                .IsValueType = True
                .IsRequired = CType("True", Boolean)
                ' PersonifyCode and SfDescription are both required and allow at most 50
                ' characters.
                .MaxLength = CType("50", Integer)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            sch.Add(propPersonifyCodePropertyInfo)

            Dim propSfDescriptionPropertyInfo As New Core.StringValuePropertyInfo
            With propSfDescriptionPropertyInfo
                .Name = "SfDescription"
                .ColumnName = "SF_DESC"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Salesforce Description"
                .Description = "Sf Description"
                .IsValueType = True
                .IsRequired = CType("True", Boolean)
                .MaxLength = CType("50", Integer)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            sch.Add(propSfDescriptionPropertyInfo)


            Dim propActiveFlagPropertyInfo As New Core.BooleanValuePropertyInfo
            With propActiveFlagPropertyInfo
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Active"
                .Description = "Active"
                .IsValueType = True
                ' New items default to active, while DefaultFlag below defaults to False.
                .DefaultValue = CType(True, Boolean?)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "YES_NO"
            End With
            sch.Add(propActiveFlagPropertyInfo)


            Dim propAddedByPropertyInfo As New Core.StringValuePropertyInfo
            With propAddedByPropertyInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = CType("True", Boolean)
                ' The default is the literal text shown, and like any value here it is held to 20
                ' characters and uppercased.
                .DefaultValue = "user_name"
                .MaxLength = CType("20", Integer)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "USER_ID"
            End With
            sch.Add(propAddedByPropertyInfo)

            Dim propAddedOnPropertyInfo As New Core.DateValuePropertyInfo
            With propAddedOnPropertyInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = CType("True", Boolean)
                ' Date.Today.Date is evaluated when this method runs, so the default is the date
                ' at that moment, not the date an item is saved.
                .DefaultValue = Date.Today.Date
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "datetime"
            End With
            sch.Add(propAddedOnPropertyInfo)

            Dim propChangedByPropertyInfo As New Core.StringValuePropertyInfo
            With propChangedByPropertyInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Changed By"
                .Description = "Changed By"
                .IsValueType = True
                ' Unlike the Added pair, ChangedBy and ChangedOn are neither required nor given a
                ' default.
                .MaxLength = CType("20", Integer)
                .Capitalization = Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "USER_ID"
            End With
            sch.Add(propChangedByPropertyInfo)

            Dim propChangedOnPropertyInfo As New Core.DateValuePropertyInfo
            With propChangedOnPropertyInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Changed On"
                .Description = "Changed On"
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "datetime"
            End With
            sch.Add(propChangedOnPropertyInfo)

            Dim propConcurrencyIdPropertyInfo As New Core.StringValuePropertyInfo
            With propConcurrencyIdPropertyInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Concurrency Id"
                .Description = "Concurrency Id"
                .IsValueType = True
                .IsRequired = CType("True", Boolean)
                ' A new row starts with concurrency id "0", and values are limited to 9
                ' characters.
                .DefaultValue = "0"
                .MaxLength = CType("9", Integer)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "CONCURRENCY_ID"
            End With
            sch.Add(propConcurrencyIdPropertyInfo)

            Dim propDefaultFlagPropertyInfo As New Core.BooleanValuePropertyInfo
            With propDefaultFlagPropertyInfo
                .Name = "DefaultFlag"
                .ColumnName = "DEFAULT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.Persistent
                .Caption = "Default"
                .Description = ""
                .IsValueType = True
                ' CType of the string "False" to Boolean? gives False, not Nothing.
                .DefaultValue = CType("False", Boolean?)
                .AccessModifier = Enumerations.AccessModifiers.Update
                .TypeRef = "YES_NO"
            End With
            sch.Add(propDefaultFlagPropertyInfo)


            ' Parent is a relationship rather than a column: it has no ColumnName and points to
            ' the master collection type.
            Dim propParentPropertyInfo As New Core.ListPropertyInfo
            With propParentPropertyInfo
                .Name = "Parent"
                .Type = GetType(IApplicationSfLookupMaster)
                .PropertyType = Enumerations.PropertyTypeEnum.Parent
                .Caption = "Parent"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IApplicationSfLookupMasters)
                ' MinOccurs 0 and MaxOccurs 1 let a detail have either no master or one.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Pairs ApplicationSfLookupMasterId on the detail with the same-named property on
                ' the master, with the UponFill flag governing when values propagate across the
                ' pair.
                .Relationship.Add(New Core.RelationshipPair("ApplicationSfLookupMasterId", "ApplicationSfLookupMasterId", True, Enumerations.ValuePropogationFlags.UponFill))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.OneToOne
                .AccessModifier = Enumerations.AccessModifiers.Update
            End With
            sch.Add(propParentPropertyInfo)
            ' Registration happens only once every property info, including Parent, is in the
            ' schema.
            Schemas.Add(sch)
        End Sub

        ''' <summary>
        ''' Gets the descriptors for the item type without this collection listing the item's
        ''' properties itself.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim propDescriptors As System.ComponentModel.PropertyDescriptorCollection
            Dim oMethodInfo As Reflection.MethodInfo
            Dim APIType As Type = App.GetAPITypeForInterface(GetType(IApplicationSfLookupDetail))
            ' Looks for a public static PropertyDescriptors on the item's API type;
            ' FlattenHierarchy also finds one inherited from a base type.
            oMethodInfo = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If oMethodInfo Is Nothing Then
                ' Without such a method, the plain TypeDescriptor properties of the type are
                ' returned, with no Bindable filter or fixed order applied here.
                propDescriptors = System.ComponentModel.TypeDescriptor.GetProperties(APIType)
            Else
                ' Invoked with Nothing as both target and arguments because it is a parameterless
                ' Shared function, and the result is cast to a PropertyDescriptorCollection.
                propDescriptors = CType(oMethodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
            Return propDescriptors
        End Function

#End Region

    End Class
End Namespace
