' Defines the persona-membership business objects: an editable member record, a read-only view
' record, and a collection that loads view records. Most properties read and write through the
' inherited Getter and Setter, keyed by property name. UserName, PersonaDescription and
' IsObjectStateAdded on the member instead return fields that code in the same assembly fills in.
' The view list's InitializeClass turns its interfaces into concrete types, and InitializeSchema
' then maps property names onto columns of a database view. Callers fill the list through the
' four-argument Fill, and the list's PropertyDescriptors finds the item type's descriptor method
' by reflection for data binding.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace PersonaSecurityInfo


  ''' <summary>
  ''' Editable member record linking a user to a persona within an organization and organization
  ''' unit; it exposes audit and concurrency values as read-only.
  ''' </summary>
  <Serializable(), Description("Persona Security Persona Member")>
  Public Class PersonaSecurityPersonaMember
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember

#Region " Private module level variables "
    ''' <summary>
    ''' Friend with no public setter, so only code in this assembly can change it; it starts as an
    ''' empty string, so UserName returns "" until that happens.
    ''' </summary>
    Friend _UserName As String = String.Empty
    ''' <summary>
    ''' Kept apart from the Getter/Setter store like _UserName, and also starts as an empty string
    ''' rather than Nothing.
    ''' </summary>
    Friend _PersonaDescription As String = String.Empty
    ''' <summary>
    ''' Defaults to False, and only code in this assembly can set it to True.
    ''' </summary>
    Friend _IsObjectStateAdded As Boolean
#End Region

#Region " Construction "

    ''' <summary>
    ''' Builds an object with no container and no row; the owning collection assigns the container
    ''' later.
    ''' </summary>
    Public Sub New()

      ' The associated collection of Persona Security Persona Member business objects will set the container value.

    End Sub

    ''' <summary>
    ''' Passes Nothing as the row, so the base starts the object without existing data.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)

      ' The associated collection of Persona Security Persona Member business objects will set the container value.
      ' No copy constructor exists for this object.

      MyBase.New(Container, Nothing)

    End Sub

    ''' <summary>
    ''' Used when a collection wraps an existing DataRow, for example one returned by a fill.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

      ' The associated collection of Persona Security Persona Member business objects is responsible for passing new or existing data.

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Builds the object from a schema description instead of a container, for use without a
    ''' collection.
    ''' </summary>
    Public Sub New(Schema As ISchema)

      MyBase.New(Schema)

    End Sub

#End Region

#Region " Serialization / Deserialization "

    ''' <summary>
    ''' Hands the serialized state to the base class so that a deserialized member regains its
    ''' stored values.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Parent/Children "

    ''' <summary>
    ''' Tells the base class which collection type owns members of this class.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(PersonaSecurityPersonaMembers)
      End Get
    End Property

#End Region

#Region " Custom Properties "

#Region " Abstract properties "

