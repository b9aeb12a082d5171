' Holds CustomerAlias business objects and defines how they map to the CUS_ALIAS table.
' InitializeClass records the list and item interfaces and resolves them to concrete API types
' through App, and InitializeSchema reads the list interface to name the schema it builds. Fill
' narrows the base filter to one three-part key before loading, while Add, AddNew, CreateNew and
' Remove wrap the base collection methods with ICustomerAlias casts. PropertyDescriptors asks the
' mapped item type for its own descriptor list, which ties the collection's binding columns to
' CustomerAlias.PropertyDescriptors when that is the mapped type.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared

Namespace CustomerInfo

  <Serializable(), ListBindable(True), Bindable(True), Description("A collection of CustomerAlias objects.")> _
  Public Class CustomerAliases
    Inherits BusinessObjectCollection
    Implements ICustomerAliases

#Region "Constructors"

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Framework-Maintained Properties"

    Protected Overrides Sub InitializeClass()
      ' Sets a default only when no name was given, so a name passed to the Name and ParentObject
      ' constructor is kept through initialization.
      If Me.Name.Length = 0 Then Me.Name = "CustomerAliases"
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
      Me._ListInterface = GetType(ICustomerAliases)
      ' Concrete types come from App.GetAPITypeForInterface rather than being fixed here, so
      ' whichever type App maps to each interface is the type the collection lists and creates.
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(ICustomerAlias)
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region

