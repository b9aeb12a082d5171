' Defines a typed, data-bound collection of persona security persona member objects over the
' PSM_PERSONA_MEMBER table, narrowing the generic base collection to the
' IPersonaSecurityPersonaMember interface. InitializeClass records the list and item interfaces
' and resolves their concrete types through Global.App, and InitializeSchema then builds the table
' metadata from the list interface's name, so the first must have run before the second. The
' schema declares a four-part key (PersonaCode, UserId, OrganizationId, OrganizationUnitId), audit
' and concurrency columns, a default-persona flag, two optional one-to-one references to persona
' and user collections, and three properties with no column. The key-based Fill overload loads
' rows by writing those key values into the filter and calling the base Fill, while the item, add
' and create members cast base results to the item interface.
Option Strict On
Option Explicit On

Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core

Namespace PersonaSecurityInfo

    ''' <summary>
    ''' A collection of Persona Security Persona Member objects
    ''' </summary>
    <Serializable(), _
    System.ComponentModel.ListBindable(True), _
    System.ComponentModel.Description("A collection of Persona Security Persona Member objects"), _
    System.ComponentModel.Bindable(True)> _
    Public Class PersonaSecurityPersonaMembers
      Inherits CALNENIX.API.Core.BusinessObjectCollection
      Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers


#Region " Public Constructors "

      ''' <summary>Creates a new collection</summary>
      Public Sub New()
        MyBase.New()
      End Sub


      ''' <summary>Creates a new collection</summary>
      ''' <param name="OrgId">The Org Id of the parent collection.</param>
      ''' <param name="OrgUnitId">The Org Unit Id of the parent collection.</param>
      Public Sub New(ByVal OrgId As String, OrgUnitId As String)
        ' Passes the organization and organization unit identifiers straight to the base
        ' constructor; nothing in this class reads them.
        MyBase.New(OrgId, OrgUnitId)
      End Sub


      ''' <summary>Creates a new collection</summary>
      ''' <param name="Name">Name of this collection.</param>
      ''' <param name="ParentObject">Reference to the parent business object that controls this collection.</param>
      Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
      End Sub


      ''' <summary>Deserializes a collection</summary>
      ''' <param name="info">The serialization info.</param>
      ''' <param name="context">The serialization context.</param>
      Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
        ' Deserialization constructor with the standard SerializationInfo and StreamingContext
        ' signature, which goes with the Serializable attribute on the class; it hands the stored
        ' state to the base.
        MyBase.New(info, context)
      End Sub

#End Region

#Region " InitializeClass "

      ''' <summary>
      ''' Sets the class defaults.
      ''' </summary>
      Protected Overrides Sub InitializeClass()
        ' The default name is applied only when the name is empty, so any non-empty name already
        ' in place is kept.
        If Me.Name.Length = 0 Then Me.Name = "PersonaSecurityPersonaMembers"
        Me.CALNENIXNamespace = NamespaceEnum.PersonaSecurityInfo
        ' The list and item interfaces are stored first because the two lookups below use them,
        ' and InitializeSchema later reads _ListInterface to name the schema.
        Me._ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers)
        ' Whatever Global.App.GetAPITypeForInterface returns for each interface is kept in
        ' _ListType and _ItemType; PropertyDescriptors performs the same lookup for the item
        ' interface.
        Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember)
        Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
      End Sub
#End Region

#Region " Item "

      ''' <summary>
      ''' Returns a reference to the collection item in the specified position.
      ''' </summary>
      ''' <param name="nIndex">The index of the desired collection item.</param>
      Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers.Item
        Get
          ' An out-of-range index returns Nothing rather than throwing; with three items, indexes
          ' 0 to 2 return items while -1 or 3 return Nothing. And evaluates both comparisons,
          ' which is harmless here because neither has side effects.
          If nIndex >= 0 And nIndex < Me.Items.Count() Then
            Return CType(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember)
          Else
            Return Nothing
          End If
        End Get
      End Property

#End Region