#Region " Fields "

    Public Overridable Property UserId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.UserId
      Get
        ' CType turns the stored Object into a String; if Getter returns Nothing, the result is
        ' Nothing.
        Return CType(Getter("UserId"), String)
      End Get
      Set(Value As String)
        ' The value is stored under the key "UserId", which must match the name the getter reads
        ' back.
        Setter("UserId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationId", Value)
      End Set
    End Property

    Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
      Set(Value As String)
        Setter("OrganizationUnitId", Value)
      End Set
    End Property

    ''' <summary>
    ''' Audit values have no setter here, so callers can read them but can't change them through
    ''' this class.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.AddedBy
      Get
        Return CType(Getter("AddedBy"), String)
      End Get
    End Property

    ''' <summary>
    ''' If Getter returns Nothing, the VB conversion gives DateTime's default value and does not
    ''' throw.
    ''' </summary>
    Public Overridable ReadOnly Property AddedOn As DateTime Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.AddedOn
      Get
        Return CType(Getter("AddedOn"), DateTime)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.ChangedBy
      Get
        Return CType(Getter("ChangedBy"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As DateTime Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.ChangedOn
      Get
        Return CType(Getter("ChangedOn"), DateTime)
      End Get
    End Property

    ''' <summary>
    ''' The conversion to Long gives 0 when Getter returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.ConcurrencyId
      Get
        Return CType(Getter("ConcurrencyId"), Long)
      End Get
    End Property

    Public Overridable Property PersonaCode As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.PersonaCode
      Get
        Return CType(Getter("PersonaCode"), String)
      End Get
      Set(Value As String)
        Setter("PersonaCode", Value)
      End Set
    End Property

    ''' <summary>
    ''' Unlike the properties above, this value comes from a field and not from the Getter store.
    ''' </summary>
    Public Overridable ReadOnly Property UserName As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.UserName
      Get
        Return _UserName
      End Get
    End Property

    Public Overridable ReadOnly Property PersonaDescription As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.PersonaDescription
      Get
        Return _PersonaDescription
      End Get
    End Property

    ''' <summary>
    ''' Getter returns the linked persona object, cast to its interface; the value is read-only
    ''' here.
    ''' </summary>
    Public Overridable ReadOnly Property PersonaInfo As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.PersonaInfo
      Get
        Return CType(Getter("PersonaInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersona)
      End Get
    End Property

    Public Overridable ReadOnly Property UserInfo As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.UserInfo
      Get
        Return CType(Getter("UserInfo"), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityUser)
      End Get
    End Property

    ''' <summary>
    ''' Reports the Friend flag and not any state kept by the base class.
    ''' </summary>
    Public Overridable ReadOnly Property IsObjectStateAdded As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.IsObjectStateAdded
      Get
        Return _IsObjectStateAdded
      End Get
    End Property

    Public Overridable Property IsDefaultPersona As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember.IsDefaultPersona
      Get
        ' The conversion gives False when Getter returns Nothing.
        Return CType(Getter("IsDefaultPersona"), Boolean)
      End Get
      Set(Value As Boolean)
        Setter("IsDefaultPersona", Value)
      End Set
    End Property

#End Region

#End Region

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Returns the bindable properties of the concrete type behind the member interface, ordered
    ''' for binding.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim Properties As PropertyDescriptorCollection
      ' Dim sNames(9) gives ten elements, indexes 0 through 9, one for each name listed below.
      Dim sNames(9) As String
      Dim Attributes(0) As Attribute
      sNames(0) = "UserId"
      sNames(1) = "OrganizationId"
      sNames(2) = "OrganizationUnitId"
      sNames(3) = "AddedBy"
      sNames(4) = "AddedOn"
      sNames(5) = "ChangedBy"
      sNames(6) = "ChangedOn"
      sNames(7) = "ConcurrencyId"
      sNames(8) = "PersonaCode"
      sNames(9) = "IsDefaultPersona"

      ' The single-element filter keeps only properties marked Bindable(True).
      Attributes(0) = New BindableAttribute(True)
      ' The concrete type is looked up from the interface instead of using this class directly.
      Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMember)), Attributes)
      ' PropertyDescriptorCollection.Sort puts the ten listed names first in this order and the
      ' rest after them alphabetically. UserName, PersonaDescription, PersonaInfo, UserInfo and
      ' IsObjectStateAdded, if returned, therefore come after IsDefaultPersona.
      Return Properties.Sort(sNames)
    End Function

#End Region

  End Class


  ''' <summary>
  ''' Bindable collection of persona-member view records, loaded by organization, organization unit,
  ''' persona and user.
  ''' </summary>
  <Serializable(), Description("A collection of Persona Security Persona Member View objects"), ListBindable(True), Bindable(True)>
  Public Class PersonaSecurityPersonaMemberViewList
    Inherits BusinessObjectCollection
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList


