' Holds and loads a list of persona security records and defines the schema that maps each
' property to a column of table PSM_PERSONA_BASE, along with its length, requirement, case and
' range rules. InitializeClass resolves the list and item types through App.GetAPITypeForInterface
' and sets _ListInterface, which InitializeSchema then uses for the schema name. Fill(PersonaCode)
' replaces the filter with a single criterion and lets the base Fill load the matching rows. The
' Add, AddNew, CreateNew and Remove members are typed wrappers over the base collection.
' PropertyDescriptors passes the request on by reflection to the item type.
Imports CALNENIX.API.Core
Imports CALNENIX.API.PersonaSecurityInfo

Namespace PersonaSecurityInfo
<Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Persona Security Persona Base objects"), System.ComponentModel.ListBindable(True)>
Public Class PersonaSecurityPersonaBases
  Inherits BusinessObjectCollection
  Implements IPersonaSecurityPersonaBases

#Region "Constructors"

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


#End Region
  
#Region "Interface Maps"

   Protected Overrides Sub InitializeClass()
    ' A name already given, for example through the (Name, ParentObject) constructor, is kept, and
    ' the default is used only when the name is empty.
    If Name.Length = 0 Then
      Name = "PersonaSecurityPersonaBases"
    End If
    CALNENIXNamespace = Enumerations.NamespaceEnum.PersonaSecurityInfo

    ' InitializeSchema reads _ListInterface.FullName, so this field must be set before the schema
    ' is built.
    _ListInterface = GetType(IPersonaSecurityPersonaBases)
    ' The concrete types come from App's interface-to-type lookup, so the registered type may be a
    ' different class from this one.
    _ListType = App.GetAPITypeForInterface(_ListInterface)

    _ItemInterface = GetType(IPersonaSecurityPersonaBase)
    _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    
  End Sub

  
Public Default ReadOnly Property Item(nIndex As Integer) As IPersonaSecurityPersonaBase Implements IPersonaSecurityPersonaBases.Item
    Get
      ' Out-of-range indexes return Nothing instead of throwing: with 3 items, indexes 0 to 2
      ' return items, while -1 or 3 return Nothing.
      If nIndex >= 0 And nIndex < Items.Count Then
        Return CType(MyBase.Item(nIndex), IPersonaSecurityPersonaBase)
      End If

      Return Nothing
    End Get
End Property
  
  
#End Region