#Region " Fill "

      ''' <summary>
      ''' Searches the database for records that meet the criteria specified by the 
      ''' current filter and the business rules enforced by the database.<para/>
      ''' Requires appropriate primary keys to be set as a filter.
      ''' </summary><param name="PersonaCode"></param>
      ''' <param name="UserId"></param>
      ''' <param name="OrganizationId"></param>
      ''' <param name="OrganizationUnitId"></param>
      ''' <remarks>Raises a FillException if unable to fill.</remarks>
      Public Overridable Overloads Sub Fill(ByVal PersonaCode as string, ByVal UserId As String, ByVal OrganizationId As String, ByVal OrganizationUnitId As String)
        ' The filter is reset before the four key values are added, so these values form the
        ' criteria for this fill.
        Me.Filter.Reset()
        ' The values are added in a different order from the schema key positions (PersonaCode 1,
        ' UserId 2, OrganizationId 3, OrganizationUnitId 4); only the names tie each value to its
        ' property.
        Me.Filter.Add("UserId", UserId)
        Me.Filter.Add("OrganizationId", OrganizationId)
        Me.Filter.Add("OrganizationUnitId", OrganizationUnitId)
        me.Filter.Add("PersonaCode", PersonaCode)
        ' The parameterless base Fill runs the search using the filter just built; per the remarks
        ' above, failure surfaces as a FillException.
        Me.Fill()
      End Sub

#End Region
#Region " Add "

      ''' <summary>
      ''' Adds an existing business object to this collection.
      ''' </summary>
      ''' <param name="Item">Business object to add to this collection</param>
      Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember) As Integer Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers.Add
        MyBase.Add(Item)
        ' The returned index assumes the base Add appended the item at the end; for example,
        ' adding to a collection of two items makes Count 3 and returns 2.
        Return Me.Count - 1
      End Function

#End Region
#Region " AddNew "

      ''' <summary>
      ''' Creates a new object in this collection and sets all default values.
      ''' </summary>
      ''' <returns>The newly created object.</returns>
      Public Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers.AddNew
        ' DirectCast throws InvalidCastException if the object created by the base does not
        ' implement the item interface.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember)
      End Function

#End Region

#Region " CreateNew "

      ''' <summary>
      ''' Creates a new business object in this collection.
      ''' </summary>
      ''' <returns>The newly created object</returns>
      Public Overloads Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers.CreateNew
        Dim oNewObject As CALNENIX.API.Core.IBusinessObject

        ' The object comes from BaseCreateNew and is typed only as IBusinessObject until the cast
        ' on the return line.
        oNewObject = MyBase.BaseCreateNew()

        ' The new-object flag is set here, after creation and before the object is returned to the
        ' caller.
        oNewObject.IsNewObjectFlag = True
        Return DirectCast(oNewObject, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember)
      End Function

#End Region

#Region " Remove "

      ''' <summary>
      ''' Removes an existing business object from this collection.
      ''' </summary>
      ''' <param name="Item">Business object to remove from this collection</param>
      Public Overloads Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMembers.Remove
        MyBase.Remove(Item)
      End Sub

#End Region

#Region " Initialize Schema "

      ''' <summary>
      ''' Defines the structure of this object in a Schema object.
      ''' </summary>
      ''' <remarks>The Schema object is a repository for all metadata about values, properties and relationships.</remarks>
      Protected Overrides Sub InitializeSchema()
        ' A fresh Schema is built on each call and appended to Me.Schemas at the end of this
        ' method.
        Dim oSchema As ISchema = New Schema
        With oSchema
          ' The schema is named after the list interface's full name, which relies on
          ' _ListInterface having been set in InitializeClass.
          .Name = Me._ListInterface.FullName
          .ItemCaption = "Persona Security Persona Member"
          ' Maps this collection to the PSM_PERSONA_MEMBER table; each ColumnName below names a
          ' column of it.
          .TableName = "PSM_PERSONA_MEMBER"
          .DatabaseObjectType = DatabaseObjectTypeEnum.Table
          'Define the properties for the business object.
          With oSchema
            ' UserId is key part 2, required, read-only on update, at most 20 characters and
            ' upper-cased.
            Dim oUserId As New CALNENIX.API.Core.StringValuePropertyInfo()
            With oUserId
              .Name = "UserId"
              .ColumnName = "USER_ID"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.ValueProperty
              .Caption = "User Id"
              .Description = "This value property displays the user ID."
              .IsValueType = True
              .IsRequired = True
              ' Key columns are read-only on update, so an existing row's key values stay fixed
              ' once saved.
              .IsReadOnly.OnUpdate = True
              .KeyPosition = 2
              .MaxLength = 20
              .Capitalization = CapitalizationRuleEnum.UCase
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "USER_ID"
            End With
            .Add(oUserId)

            ' OrganizationId is key part 3, at most 8 characters and upper-cased, and shares the
            ' "ORG" type reference with the organization unit.
            Dim oOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo()
            With oOrganizationId
              .Name = "OrganizationId"
              .ColumnName = "ORG_ID"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.ValueProperty
              .Caption = "Organization Id"
              .Description = "This value property displays the organization ID."
              .IsValueType = True
              .IsRequired = True
              .IsReadOnly.OnUpdate = True
              .KeyPosition = 3
              .MaxLength = 8
              .Capitalization = CapitalizationRuleEnum.UCase
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "ORG"
            End With
            .Add(oOrganizationId)

            ' OrganizationUnitId is key part 4, with the same 8-character, upper-case rules as
            ' OrganizationId.
            Dim oOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo()
            With oOrganizationUnitId
              .Name = "OrganizationUnitId"
              .ColumnName = "ORG_UNIT_ID"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.ValueProperty
              .Caption = "Organization Unit Id"
              .Description = "This value property displays the Org Unit ID."
              .IsValueType = True
              .IsRequired = True
              .IsReadOnly.OnUpdate = True
              .KeyPosition = 4
              .MaxLength = 8
              .Capitalization = CapitalizationRuleEnum.UCase
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "ORG"
            End With
            .Add(oOrganizationUnitId)

            ' The audit columns follow: AddedBy and AddedOn are required, while ChangedBy and
            ' ChangedOn below are optional.
            .Add(New CALNENIX.API.Core.StringValuePropertyInfo() _
             With {.Name = "AddedBy", .ColumnName = "ADDOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.ValueProperty, .Caption = "Added By", .Description = "This value property displays the name of the person who created the record.", .IsValueType = True, .IsRequired = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.UCase, .AccessModifier = AccessModifiers.Public, .TypeRef = "USER_ID"})
            .Add(New CALNENIX.API.Core.DateValuePropertyInfo() _
             With {.Name = "AddedOn", .ColumnName = "ADDDATE", .Type = GetType(DateTime), .PropertyType = PropertyTypeEnum.ValueProperty, .Caption = "Added On", .Description = "This value property displays the date the record was created.", .IsValueType = True, .IsRequired = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "datetime"})
            .Add(New CALNENIX.API.Core.StringValuePropertyInfo() _
             With {.Name = "ChangedBy", .ColumnName = "MODOPER", .Type = GetType(String), .PropertyType = PropertyTypeEnum.ValueProperty, .Caption = "Changed By", .Description = "This value property displays the name of the person who last modified the record.", .IsValueType = True, .MaxLength = 20, .Capitalization = CapitalizationRuleEnum.UCase, .AccessModifier = AccessModifiers.Public, .TypeRef = "USER_ID"})
            .Add(New CALNENIX.API.Core.DateValuePropertyInfo() _
             With {.Name = "ChangedOn", .ColumnName = "MODDATE", .Type = GetType(DateTime), .PropertyType = PropertyTypeEnum.ValueProperty, .Caption = "Changed On", .Description = "This value property displays the date the record was last modified.", .IsValueType = True, .AccessModifier = AccessModifiers.Public, .TypeRef = "datetime"})
            ' ConcurrencyId is a required Long limited to the range -999999999999 to 999999999999.
            .Add(New CALNENIX.API.Core.LongValuePropertyInfo() _
             With {.Name = "ConcurrencyId", .ColumnName = "CONCURRENCY_ID", .Type = GetType(Long), .PropertyType = PropertyTypeEnum.ValueProperty, .Caption = "Concurrency Id", .Description = "This value property displays the concurrency ID.", .IsValueType = True, .IsRequired = True, .MinValue = -999999999999, .MaxValue = 999999999999, .AccessModifier = AccessModifiers.Public, .TypeRef = "CONCURRENCY_ID"})

            ' PersonaCode is key part 1 with a 24-character limit; unlike the other key parts it
            ' sets no capitalization rule.
            Dim oPersonaCode As New CALNENIX.API.Core.StringValuePropertyInfo()
            With oPersonaCode
              .Name = "PersonaCode"
              .ColumnName = "PERSONA_CODE"
              .Type = GetType(String)
              .PropertyType = PropertyTypeEnum.ValueProperty
              .Caption = "Persona Code"
              .Description = "This value property displays the persona code."
              .IsValueType = True
              .IsRequired = True
              .IsReadOnly.OnUpdate = True
              .KeyPosition = 1
              .MaxLength = 24
              .AccessModifier = AccessModifiers.Public
              .TypeRef = "varchar"
            End With
            .Add(oPersonaCode)

            ' IsDefaultPersona maps DEFAULT_FLAG and defaults to False on new objects.
            .Add(New CALNENIX.API.Core.BooleanValuePropertyInfo() With 
              {
                .Name = "IsDefaultPersona", 
                .ColumnName = "DEFAULT_FLAG", 
                .Type = GetType(Boolean), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Is Default Persona?", 
                .Description = "This value property displays whether this will be the default persona.", 
                .IsValueType = True, 
                .DefaultValue = CBool(False), 
                .AccessModifier = AccessModifiers.Public, 
                .TypeRef = "YES_NO"
                })

            ' PersonaInfo is a reference to at most one item of the personas collection, matched
            ' on PersonaCode, OrganizationId and OrganizationUnitId, with each pair flagged
            ' SetValueOnAdd.
            Dim oPersonaInfo As New CALNENIX.API.Core.ListPropertyInfo()
            With oPersonaInfo
              .Name = "PersonaInfo"
              .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona)
              .PropertyType = PropertyTypeEnum.ReferenceProperty
              .Caption = "Persona Information"
              .Description = "This list property displays information about the persona."
              .IsValueType = False
              ' MinOccurs 0 makes the referenced persona optional, and MaxOccurs 1 together with
              ' the OneToOne type caps it at a single match.
              .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonas)
              .Relationship.MinOccurs = 0
              .Relationship.MaxOccurs = 1
              .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("PersonaCode", "PersonaCode", True, ValuePropogationFlags.SetValueOnAdd))
              .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.SetValueOnAdd))
              .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.SetValueOnAdd))
              .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
              .AccessModifier = AccessModifiers.Public
            End With
            .Add(oPersonaInfo)

            ' UserInfo is an optional one-to-one reference into the users collection, matched on
            ' UserId alone.
            Dim oUserInfo As New CALNENIX.API.Core.ListPropertyInfo()
            With oUserInfo
              .Name = "UserInfo"
              .Type = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
              .PropertyType = PropertyTypeEnum.ReferenceProperty
              .Caption = "User Information"
              .Description = "This list property displays information about the selected user."
              .IsValueType = False
              .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUsers)
              .Relationship.MinOccurs = 0
              .Relationship.MaxOccurs = 1
              .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("UserId", "UserId", True, ValuePropogationFlags.SetValueOnAdd))
              .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
              .AccessModifier = AccessModifiers.Public
            End With
            .Add(oUserInfo)

            '' Transient properties
            .Add(New CALNENIX.API.Core.StringValuePropertyInfo() With 
              {
                .Name = "UserName", 
                .Type = GetType(String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "User Name", 
                .Description = "This transient property displays the name of the user.", 
                .IsValueType = True, 
                .AccessModifier = AccessModifiers.Public
                })

            ' PersonaDescription, like UserName above it and IsObjectStateAdded below, has no
            ' ColumnName, so nothing in the schema ties it to a table column.
            .Add(New CALNENIX.API.Core.StringValuePropertyInfo() With 
              {
                .Name = "PersonaDescription", 
                .Type = GetType(String), 
                .PropertyType = PropertyTypeEnum.ValueProperty, 
                .Caption = "Persona Description", 
                .Description = "This transient property displays a description of the selected persona.", 
                .IsValueType = True, 
                .AccessModifier = AccessModifiers.Public
                })

            ''Object state added
            .Add(New CALNENIX.API.Core.BooleanValuePropertyInfo() With
              {
                .Name = "IsObjectStateAdded",
                .Type = GetType(Boolean),
                .PropertyType = PropertyTypeEnum.ValueProperty,
                .Caption = "Object State Added",
                .Description = "This transient property displays whether the object state has been added.",
                .IsValueType = True,
                .AccessModifier = AccessModifiers.Public
                })

          End With

        End With
        ' The finished schema is registered on the collection, holding all the properties added
        ' above.
        Me.Schemas.Add(oSchema)
      End Sub

#End Region

      ''' <summary>
      ''' Returns property descriptors for the item type without needing an instance, so binding
      ''' code can read item properties even when the collection is empty.
      ''' </summary>
      Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim oType As System.Type
        Dim mInfo As System.Reflection.MethodInfo

        ' The item type is found through the same Global.App lookup that InitializeClass uses for
        ' _ItemType.
        oType = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember))
        ' FlattenHierarchy lets the search find a public static PropertyDescriptors method
        ' declared on a base class of the item type, not only on the type itself.
        mInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
        If mInfo Is Nothing Then
          ' When the item type has no such method, the descriptors come from
          ' TypeDescriptor.GetProperties on the type itself.
          Return System.ComponentModel.TypeDescriptor.GetProperties(oType)
        Else
          ' The method is invoked as static with no arguments, and its result must be a
          ' PropertyDescriptorCollection or DirectCast throws.
          Return DirectCast(mInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
      End Function

    End Class

End Namespace
