' Holds a list of CustomerRelationshipCode records and defines the schema mapping each value
' property to a column of CUS_RELATIONSHIP_CODE. InitializeClass names the list and resolves the
' list and item types through App.GetAPITypeForInterface. InitializeSchema reads the list
' interface set there to name the schema, so InitializeClass must run first. The three-key Fill
' resets the shared Filter and adds one criterion per key column before the inherited Fill runs.
' The typed indexer, Add, AddNew, CreateNew and Remove wrap the base collection members for the
' interface.
Imports CALNENIX.API.Core

Namespace CustomerInfo
    <Serializable()>
    <ComponentModel.Bindable(True)>
    <ComponentModel.Description("A collection of CustomerRelationshipCode objects.")>
    <ComponentModel.ListBindable(True)>
    Public Class CustomerRelationshipCodes
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerRelationshipCodes


        ''' <summary>
        ''' The constructors pass through to the base: an empty list, a list scoped to an
        ''' organization and unit, a named list under a parent business object, or one rebuilt by
        ''' deserialization.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(OrgId As String, OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(Name As String, ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A non-empty Name is kept, so a list created with a name under a parent object keeps
            ' that name instead of the default.
            If Me.Name.Length = 0 Then Me.Name = "CustomerRelationshipCodes"
            Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(API.CustomerInfo.ICustomerRelationshipCodes)
            ' The concrete list and item types are whatever App maps to the interfaces, so a type
            ' registered for an interface can stand in for these classes.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.CustomerInfo.ICustomerRelationshipCode)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub


        Default Public ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerRelationshipCode Implements API.CustomerInfo.ICustomerRelationshipCodes.Item
            Get
                ' Out-of-range indexes return Nothing instead of throwing. With three items, index
                ' 2 returns the last item, while 3 or -1 return Nothing. And evaluates both
                ' comparisons, which is harmless because neither can fail.
                If (nIndex >= 0 And nIndex < Items.Count) Then
                    Return Me.Items(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        Public Overridable Overloads Sub Fill(RelationshipType As String, RelationshipCode As String, ReciprocalCode As String) Implements API.CustomerInfo.ICustomerRelationshipCodes.Fill
            ' Reset runs first so criteria left by an earlier call do not narrow this query; the
            ' three values match key positions 1 to 3 in the schema.
            Filter.Reset()
            Filter.Add("RelationshipType", RelationshipType)
            Filter.Add("RelationshipCode", RelationshipCode)
            Filter.Add("ReciprocalCode", ReciprocalCode)
            Me.Fill()
        End Sub

        Public Function Add(ByVal Item As API.CustomerInfo.ICustomerRelationshipCode) As Integer Implements API.CustomerInfo.ICustomerRelationshipCodes.Add
            MyBase.Add(Item)
            ' Reports the index of the last item after the base Add; with two items before the
            ' call it returns 2.
            Return Count - 1
        End Function

        Public Function AddNew() As API.CustomerInfo.ICustomerRelationshipCode Implements API.CustomerInfo.ICustomerRelationshipCodes.AddNew
            Return MyBase.AddNew()
        End Function

        Public Function CreateNew() As API.CustomerInfo.ICustomerRelationshipCode Implements API.CustomerInfo.ICustomerRelationshipCodes.CreateNew
            ' Unlike AddNew, this goes through BaseCreateNew and sets IsNewObjectFlag on the
            ' result here before returning it through the item interface.
            Dim oTmp As IBusinessObject = Me.BaseCreateNew()
            oTmp.IsNewObjectFlag = True
            Return oTmp
        End Function

        Public Sub Remove(Item As API.CustomerInfo.ICustomerRelationshipCode) Implements API.CustomerInfo.ICustomerRelationshipCodes.Remove
            MyBase.Remove(Item)
        End Sub

        Protected Overrides Sub InitializeSchema()
            ' Builds the single schema for this list and registers it in Schemas only after all 14
            ' value properties are added. _ListInterface must already be set by InitializeClass.
            ' The order of the Add calls matches the Getter and Setter slots in
            ' CustomerRelationshipCode and its PropertyDescriptors name list, so keep all three in
            ' step when properties change.
            Dim NewSchema As API.Core.ISchema = New Schema
            NewSchema.Name = _ListInterface.FullName
            NewSchema.ItemCaption = "Customer Relationship Code"

            NewSchema.TableName = "CUS_RELATIONSHIP_CODE"
            NewSchema.DatabaseObjectType = API.Core.DatabaseObjectTypeEnum.Table

            ' v is typed as the base ValuePropertyInfo so it can hold each
            ' BooleanValuePropertyInfo, which is why setting DefaultValue needs a DirectCast.
            Dim v As API.Core.ValuePropertyInfo
            Dim s As API.Core.StringValuePropertyInfo
            Dim d As API.Core.DateValuePropertyInfo
            Dim l As API.Core.LongValuePropertyInfo
            Dim i As API.Core.IntegerValuePropertyInfo


            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "RelationshipType"
                .ColumnName = "RELATIONSHIP_TYPE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Main Relationship"
                .Description = "This value property displays the main relationship."

                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Key position 1. IsReadOnly.OnUpdate keeps the value fixed on update, and values
                ' are upper case with at most 24 characters.
                .KeyPosition = 1
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "CODE_TYPE"
            End With
            NewSchema.Add(s)

            v = New API.Core.BooleanValuePropertyInfo
            With v
                .Name = "ActiveFlag"
                .ColumnName = "ACTIVE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Active"
                .Description = "This value property allows setting the Active flag."

                .IsValueType = True
                ' DefaultValue is reached through BooleanValuePropertyInfo, so new rows start with
                ' ActiveFlag False.
                DirectCast(v, API.Core.BooleanValuePropertyInfo).DefaultValue = False
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            NewSchema.Add(v)

            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."

                .IsValueType = True
                ' AddedBy is required while ChangedBy is not; both hold up to 20 upper-case
                ' characters.
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            NewSchema.Add(s)

            d = New API.Core.DateValuePropertyInfo
            With d
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."

                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            NewSchema.Add(d)

            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."

                .IsValueType = True
                .MaxLength = 20
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "USER_ID"
            End With
            NewSchema.Add(s)

            d = New API.Core.DateValuePropertyInfo
            With d
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(DateTime)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."

                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "datetime"
            End With
            NewSchema.Add(d)

            l = New API.Core.LongValuePropertyInfo
            With l
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(Long)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."

                .IsValueType = True
                ' Defaults to 0 and is bounded to 0 through 999999999999 (twelve nines), which is
                ' beyond Integer range; this is why the type is Long and the literal has the L
                ' suffix.
                .DefaultValue = 0
                .MinValue = 0
                .MaxValue = 999999999999L
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "CONCURRENCY_ID"
            End With
            NewSchema.Add(l)

            i = New API.Core.IntegerValuePropertyInfo
            With i
                .Name = "DisplayOrder"
                .ColumnName = "DISPLAY_ORDER"
                .Type = GetType(Integer)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Display Order"
                .Description = "This value property displays the display order."

                .IsValueType = True
                ' A value such as 1000 or -1000 falls outside the schema range.
                .MinValue = -999
                .MaxValue = 999
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "SORT_ORDER"
            End With
            NewSchema.Add(i)

            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "RelationshipCode"
                .ColumnName = "RELATIONSHIP_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Sub-Relationship"
                .Description = "This value property displays the subrelationship."

                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True

                ' Key position 2; like the other key columns it is required and read-only on
                ' update.
                .KeyPosition = 2
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "CODE_CODE"
            End With
            NewSchema.Add(s)


            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "ReciprocalCode"
                .ColumnName = "RECIPROCAL_CODE"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Reciprocal Relationship"
                .Description = "This value property displays the reciprocal relationship."

                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                ' Key position 3; it shares the CODE_CODE type reference with RelationshipCode.
                .KeyPosition = 3
                .MaxLength = 24
                .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "CODE_CODE"
            End With
            NewSchema.Add(s)


            v = New API.Core.BooleanValuePropertyInfo
            With v
                .Name = "IncludeInHierarchicalTreeFlag"
                .ColumnName = "INCLUDE_IN_HIERARCHICAL_TREE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Include in Hierarchical Tree"
                .Description = "This value property allows setting the Active flag."

                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            NewSchema.Add(v)

            v = New API.Core.BooleanValuePropertyInfo
            With v
                .Name = "RelationshipCodeIsParentCodeFlag"
                .ColumnName = "RELATIONSHIP_CODE_IS_PARENT_CODE_FLAG"
                .Type = GetType(Boolean)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Relationship Code is Parent Code"
                .Description = "This vlaue property allows for the setting of the Relationship Code is the Parent Code flag."
                .IsValueType = True
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "YES_NO"
            End With
            NewSchema.Add(v)


            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "RelationshipCodeDescription"
                .ColumnName = "RELATIONSHIP_CODE_DESCR"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Relationship Code Description"
                .Description = "This value property displays the relationship code description."
                .IsValueType = True
                ' Both description columns are required and up to 50 characters long, and unlike
                ' the code columns they have no upper-case rule.
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            NewSchema.Add(s)


            s = New API.Core.StringValuePropertyInfo
            With s
                .Name = "ReciprocalCodeDescription"
                .ColumnName = "RECIPROCAL_CODE_DESCR"
                .Type = GetType(String)
                .PropertyType = Enumerations.PropertyTypeEnum.String
                .Caption = "Reciprocal Code Description"
                .Description = "This value property displays the reciprocal code description."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = Enumerations.AccessModifiers.Private
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            NewSchema.Add(s)

            Me.Schemas.Add(NewSchema)
        End Sub

        ''' <summary>
        ''' Returns descriptors for the item type resolved through App, so a replacement type
        ''' registered there supplies its own. Reflection looks for a public static
        ''' PropertyDescriptors, including one inherited from a base class. When found, it is
        ''' invoked with no target and no arguments; for CustomerRelationshipCode that yields the
        ''' sorted, Bindable-filtered list. Otherwise TypeDescriptor.GetProperties returns the
        ''' type's properties without that filter or sort.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim MI As Reflection.MethodInfo
            Dim APIType As Type = Global.App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerRelationshipCode))
            MI = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If MI Is Nothing Then
                Return ComponentModel.TypeDescriptor.GetProperties(APIType)
            Else
                Return DirectCast(MI.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class
End Namespace