#Region "Fill"
'''<Summary>
' Finds and Loads a collection of Persona Security Persona Base objects based on given filter criteria.
' This Collection may be empty if no objects match the filter criteria.
'</Summary>
Public Overridable Overloads Sub Fill(PersonaCode As String)
  ' Reset clears earlier criteria, so calling Fill twice with different codes does not combine the
  ' two filters.
  Filter.Reset()
  
  ' The criterion uses the property name PersonaCode and not the column PERSONA_CODE, which is the
  ' key in the schema.
  Filter.Add("PersonaCode", PersonaCode)
  
  Fill()
End Sub

#End Region

#Region "Add/Remove/Create New"

public Overloads Function Add(Item as IPersonaSecurityPersonaBase) as Integer Implements IPersonaSecurityPersonaBases.Add

  MyBase.Add(Item)

  ' Returns the index of the last item after the add. For example, a list that held 2 items
  ' returns 2.
  Return Count - 1
End Function

Public Overloads Function AddNew() As IPersonaSecurityPersonaBase Implements IPersonaSecurityPersonaBases.AddNew
  ' The base result is returned as IPersonaSecurityPersonaBase through an implicit conversion.
  Return MyBase.AddNew()
End Function

Public Overloads Function CreateNew() As IPersonaSecurityPersonaBase Implements IPersonaSecurityPersonaBases.CreateNew
  Dim Item As IBusinessObject = MyBase.BaseCreateNew
  ' Unlike AddNew, this path marks the item as new itself by setting IsNewObjectFlag to True
  ' before returning it.
  Item.IsNewObjectFlag = True
  Return Item
End Function

public Overloads Sub Remove(Item as IPersonaSecurityPersonaBase) Implements IPersonaSecurityPersonaBases.Remove
  MyBase.Remove(Item)
End Sub


#End Region

#Region "Schema"

  ''' <summary>
  ''' Schema for Persona Security Persona Base
  ''' </summary>
  Protected Overrides Sub InitializeSchema()

    ' Create the Schema Object
    Dim Schema As ISchema
    Schema = New Schema
    Schema.Name = _ListInterface.FullName
    Schema.ItemCaption = "Persona Security Persona Base"
    ' Every ColumnName below refers to this table, and DatabaseObjectType marks it as a table and
    ' not some other kind of database object.
    Schema.TableName = "PSM_PERSONA_BASE"
    Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      Dim PersonaDescriptionProperty As StringValuePropertyInfo = New StringValuePropertyInfo
      With PersonaDescriptionProperty
        .Name = "PersonaDescription"
        .ColumnName = "PERSONA_DESCR"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Persona Description"
        .Description = "Persona Description"
    
        .IsValueType = True
    
        ' PersonaDescription is required and is limited to 50 characters by MaxLength.
        .IsRequired = True

        .MaxLength = 50

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "MEDIUM_DESCRIPTION"

      End With
      Schema.Add(PersonaDescriptionProperty)
      Dim ActiveFlagProperty As BooleanValuePropertyInfo = New BooleanValuePropertyInfo
      With ActiveFlagProperty
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Active Flag"
        .Description = "Active Flag"
    
        .IsValueType = True
    
        ' ActiveFlag is not required, but it defaults to True.
        .DefaultValue = True

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "YES_NO"

      End With
      Schema.Add(ActiveFlagProperty)
      Dim AddedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo
      With AddedByProperty
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Added By"
        .Description = "Added By"
    
        .IsValueType = True
    
        .IsRequired = True

        .MaxLength = 20

        ' AddedBy is required, is capped at 20 characters, and has the AllUpper capitalization
        ' rule.
        .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "USER_ID"

      End With
      Schema.Add(AddedByProperty)
      Dim AddedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      With AddedOnProperty
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Added On"
        .Description = "Added On"
    
        .IsValueType = True
    
        .IsRequired = True

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "datetime"

      End With
      Schema.Add(AddedOnProperty)
      Dim ChangedByProperty As StringValuePropertyInfo = New StringValuePropertyInfo
      With ChangedByProperty
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Changed By"
        .Description = "Changed By"
    
        .IsValueType = True
    
        ' ChangedBy and ChangedOn are not marked required, unlike their Added counterparts, so
        ' both may be empty.
        .MaxLength = 20

        .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "USER_ID"

      End With
      Schema.Add(ChangedByProperty)
      Dim ChangedOnProperty As DateValuePropertyInfo = New DateValuePropertyInfo
      With ChangedOnProperty
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(Date)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Changed On"
        .Description = "Changed On"
    
        .IsValueType = True

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "datetime"

      End With
      Schema.Add(ChangedOnProperty)
      Dim ConcurrencyIdProperty As LongValuePropertyInfo = New LongValuePropertyInfo
      With ConcurrencyIdProperty
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(Long)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Concurrency Id"
        .Description = "Concurrency Id"
    
        .IsValueType = True
    
        .IsRequired = True

        ' The long literals bound ConcurrencyId to twelve digits on either side of zero.
        .MinValue = -999999999999L
        .MaxValue = 999999999999L

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "CONCURRENCY_ID"

      End With
      Schema.Add(ConcurrencyIdProperty)
      Dim PersonaCodeProperty As StringValuePropertyInfo = New StringValuePropertyInfo
      With PersonaCodeProperty
        .Name = "PersonaCode"
        .ColumnName = "PERSONA_CODE"
        .Type = GetType(String)
        .PropertyType = Enumerations.PropertyTypeEnum.AllColumns

        .Caption = "Persona Code"
        .Description = "This value property displays the persona code."
    
        .IsValueType = True
    
        .IsRequired = True
    
        ' The code may be set when a record is inserted but is read-only on update, and
        ' KeyPosition 1 makes it the identifying key.
        .IsReadOnly.OnUpdate = True
    
        .KeyPosition = 1

        ' Codes are limited to 24 characters and have the AllUpper capitalization rule.
        .MaxLength = 24

        .Capitalization = Enumerations.CapitalizationRuleEnum.AllUpper

        .AccessModifier = Enumerations.AccessModifiers.Public

        .TypeRef = "varchar"

      End With
      Schema.Add(PersonaCodeProperty)

    ' Add the schema to the Schemas
    Schemas.Add(Schema)

  End Sub

#End Region
  
#Region "Property Descriptors"

     Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
    Dim mi As System.Reflection.MethodInfo
    Dim type As Type = App.GetAPITypeForInterface(GetType(IPersonaSecurityPersonaBase))
    ' FlattenHierarchy lets the lookup find a public static PropertyDescriptors declared on the
    ' item type or on one of its base classes.
    mi = type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
    If mi Is Nothing Then
      ' When no such method exists, the result falls back to all properties from TypeDescriptor,
      ' with no Bindable filter and no fixed order.
      Return ComponentModel.TypeDescriptor.GetProperties(type)
    End If
    ' The target is Nothing because the method is static, and the argument list is Nothing because
    ' it takes no parameters.
    Return CType(mi.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
  End Function
#End Region
  
End Class

End Namespace
