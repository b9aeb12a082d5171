' Defines a bindable collection of customer relationship type records and the record class itself,
' both backed by the CUS_RELATIONSHIP_TYPE table through a declared schema. The collection's
' InitializeClass maps the list and item interfaces to concrete types through [Global].App.
' InitializeSchema registers one schema whose property names are the keys that the item's Getter
' and Setter calls use, so a name changed in one place must change in the other. The typed Fill
' overload narrows the inherited Filter to one RelationshipType before the load runs. Both classes
' expose a shared PropertyDescriptors, so data binding sees the item's properties in a fixed
' order.
Imports System.ComponentModel
Imports System.Reflection
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
'''<summary>
''' A collection of CustomerRelationshipType objects.
'''</summary>
<Serializable(), ComponentModel.Description("A collection of CustomerRelationshipType objects."), ComponentModel.ListBindable(True), ComponentModel.Bindable(True)>
Public Class CustomerRelationshipTypes
     Inherits CALNENIX.API.Core.BusinessObjectCollection
     Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes


     ''' <summary>
     ''' Parameterless constructor; naming and type setup happen in the InitializeClass override,
     ''' not here.
     ''' </summary>
     Public Sub New()
               MyBase.New()
     End Sub

     ''' <summary>
     ''' Passes the organisation and unit identifiers straight to the base collection; this class
     ''' keeps neither of them in a field of its own.
     ''' </summary>
     Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
          MyBase.New(OrgId, OrgUnitId)
     End Sub

     ''' <summary>
     ''' Creates the collection under a parent business object; InitializeClass keeps a non-empty
     ''' Name given here.
     ''' </summary>
     Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
          MyBase.New(Name, ParentObject)
               End Sub

     ' Deserialization constructor
     Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
          ' The class declares no fields of its own, so the base constructor restores all of the
          ' state.
          MyBase.New(info, context)
     End Sub

    ''' <summary>
    ''' Sets the collection's default name, its namespace, and the list and item types that the base
    ''' collection works with.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when Name is empty, so a name passed to the (Name,
        ' ParentObject) constructor is not overwritten.
        If Me.Name.Length = 0 Then Me.Name = "CustomerRelationshipTypes"
        Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        ' _ListInterface must be set before InitializeSchema runs, because InitializeSchema names
        ' the schema after _ListInterface.FullName.
        Me._ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes)
        ' _ListType and _ItemType hold whatever types the application mapping returns for the
        ' interfaces, which need not be the classes in this file.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipType)
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub
    ''' <summary>
    ''' Returns Nothing instead of throwing for an index outside 0 to Count-1. With three items, -1
    ''' and 3 both give Nothing, while 2 returns the last item.
    ''' </summary>
    Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerRelationshipType Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes.Item
       Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
               Return CType(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerRelationshipType)
         End If
         Return nothing
          End Get
     End Property

     ''' <summary>
     ''' Resets Filter so that no criterion from an earlier load stays in effect. It then adds
     ''' RelationshipType as the only criterion and calls the parameterless Fill to load with it.
     ''' </summary>
     Public Overridable Overloads Sub Fill(ByVal RelationshipType As String)
          Filter.Reset()
               Filter.Add("RelationshipType", RelationshipType)
               Me.Fill()
     End Sub

     ''' <summary>
     ''' The returned index assumes the base Add appends at the end. With two items already held,
     ''' Count becomes 3 and the method returns 2.
     ''' </summary>
     Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationshipType) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes.Add
               MyBase.Add(Item)
          Return (Me.Count - 1)
     End Function

     ''' <summary>
     ''' Shadows hides the base AddNew behind a version typed to the item interface; the object
     ''' itself comes from the base unchanged.
     ''' </summary>
     Public Shadows Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerRelationshipType
          Return CType(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerRelationshipType)
     End Function

     ''' <summary>
     ''' Unlike AddNew, this takes its object from BaseCreateNew and sets IsNewObjectFlag on it
     ''' before returning it typed to the item interface.
     ''' </summary>
     Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerRelationshipType Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipTypes.CreateNew
          Dim obj As IBusinessObject = MyBase.BaseCreateNew()
          obj.IsNewObjectFlag = True
               Return CType(obj, CALNENIX.API.CustomerInfo.ICustomerRelationshipType)
     End Function

     ''' <summary>
     ''' A typed pass-through to the base Remove, matching the parameter type of Add.
     ''' </summary>
     Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerRelationshipType)
          MyBase.Remove(Item)
     End Sub

    '''<summary>
    ''' Initializes collection schema.
    '''</summary>
    Protected overrides Sub InitializeSchema()
        ' Builds the only schema this collection registers. Each PropertyInfo below maps a
        ' property name used by the item's Getter and Setter to a column of CUS_RELATIONSHIP_TYPE.
        Dim schema As ISchema = New CALNENIX.API.Core.Schema()
        Dim prop As CALNENIX.API.Core.PropertyInfo
        ' The schema is named after the list interface, so InitializeClass must already have set
        ' _ListInterface, or this line fails on Nothing.
        schema.Name = _ListInterface.FullName
        schema.ItemCaption = "Customer Relationship Type"
        schema.TableName = "CUS_RELATIONSHIP_TYPE"
          schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

          ' RelationshipType is the key: KeyPosition 1 is the only key position set in this
          ' schema. It is required, capped at 24 characters, uppercased and marked read-only on
          ' update.
          prop = New CALNENIX.API.Core.StringValuePropertyInfo()
              With CType(prop,StringValuePropertyInfo)
                  .Name = "RelationshipType"
                  .ColumnName = "RELATIONSHIP_TYPE"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Main Relationship"
                  .Description = "This value property displays the main relationship."
                  .IsValueType = True
                  .IsRequired = True
                  .IsReadOnly.OnUpdate = True
              .KeyPosition=1
              .MaxLength = 24
              .Capitalization = CapitalizationRuleEnum.Uppercase
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "CODE_TYPE"
         End With
         schema.Add(prop)

          ' DisplayOrder is required and has a default of 0. Its declared range is -999 to 999, so
          ' values such as 1000 or -1000 fall outside it.
          prop = New CALNENIX.API.Core.IntegerValuePropertyInfo()
              With CType(prop, IntegerValuePropertyInfo)
                  .Name = "DisplayOrder"
                  .ColumnName = "DISPLAY_ORDER"
                  .Type = GetType(Integer)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Display Order"
                  .Description = "This value property displays the display order."
                  .IsValueType = True
                  .IsRequired = True
                  .DefaultValue = 0
                  .MinValue = - 999
                  .MaxValue = 999
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "SORT_ORDER"
             End With
              schema.Add(prop)

          ' HierarchicalFlag, EmploymentFlag and ActiveFlag declare False as their default.
          ' SystemFlag and FndSphereOfInfluenceFlag, further down, set no DefaultValue.
          prop = New CALNENIX.API.Core.BooleanValuePropertyInfo()
              With CType(prop, BooleanValuePropertyInfo)
                  .Name = "HierarchicalFlag"
                  .ColumnName = "HIERARCHICAL_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Hierarchical"
                  .Description = "This value property allows setting the Hierarchical flag."
                  .IsValueType = True
                  .DefaultValue=False
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "YES_NO"
             End With
              schema.Add(prop)

          prop = New CALNENIX.API.Core.BooleanValuePropertyInfo()
              With CType(prop, BooleanValuePropertyInfo)
                  .Name = "EmploymentFlag"
                  .ColumnName = "EMPLOYMENT_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Employment"
                  .Description = "This value property allows setting the Employment flag."
                  .IsValueType = True
                  .DefaultValue=False
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "YES_NO"
             End With
              schema.Add(prop)

          ' ForRecordType is required and limited to 6 characters; unlike RelationshipType it has
          ' no capitalization rule.
          prop = New CALNENIX.API.Core.StringValuePropertyInfo()
              With CType(prop,StringValuePropertyInfo)
                  .Name = "ForRecordType"
                  .ColumnName = "FOR_RECORD_TYPE"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Record Type"
                  .Description = "This value property displays the record type."
                  .IsValueType = True
                  .IsRequired = True
              .MaxLength = 6
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "varchar"
         End With
         schema.Add(prop)

          prop = New CALNENIX.API.Core.BooleanValuePropertyInfo()
              With CType(prop, BooleanValuePropertyInfo)
                  .Name = "ActiveFlag"
                  .ColumnName = "ACTIVE_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Active"
                  .Description = "This value propery allows setting the Active flag."
                  .IsValueType = True
                  .DefaultValue=False
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "YES_NO"
             End With
              schema.Add(prop)

          ' The Description property maps to the column DESCR and is required, with at most 50
          ' characters.
          prop = New CALNENIX.API.Core.StringValuePropertyInfo()
              With CType(prop,StringValuePropertyInfo)
                  .Name = "Description"
                  .ColumnName = "DESCR"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Description"
                  .Description = "This value property displays the description."
                  .IsValueType = True
                  .IsRequired = True
              .MaxLength = 50
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "MEDIUM_DESCRIPTION"
         End With
         schema.Add(prop)

          ' SystemFlag declares no DefaultValue, unlike the other flags above it.
          prop = New CALNENIX.API.Core.BooleanValuePropertyInfo()
              With CType(prop, BooleanValuePropertyInfo)
                  .Name = "SystemFlag"
                  .ColumnName = "SYSTEM_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "System Level"
                  .Description = "This value property allows setting the System flag."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "YES_NO"
             End With
              schema.Add(prop)

          ' AddedBy is required in the schema, although CustomerRelationshipType exposes it
          ' without a setter. It is uppercased and capped at 20 characters.
          prop = New CALNENIX.API.Core.StringValuePropertyInfo()
              With CType(prop,StringValuePropertyInfo)
                  .Name = "AddedBy"
                  .ColumnName = "ADDOPER"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Added by"
                  .Description = "This value property displays the name of the person who added the record."
                  .IsValueType = True
                  .IsRequired = True
              .MaxLength = 20
              .Capitalization = CapitalizationRuleEnum.Uppercase
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "USER_ID"
         End With
         schema.Add(prop)

          ' AddedOn and ChangedOn are DateTime values with no range and no default declared.
          prop = New CALNENIX.API.Core.DateValuePropertyInfo()
              With CType(prop, DateValuePropertyInfo)
                  .Name = "AddedOn"
                  .ColumnName = "ADDDATE"
                  .Type = GetType(System.DateTime)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Added on"
                  .Description = "This value property displays the date the record was added."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "datetime"
             End With
              schema.Add(prop)

          ' Unlike AddedBy, ChangedBy is not marked required; it shares the same uppercase rule
          ' and the same 20-character cap.
          prop = New CALNENIX.API.Core.StringValuePropertyInfo()
              With CType(prop,StringValuePropertyInfo)
                  .Name = "ChangedBy"
                  .ColumnName = "MODOPER"
                  .Type = GetType(String)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Modified by"
                  .Description = "This value property displays the name of the person who last modified the record."
                  .IsValueType = True
              .MaxLength = 20
              .Capitalization = CapitalizationRuleEnum.Uppercase
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "USER_ID"
         End With
         schema.Add(prop)

          prop = New CALNENIX.API.Core.DateValuePropertyInfo()
              With CType(prop, DateValuePropertyInfo)
                  .Name = "ChangedOn"
                  .ColumnName = "MODDATE"
                  .Type = GetType(System.DateTime)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Modified on"
                  .Description = "This value property displays the date the record was last modified."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "datetime"
             End With
              schema.Add(prop)

          ' ConcurrencyId is a Long because its maximum, 999,999,999,999, is far above Integer's
          ' 2,147,483,647. Its range starts at 0 and its default is 0.
          prop = New CALNENIX.API.Core.LongValuePropertyInfo()
              With CType(prop, LongValuePropertyInfo)
                  .Name = "ConcurrencyId"
                  .ColumnName = "CONCURRENCY_ID"
                  .Type = GetType(Long)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Concurrency ID"
                  .Description = "This value property displays the concurrency ID."
                  .IsValueType = True
                  .DefaultValue = 0
                  .MinValue = 0
                  .MaxValue = 999999999999
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "CONCURRENCY_ID"
             End With
              schema.Add(prop)

          ' Like SystemFlag, this flag declares no DefaultValue.
          prop = New CALNENIX.API.Core.BooleanValuePropertyInfo()
              With CType(prop, BooleanValuePropertyInfo)
                  .Name = "FndSphereOfInfluenceFlag"
                  .ColumnName = "FND_SPHERE_OF_INFLUENCE_FLAG"
                  .Type = GetType(Boolean)
                  .PropertyType = PropertyTypeEnum.DataProperty
                  .Caption = "Fnd Sphere Of Influence"
                  .Description = "This value property allows setting the Fnd Sphere Of Influence flag."
                  .IsValueType = True
                  .AccessModifier = AccessModifiers.Public
                  .TypeRef = "YES_NO"
             End With
              schema.Add(prop)

          ' Codes is a relationship rather than a column. It has no ColumnName, its type is the
          ' ICustomerRelationshipCodes collection, and it is contained by this type.
          prop = New CALNENIX.API.Core.ListPropertyInfo()
              With CType(prop, ListPropertyInfo)
                  .Name = "Codes"
                  .Type = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes)
                  .PropertyType = PropertyTypeEnum.Relationship
                  .Caption = ""
                  .Description = "This list property displays the Relationship Codes based on the Relationship type specified."
                  .IsValueType = false
                  .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes)
                  .Relationship.MinOccurs = 0
                  .Relationship.MaxOccurs = 0
                  ' Pairs this type's RelationshipType with the RelationshipType of the codes,
                  ' using the CopyOnAdd propagation flag. Both names must match properties that
                  ' exist on each side.
                  .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RelationshipType", "RelationshipType", True,
                      ValuePropogationFlags.CopyOnAdd))
                  .Relationship.RelationshipType = RelationshipTypeEnum.Containment
                  .AccessModifier = AccessModifiers.Public
          End With
          schema.Add(prop)

        ' The schema is added to Schemas only after all fifteen properties, fourteen data
        ' properties plus Codes, have been added to it.
        Me.Schemas.Add(schema)
    End Sub

    ''' <summary>
    ''' Defers to the item type so that the collection and the item describe the same properties.
    ''' FlattenHierarchy lets an inherited public static PropertyDescriptors on the mapped item type
    ''' count.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim method As MethodInfo = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipType)).GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' When no such method exists, returns TypeDescriptor.GetProperties of the mapped type,
            ' with no attribute filter and without the fixed ordering.
            Return TypeDescriptor.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipType)))
        Else
            ' The method is static and takes no arguments, so both the target and the argument
            ' list passed to Invoke are Nothing.
            Return CType(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class

'''<summary>
''' Customer Relationship Type
'''</summary>
<Serializable(), ComponentModel.Description("Customer Relationship Type")>
Public Class CustomerRelationshipType
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType

    ''' <summary>
    ''' Parameterless constructor; the item takes its data and container from whatever the base sets
    ''' up.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' Attaches the item to a container with no data row, passing Nothing for Row; the next
    ''' overload binds to an existing DataRow instead.
    ''' </summary>
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub
    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As DataRow)
        MyBase.New(Container, Row)
    End Sub
    ''' <summary>
    ''' Builds the item from a schema directly, without a container.
    ''' </summary>
    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ' Deserialization constructor
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Names the collection class in this file, not the _ListType that the collection resolves
    ''' through the mapping.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Type
        Get
            Return GetType(CustomerRelationshipTypes)
        End Get
    End Property

    ''' <summary>
    ''' Every property reads and writes through Getter and Setter, keyed by the schema property
    ''' name. The compiler cannot check these strings, so each must match the Name set in
    ''' InitializeSchema exactly.
    ''' </summary>
    Public Overridable Property RelationshipType As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.RelationshipType
        Get
            Return CType(Getter("RelationshipType"), String)
        End Get
        Set(ByVal Value As String)
            Setter("RelationshipType", Value)
        End Set
    End Property

    Public Overridable Property DisplayOrder As Integer Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.DisplayOrder
        Get
            ' If Getter returns Nothing, CType yields 0 here, and False in the Boolean properties.
            ' An unset value then looks the same as a stored 0 or False.
            Return CType(Getter("DisplayOrder"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("DisplayOrder", Value)
        End Set
    End Property

    Public Overridable Property HierarchicalFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.HierarchicalFlag
        Get
            Return CType(Getter("HierarchicalFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("HierarchicalFlag", Value)
        End Set
    End Property

    Public Overridable Property EmploymentFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.EmploymentFlag
        Get
            Return CType(Getter("EmploymentFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("EmploymentFlag", Value)
        End Set
    End Property

    Public Overridable Property ForRecordType As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.ForRecordType
        Get
            Return CType(Getter("ForRecordType"), String)
        End Get
        Set(ByVal Value As String)
            Setter("ForRecordType", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.ActiveFlag
        Get
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    Public Overridable Property Description As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.Description
        Get
            Return CType(Getter("Description"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Property SystemFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.SystemFlag
        Get
            Return CType(Getter("SystemFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("SystemFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter, and this class
    ''' makes no Setter call for them.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.AddedOn
        Get
            Return CType(Getter("AddedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), DateTime)
        End Get
    End Property

    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Codes has no setter; it returns the collection that Getter yields under the Codes
    ''' relationship declared in InitializeSchema.
    ''' </summary>
    Public Overridable ReadOnly Property Codes As CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.Codes
        Get
            Return CType(Getter("Codes"), CALNENIX.API.CustomerInfo.ICustomerRelationshipCodes)
        End Get
    End Property

    ''' <summary>
    ''' Settable like the other flags; it is the last entry both in the schema's data properties and
    ''' in the names array below.
    ''' </summary>
    Public Overridable Property FndSphereOfInfluenceFlag As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerRelationshipType.FndSphereOfInfluenceFlag
        Get
            Return CType(Getter("FndSphereOfInfluenceFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("FndSphereOfInfluenceFlag", Value)
        End Set
    End Property


    ''' <summary>
    ''' Returns the Bindable(True) properties of the mapped item type, taken from TypeCache, in the
    ''' order given by names.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' names(13) declares 14 slots, indexes 0 to 13, one for each data property in schema
        ' order. Codes is not listed, so if it passes the filter it is placed after the listed
        ' names.
        Dim names(13) As String
        Dim attributes(0) As Attribute
        names(0) = "RelationshipType"
        names(1) = "DisplayOrder"
        names(2) = "HierarchicalFlag"
        names(3) = "EmploymentFlag"
        names(4) = "ForRecordType"
        names(5) = "ActiveFlag"
        names(6) = "Description"
        names(7) = "SystemFlag"
        names(8) = "AddedBy"
        names(9) = "AddedOn"
        names(10) = "ChangedBy"
        names(11) = "ChangedOn"
        names(12) = "ConcurrencyId"
        names(13) = "FndSphereOfInfluenceFlag"
        ' BindableAttribute(True) is the only filter attribute, so properties that are not
        ' bindable are dropped before sorting.
        attributes(0) = New System.ComponentModel.BindableAttribute(True)
        Dim props As PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerRelationshipType)), attributes)
        ' Sort puts the listed names first, in array order, and the rest in the collection's
        ' default order. It returns a new collection rather than reordering props.
        Return props.Sort(names)
    End Function

End Class
End Namespace