#Region " Public Constructors "

    ''' <summary>
    ''' Parameterless form that the existing comment says to avoid for collections held in the
    ''' persistent memory cache.
    ''' </summary>
    Public Sub New()

      ' This constructor should never be used for collections that are stored in the persistent memory cache.
      MyBase.New()

    End Sub

    ''' <summary>
    ''' Passes the organization and unit to the base for cached fetching.
    ''' </summary>
    Public Sub New(OrgId As String, OrgUnitId As String)

      ' Use this constructor to fetch business objects and place them in the memory cache.

      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' Passes a name on to the base; InitializeClass keeps that name and does not replace it with
    ''' the default.
    ''' </summary>
    Public Sub New(Name As String, ParentObject As IBusinessObject)

      MyBase.New(Name, ParentObject)

    End Sub

    Public Sub New(info As SerializationInfo, context As StreamingContext)

      MyBase.New(info, context)

    End Sub

#End Region

#Region " Collection Constructor "

    ''' <summary>
    ''' Sets the interface and concrete types that InitializeSchema and the item accessors depend
    ''' on.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' Supplies the default name only when none is set. For example, a list built with the name
      ' "Members" keeps it, while one from New() gets "PersonaSecurityPersonaMemberViewList".
      If Name.Length = 0 Then Name = "PersonaSecurityPersonaMemberViewList"
      CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.PersonaSecurityInfo
      _ListInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList)
      ' The list type is resolved from its interface, so it can be a different class from this
      ' one.
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView)
      ' _ItemType is resolved the same way and is the type that PropertyDescriptors below also
      ' looks up.
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Public Item Accessors "

    ''' <summary>
    ''' Gives typed access to an item by index. For an index outside the list it returns Nothing
    ''' rather than throwing.
    ''' </summary>
    Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList.Item
      Get
        ' With And, both comparisons run every time. With Count 3, indexes 0 to 2 return items,
        ' while 3 and -1 return Nothing.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView)
        Else
          Return Nothing
        End If
      End Get
    End Property

#End Region

#Region "Fill by Criteria"

    ''' <summary>
    ''' Callers pass organization, unit, persona code and user, in that order, and the filter
    ''' entries are added in a different order. Each criterion is paired by name, so the order in
    ''' which they are added doesn't change which column each value goes to.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal PersonaCode As String, ByVal UserId As String) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList.Fill
      ' Reset comes before the Add calls so that only these four criteria are set when Fill()
      ' runs.
      Filter.Reset()
      Filter.Add("UserId", UserId)
      Filter.Add("OrganizationId", OrganizationId)
      Filter.Add("OrganizationUnitId", OrganizationUnitId)
      Filter.Add("PersonaCode", PersonaCode)
      ' Calls the parameterless Fill from the base class, which runs with the criteria just set.
      Fill()
    End Sub

#End Region