#Region "Exposed Methods"

    ''' <returns>Indexed value of CustomerAliases</returns>
    Default Public ReadOnly Property Item(ByVal nIndex As Int32) As ICustomerAlias Implements API.CustomerInfo.ICustomerAliases.Item
      Get
        ' Out-of-range indexes return Nothing instead of throwing: with three items, indexes 0 to
        ' 2 return objects, and both -1 and 3 return Nothing. And evaluates both comparisons,
        ' which does no harm because neither has side effects.
        If nIndex >= 0 And nIndex < Items.Count Then
          Return CType(MyBase.Item(nIndex), ICustomerAlias)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fill CustomerAliases into the collection
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String,
                                          ByVal SubCustomerId As Int32,
                                          ByVal CustomerAliasSeq As Int32)
      ' Reset clears earlier criteria so the conditions of a previous Fill cannot narrow this
      ' load. The integer keys are passed as strings, so a SubCustomerId of 0 and a
      ' CustomerAliasSeq of 5 become "0" and "5".
      Filter.Reset()
      Filter.Add("MasterCustomerId", MasterCustomerId)
      Filter.Add("SubCustomerId", CStr(SubCustomerId))
      Filter.Add("CustomerAliasSeq", CStr(CustomerAliasSeq))
      ' The parameterless Fill overload then loads using the filter just built.
      Fill()
    End Sub

    ''' <summary>
    ''' Add a CustomerAliases object to the collection
    ''' </summary>
    Public Function Add(ByVal Item As ICustomerAlias) As Integer
      MyBase.Add(CType(Item, IBusinessObject))
      ' The index is computed as Count - 1 after the base Add, which points at the new item only
      ' when the base Add appends it at the end.
      Return Count - 1
    End Function

    ''' <summary>
    ''' Create and add a new CustomerAliases object to the collection
    ''' </summary>
    Public Function AddNew() As ICustomerAlias
      Return CType(MyBase.AddNew(), ICustomerAlias)
    End Function

    ''' <summary>
    ''' Create a new CustomerAliases object
    ''' </summary>
    Public Function CreateNew() As ICustomerAlias
      Dim o As IBusinessObject
      o = BaseCreateNew()
      ' Flags the object as new. Unlike AddNew, this method does not call Add itself, so this code
      ' returns the object without placing it in this collection.
      o.IsNewObjectFlag = True
      Return CType(o, ICustomerAlias)
    End Function

    ''' <summary>
    ''' Remove CustomerAliases from collection
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As ICustomerAlias)
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region "Schema"

    Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
      Dim t As Type = App.GetAPITypeForInterface(GetType(ICustomerAlias))
      ' FlattenHierarchy lets the lookup find a public shared PropertyDescriptors inherited from a
      ' base class as well as one declared on the type itself. CustomerAlias declares its own with
      ' Shadows.
      Dim mi As System.Reflection.MethodInfo = CType(t.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy), System.Reflection.MethodInfo)
      ' Without such a method, the default TypeDescriptor properties of the type are returned, not
      ' filtered to Bindable and not put into the fixed order. Invoke passes Nothing for both
      ' target and arguments because the method is shared and takes no parameters.
      If mi Is Nothing Then Return TypeDescriptor.GetProperties(t) Else Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

    Protected Overrides Sub InitializeSchema()
      Dim Schema As ISchema
      Dim ci As CodePropertyInfo
      Dim sp As StringValuePropertyInfo
      Dim CodeUserId As StringValuePropertyInfo
      Dim DateDate As DateValuePropertyInfo
      Dim CodeModifiedUserId As StringValuePropertyInfo
      Dim DateModifiedDate As DateValuePropertyInfo
      Dim lp As LongValuePropertyInfo
      Dim ip As IntegerValuePropertyInfo
      Dim listp As ListPropertyInfo

      Schema = New Schema
      ' Reads _ListInterface, so this method depends on InitializeClass having set that field
      ' before it runs.
      Schema.Name = Me._ListInterface.FullName
      Schema.ItemCaption = "Customer Alias"
      Schema.TableName = "CUS_ALIAS"
      Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      ' Primary Key Columns
      sp = New StringValuePropertyInfo
      ' KeyPosition 1 to 3 across MasterCustomerId, SubCustomerId and CustomerAliasSeq forms the
      ' composite key that Fill filters on.
      With sp
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Customer ID"
        .Description = "This value property displays the customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 1
        ' MaxLength comes from the runtime parameter CustomerIDLength, converted to Integer, so
        ' the key width follows configuration rather than a constant. Upper-case capitalization
        ' and left padding with '0' are declared alongside it.
        .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength)
        .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.Left
        .PaddingCharacter = CChar("0")
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "CUSTOMER_ID"
      End With
      Schema.Add(sp)

      ' Each property gets a fresh instance before Schema.Add, so reusing the ip and sp variables
      ' does not make later settings overwrite earlier entries.
      ip = New IntegerValuePropertyInfo
      With ip
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Sub ID"
        .Description = "This value property displays the sub customer ID."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 2
        .MinValue = 0
        .MaxValue = 999
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(ip)

      ip = New IntegerValuePropertyInfo
      With ip
        .Name = "CustomerAliasSeq"
        .ColumnName = "CUS_ALIAS_SEQ"
        .Type = GetType(System.Int32)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Alias Sequence"
        .Description = "This value property displays the alias sequence."
        .IsValueType = True
        .IsRequired = True
        .KeyPosition = 3
        ' Unlike the 0 to 999 range of SubCustomerId, the alias sequence allows negative values
        ' down to -999 and defaults to 0.
        .DefaultValue = 0
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "SUB_SEQUENCE"
      End With
      Schema.Add(ip)

      ' Attribute Columns
      sp = New StringValuePropertyInfo
      With sp
        .Name = "SearchName"
        .ColumnName = "SEARCH_NAME"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Search Name"
        .Description = "This value property displays the search name."
        .IsValueType = True
        ' SearchName is required and capped at 80 characters, and it is one of the two properties,
        ' with AliasCode, offered for advanced search.
        .IsRequired = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "FULL_NAME"
        .IsAvailableforAdvancedSearch = True
      End With
      Schema.Add(sp)

      CodeUserId = New StringValuePropertyInfo
      With CodeUserId
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required while AddedOn, ChangedBy and ChangedOn are not, and none of these
        ' four has a setter on CustomerAlias.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(CodeUserId)

      DateDate = New DateValuePropertyInfo
      With DateDate
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "datetime"
      End With
      Schema.Add(DateDate)

      CodeModifiedUserId = New StringValuePropertyInfo
      With CodeModifiedUserId
        .Name = "ChangedBy"
        .ColumnName = "MODOPER"
        .Type = GetType(System.String)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Modified by"
        .Description = "This value property displays the name of the person who last modified the record."
        .IsValueType = True
        .MaxLength = 20
        .Capitalization = Enumerations.CapitalizationRuleEnum.Upper
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "USER_ID"
      End With
      Schema.Add(CodeModifiedUserId)

      DateModifiedDate = New DateValuePropertyInfo
      With DateModifiedDate
        .Name = "ChangedOn"
        .ColumnName = "MODDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Modified on"
        .Description = "This value property displays the date the record was last modified."
        .IsValueType = True
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "datetime"
      End With
      Schema.Add(DateModifiedDate)

      lp = New LongValuePropertyInfo
      With lp
        .Name = "ConcurrencyId"
        .ColumnName = "CONCURRENCY_ID"
        .Type = GetType(System.Int64)
        .PropertyType = PropertyTypeEnum.Attribute
        .Caption = "Concurrency ID"
        .Description = "This value property displays the concurrency ID."
        .IsValueType = True
        .DefaultValue = 0
        .MinValue = 0
        ' The upper bound of twelve nines is beyond the Int32 range, which is why this property
        ' uses LongValuePropertyInfo and an Int64 type.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers._Public
        .TypeRef = "CONCURRENCY_ID"
      End With
      Schema.Add(lp)
      ' AliasCode is added after the audit columns here, but CustomerAlias.PropertyDescriptors
      ' sorts it ahead of them, so schema order and binding order are set independently.
      ci = New CodePropertyInfo()
      With ci
        .Name = "AliasCode"
        .ColumnName = "ALIAS_CODE"
        .IsValueType = True
        .PropertyType = PropertyTypeEnum.CodeReference
        .Type = GetType(CALNENIX.API.Core.AppCode)
        .Caption = "Alias"
        .Description = "This code property displays the Alias code."
        .IsAvailableforAdvancedSearch = True
        .AccessModifier = AccessModifiers._Public
        ' The Subsystem and Type parameters, CUS and ALIAS, identify which set of codes this
        ' property refers to.
        .Parameters.Add(New CodeParameter("Subsystem", "CUS", False))
        .Parameters.Add(New CodeParameter("Type", "ALIAS", False))
      End With
      Schema.Add(ci)

      listp = New ListPropertyInfo
      With listp
        .Name = "Customer"
        .Type = GetType(ICustomer)
        .PropertyType = PropertyTypeEnum.Parent
        .Caption = "Customer"
        .Description = "This list property displays the Customer's information."
        .IsValueType = False
        .Relationship.TargetCollectionInterface = GetType(ICustomers)
        .Relationship.MinOccurs = 0
        .Relationship.MaxOccurs = 1
        ' The parent Customer is looked up by matching both MasterCustomerId and SubCustomerId to
        ' the properties of the same names in ICustomers. MinOccurs 0 with MaxOccurs 1 allows
        ' either no match or a single match.
        .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True))
        .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True))
        .Relationship.RelationshipType = RelationshipTypeEnum.Lookup
        .AccessModifier = AccessModifiers._Public
      End With
      Schema.Add(listp)

      ' This is the only schema the method registers for the collection.
      Me.Schemas.Add(Schema)
    End Sub

#End Region

  End Class

End Namespace