#Region "Item Methods"

    ''' <summary>
    ''' Returns Count - 1 after the base Add. For example, adding to a list of 2 items returns 2,
    ''' which is the new item's index when the base appends it at the end.
    ''' </summary>
    Public Function Add(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView) As Integer Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList.Add
      MyBase.Add(DirectCast(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows the base AddNew only to return the created item as the view interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList.AddNew
      Return DirectCast(MyBase.AddNew, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView)
    End Function

    Public Shadows Function CreateNew() As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList.CreateNew
      Dim newItem As IBusinessObject = MyBase.BaseCreateNew
      ' Sets IsNewObjectFlag on the created item before returning it. AddNew above does not set
      ' this flag here.
      newItem.IsNewObjectFlag = True
      Return DirectCast(newItem, CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView)
    End Function

    ''' <summary>
    ''' Passes the item to the base Remove as an IBusinessObject.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView) Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Collection Schema "

    ''' <summary>
    ''' Describes how each view property maps to a column. It reads _ListInterface, so
    ''' InitializeClass must have set it before this runs, or FullName fails on Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema
      Schema = New CALNENIX.API.Core.Schema()
      Schema.Name = _ListInterface.FullName
      Schema.ItemCaption = "Persona Security Persona Member View"
      ' Records come from the PSM_PERSONA_MEMBER_VW view, and DatabaseObjectType marks the source
      ' as a view and not a table.
      Schema.TableName = "PSM_PERSONA_MEMBER_VW"
      Schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.View

      Dim UserIdInfo As New StringValuePropertyInfo
      With UserIdInfo
        .Name = "UserId"
        .ColumnName = "user_id"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "User Id"
        .Description = "This value property displays the user ID."
        .IsValueType = True
        .IsRequired = True
        ' KeyPosition sets the order within the composite key: organization 1, unit 2, persona
        ' code 3, user 4.
        .KeyPosition = 4
        .MaxLength = 20
        ' User IDs are marked for upper-case capitalization, and the two organization columns
        ' carry the same rule.
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(UserIdInfo)


      Dim OrganizationIdInfo As New StringValuePropertyInfo
      With OrganizationIdInfo
        .Name = "OrganizationId"
        .ColumnName = "org_id"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Organization Id"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationIdInfo)


      Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
      With OrganizationUnitIdInfo
        .Name = "OrganizationUnitId"
        .ColumnName = "org_unit_id"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Organization Unit Id"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MaxLength = 8
        .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Upper
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "ORG"
      End With
      Schema.Add(OrganizationUnitIdInfo)


      ' Required but given no KeyPosition, so the description is not part of the key.
      Dim PersonaDescriptionInfo As New StringValuePropertyInfo
      With PersonaDescriptionInfo
        .Name = "PersonaDescription"
        .ColumnName = "persona_descr"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Persona Description"
        .Description = "This value property displays a description of the persona."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 50
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "MEDIUM_DESCRIPTION"
      End With
      Schema.Add(PersonaDescriptionInfo)


      Dim SelectionInfo As New StringValuePropertyInfo
      With SelectionInfo
        .Name = "Selection"
        .ColumnName = "selection"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Selection"
        .Description = "This value property displays the selection."
        .IsValueType = True
        ' Selection allows up to 8000 characters, much longer than the 8-to-50 limits on the other
        ' string columns.
        .MaxLength = 8000
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(SelectionInfo)


      Dim PersonaCodeInfo As New StringValuePropertyInfo
      With PersonaCodeInfo
        .Name = "PersonaCode"
        .ColumnName = "PERSONA_CODE"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Persona Code"
        .Description = "This value property displays the persona code."
        .IsValueType = True
        .KeyPosition = 3
        ' This is the only property in the schema given a default value; it is stored as the
        ' string "24".
        .DefaultValue = "24"
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(PersonaCodeInfo)


      ' DefaultFlag is declared as a String column, while ActiveFlag below uses a Boolean property
      ' info.
      Dim DefaultFlagInfo As New StringValuePropertyInfo
      With DefaultFlagInfo
        .Name = "DefaultFlag"
        .ColumnName = "DEFAULT_FLAG"
        .Type = GetType(String)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Default Flag"
        .Description = "This value property displays whether the selected record will be the default."
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "varchar"
      End With
      Schema.Add(DefaultFlagInfo)


      ' BooleanValuePropertyInfo with TypeRef YES_NO, so the view exposes ActiveFlag as a Boolean.
      Dim ActiveFlagInfo As New BooleanValuePropertyInfo
      With ActiveFlagInfo
        .Name = "ActiveFlag"
        .ColumnName = "ACTIVE_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.DbProperty
        .Caption = "Active Flag"
        .Description = ""
        .IsValueType = True
        .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
        .TypeRef = "YES_NO"
      End With
      Schema.Add(ActiveFlagInfo)

      ' The schema is registered only after all eight property infos have been added to it.
      Schemas.Add(Schema)
    End Sub

#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Gets the item type's property descriptors so that binding to the list shows the item's
    ''' columns.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim oType As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView))
      ' Looks for a public shared PropertyDescriptors method on the resolved item type, including
      ' inherited ones because of FlattenHierarchy.
      Dim Method As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.FlattenHierarchy)

      ' If no such method exists, it falls back to the standard TypeDescriptor properties of the
      ' type.
      If Method Is Nothing Then
        Return ComponentModel.TypeDescriptor.GetProperties(oType)
      Else
        ' The method is shared and takes no parameters, so both the target and the argument list
        ' are Nothing.
        Return CType(Method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If

    End Function
#End Region

  End Class


  ''' <summary>
  ''' Read-only record for one row of the persona-member view, owned by
  ''' PersonaSecurityPersonaMemberViewList.
  ''' </summary>
  <Serializable(), Description("Persona Security Persona Member View")>
  Public Class PersonaSecurityPersonaMemberView
    Inherits BusinessObject
    Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView


#Region " Construction "

    Public Sub New()

      ' The associated collection of Persona Security Persona Member View business objects will set the container value.

    End Sub

    ''' <summary>
    ''' As with the member class, a Nothing row means the object starts without existing data.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)

      ' The associated collection of Persona Security Persona Member View business objects will set the container value.
      ' No copy constructor exists for this object.

      MyBase.New(Container, Nothing)

    End Sub

    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)

      ' The associated collection of Persona Security Persona Member View business objects is responsible for passing new or existing data.

      MyBase.New(Container, Row)

    End Sub

    ''' <summary>
    ''' Builds the view record from a schema description instead of a container.
    ''' </summary>
    Public Sub New(Schema As ISchema)

      MyBase.New(Schema)

    End Sub

#End Region

#Region " Serialization / Deserialization "

    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region " Parent/Children "

    ''' <summary>
    ''' Links this record type to its list class, whose schema defines these columns.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As Type
      Get
        Return GetType(PersonaSecurityPersonaMemberViewList)
      End Get
    End Property

#End Region

#Region " Custom Properties "

#Region " Abstract properties "

#Region " Fields "

    ''' <summary>
    ''' Every view property is read-only, so values only come in through rows loaded by the list.
    ''' </summary>
    Public Overridable ReadOnly Property UserId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.UserId
      Get
        Return CType(Getter("UserId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.OrganizationId
      Get
        Return CType(Getter("OrganizationId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property OrganizationUnitId As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.OrganizationUnitId
      Get
        Return CType(Getter("OrganizationUnitId"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PersonaDescription As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.PersonaDescription
      Get
        Return CType(Getter("PersonaDescription"), String)
      End Get
    End Property

    ''' <summary>
    ''' Returns the Selection string of up to 8000 characters described in the list schema.
    ''' </summary>
    Public Overridable ReadOnly Property Selection As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.Selection
      Get
        Return CType(Getter("Selection"), String)
      End Get
    End Property

    Public Overridable ReadOnly Property PersonaCode As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.PersonaCode
      Get
        Return CType(Getter("PersonaCode"), String)
      End Get
    End Property

    ''' <summary>
    ''' Returned as a String, just as the schema declares it, and not converted to Boolean.
    ''' </summary>
    Public Overridable ReadOnly Property DefaultFlag As String Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.DefaultFlag
      Get
        Return CType(Getter("DefaultFlag"), String)
      End Get
    End Property

    ''' <summary>
    ''' The conversion gives False when Getter returns Nothing.
    ''' </summary>
    Public Overridable ReadOnly Property ActiveFlag As Boolean Implements CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView.ActiveFlag
      Get
        Return CType(Getter("ActiveFlag"), Boolean)
      End Get
    End Property

#End Region

#End Region


#End Region

#Region " Property Descriptors "

    ''' <summary>
    ''' Gives the view's property order for binding and is the method that the list's reflection
    ''' lookup can find.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim Properties As PropertyDescriptorCollection
      ' Eight elements, indexes 0 to 7, in the same order as the columns in the list schema.
      Dim sNames(7) As String
      Dim Attributes(0) As Attribute
      sNames(0) = "UserId"
      sNames(1) = "OrganizationId"
      sNames(2) = "OrganizationUnitId"
      sNames(3) = "PersonaDescription"
      sNames(4) = "Selection"
      sNames(5) = "PersonaCode"
      sNames(6) = "DefaultFlag"
      sNames(7) = "ActiveFlag"

      Attributes(0) = New BindableAttribute(True)
      Properties = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.PersonaSecurityInfo.IPersonaSecurityPersonaMemberView)), Attributes)
      ' Places the eight listed names first; any other bindable properties follow in alphabetical
      ' order.
      Return Properties.Sort(sNames)
    End Function

#End Region

  End Class


End Namespace
