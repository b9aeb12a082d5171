' Provides a typed, bindable collection of web customer view items on top of
' BusinessObjectCollection, with typed wrappers that cast base results to IWebCustomerView.
' InitializeClass fixes the list name, namespace and the list and item interfaces, and resolves
' each interface to a runtime type through [Global].App.GetAPITypeForInterface. InitializeSchema
' builds a single schema that maps item properties to columns of WEB_CUSTOMER_VW, keyed on
' MasterCustomerId and SubCustomerId, and declares two child collections joined on those same
' keys. Fill(MasterCustomerId, SubCustomerId) loads by resetting the shared Filter, adding both
' key values, then calling the base Fill. PropertyDescriptors supplies binding metadata taken from
' the resolved item type.
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace WebInfo


''' <summary>
''' Serializable is paired with the SerializationInfo constructor below, and the binding attributes
''' let the collection be used as a list data source.
''' </summary>
<Serializable()>
<Description("A collection of Web Customer View objects")>
<ListBindable(True)>
<Bindable(True)>
Public Class WebCustomerViewList
	Inherits BusinessObjectCollection
	Implements CALNENIX.API.WebInfo.IWebCustomerViewList

    ''' <summary>
    ''' Builds an unnamed collection, so InitializeClass gives it its default name.
    ''' </summary>
    Public Sub New()
		MyBase.New()
	End Sub

    ''' <summary>
    ''' Scopes the collection to an organization and organization unit, which are passed unchanged
    ''' to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates the collection under a name and a parent object; a non-empty name here survives
    ''' InitializeClass.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Rebuilds the collection from serialized data by handing the stored SerializationInfo and
    ''' context to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

#Region "  InitializeClass  "
    ''' <summary>
    ''' Sets the identity and type metadata the base collection works from; each type is looked up
    ''' from its interface rather than named directly.
    ''' </summary>
    Protected Overrides Sub InitializeClass()

        ' The default name is applied only when Name is empty, so a name given through the (Name,
        ' ParentObject) constructor is kept.
        If Me.Name.Length = 0 Then
            Me.Name = "WebCustomerViewList"
        End If
        Me.CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.WebInfo
        Me._ListInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerViewList)
        ' The concrete list type comes from the application's interface-to-type lookup, so this
        ' class never names an implementation itself.
        Me._ListType = [Global].App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerView)
        ' The item type is resolved the same way from IWebCustomerView, so items are described by
        ' interface throughout this file.
        Me._ItemType = [Global].App.GetAPITypeForInterface(Me._ItemInterface)

    End Sub
#End Region


#Region "  Item Accessor Property  "
    ''' <summary>
    ''' Shadows the base indexer to return the typed interface; out-of-range indexes yield Nothing
    ''' instead of throwing. With three items, indexes 0 to 2 return items, while -1 or 3 return
    ''' Nothing.
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebCustomerView Implements CALNENIX.API.WebInfo.IWebCustomerViewList.Item
        Get
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebCustomerView)
            Else
                Return Nothing
            End If
        End Get
    End Property
#End Region

#Region "  Fill Method  "
    ''' <summary>
    ''' Loads the customers matching one two-part key; the filter names match the key property names
    ''' declared in InitializeSchema.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As System.String, ByVal SubCustomerId As System.Int32)
        ' Clearing the filter first keeps criteria from an earlier Fill from being combined with
        ' this one.
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", MasterCustomerId)
        ' The integer is converted to a string for the filter, so a SubCustomerId of 0 is filtered
        ' as "0".
        Me.Filter.Add("SubCustomerId", CStr(SubCustomerId))
        ' The parameterless base Fill then loads using the Filter just built.
        Me.Fill()
    End Sub

#End Region


#Region "  Add Method  "
    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the position of the last item; adding to a
    ''' list of two items returns 2.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerView) As Integer Implements CALNENIX.API.WebInfo.IWebCustomerViewList.Add
        'Implementation of public overloaded Add method
        'to fully implement IWebCustomerViewList
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function
#End Region

#Region "  AddNew Method  "
    ''' <exclude />
    Public Overloads Function AddNew() As CALNENIX.API.WebInfo.IWebCustomerView Implements CALNENIX.API.WebInfo.IWebCustomerViewList.AddNew
        ' Delegates creation to the base and only narrows the result to IWebCustomerView.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.WebInfo.IWebCustomerView)
    End Function
#End Region

#Region "  CreateNew Method  "
    ''' <exclude />
    Public Overloads Function CreateNew() As CALNENIX.API.WebInfo.IWebCustomerView Implements CALNENIX.API.WebInfo.IWebCustomerViewList.CreateNew
        ' Unlike AddNew, this goes through BaseCreateNew and then marks the returned object as new
        ' itself.
        Dim Item As IBusinessObject
        Item = MyBase.BaseCreateNew()
        ' IsNewObjectFlag is set before the cast so the object is flagged as new whatever typed
        ' reference the caller holds.
        Item.IsNewObjectFlag = True
        Return DirectCast(Item, CALNENIX.API.WebInfo.IWebCustomerView)
    End Function
#End Region

#Region "  Remove Method  "
    ''' <summary>
    ''' Typed wrapper that passes the item straight to the base Remove.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebCustomerView) Implements CALNENIX.API.WebInfo.IWebCustomerViewList.Remove
        'Implementation of public overloaded Remove method
        'to fully implement IWebCustomerViewList
        MyBase.Remove(Item)
    End Sub
#End Region


#Region "  InitializeSchema Method  "
    ''' <summary>
    ''' Describes each item property, its column, key position and limits, plus the two child
    ''' relationships, and registers the result as this collection's schema.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        ' The numbered variable names do not follow the order in which properties are added below;
        ' the Schema.Add calls set that order.
        Dim Schema As ISchema
        Dim Property1 As StringValuePropertyInfo
        Dim Property2 As StringValuePropertyInfo
        Dim Property3 As StringValuePropertyInfo
        Dim Property4 As StringValuePropertyInfo
        Dim Property5 As StringValuePropertyInfo
        Dim Property6 As StringValuePropertyInfo
        Dim Property7 As StringValuePropertyInfo
        Dim Property8 As ListPropertyInfo
        Dim Property9 As StringValuePropertyInfo
        Dim Property10 As StringValuePropertyInfo
        Dim Property11 As StringValuePropertyInfo
        Dim Property12 As StringValuePropertyInfo
        Dim Property13 As StringValuePropertyInfo
        Dim Property14 As StringValuePropertyInfo
        Dim Property15 As StringValuePropertyInfo
        Dim Property16 As StringValuePropertyInfo

        Schema = New Schema
        ' The schema is named after the list interface's full name, tying it to
        ' IWebCustomerViewList rather than to the concrete type.
        Schema.Name = Me._ListInterface.FullName

        Schema.ItemCaption = "Web Customer View"
        ' Items map to WEB_CUSTOMER_VW, which is declared here with the Table object type.
        Schema.TableName = "WEB_CUSTOMER_VW"
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table


        ' First key part: required, uppercased, with its maximum length taken from the runtime
        ' CustomerIDLength setting and configured for left padding with "0" and an empty prefix.
        Property7 = New StringValuePropertyInfo()
        With Property7
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Master Customer Id"
            .Description = "Master Customer Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .MaxLength = [Global].App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.Uppercase

            .PaddingDirection = StringPaddingDirectionEnum.StringPadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CUSTOMER_ID"
        End With
        Schema.Add(Property7)

        'Add a property for the SUB_CUSTOMER_ID property
        Dim property112 As New IntegerValuePropertyInfo()
        ' Second key part, an integer limited to -999 through 999; together with MasterCustomerId
        ' it forms the key that Fill filters on and both child relationships join on.
        With property112
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(System.Int32)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Sub Customer Id"
            .Description = "Sub Customer Id"
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "SUB_SEQUENCE"
        End With
        Schema.Add(property112)
        'Add a property for the CUS_ORG_ID property
        Property2 = New StringValuePropertyInfo()
        ' Organization fields are optional strings with a maximum length of 8000.
        With Property2
            .Name = "CustomerOrganizationId"
            .ColumnName = "CUS_ORG_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Customer Organization Id"
            .Description = "Customer Organization Id"
            .IsValueType = True
            .MaxLength = 8000

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property2)
        'Add a property for the CUS_ORG_UNIT_ID property
        Property1 = New StringValuePropertyInfo()
        With Property1
            .Name = "CustomerOrganizationUnitId"
            .ColumnName = "CUS_ORG_UNIT_ID"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Customer Organization Unit Id"
            .Description = "Customer Organization Unit Id"
            .IsValueType = True
            .MaxLength = 8000

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property1)
        'Add a property for the LABEL_NAME property
        Property4 = New StringValuePropertyInfo()
        ' LabelName is the only required property besides the two key parts, with a maximum length
        ' of 80.
        With Property4
            .Name = "LabelName"
            .ColumnName = "LABEL_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Label Name"
            .Description = "Label Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 80

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property4)
        'Add a property for the NAME_PREFIX property
        Property9 = New StringValuePropertyInfo()
        ' Name prefix and suffix are optional strings with a maximum length of 20 each, while
        ' first and middle names allow 40.
        With Property9
            .Name = "NamePrefix"
            .ColumnName = "NAME_PREFIX"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Name Prefix"
            .Description = "Name Prefix"
            .IsValueType = True
            .MaxLength = 20

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property9)
        'Add a property for the FIRST_NAME property
        Property3 = New StringValuePropertyInfo()
        With Property3
            .Name = "FirstName"
            .ColumnName = "FIRST_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "First Name"
            .Description = "First Name"
            .IsValueType = True
            .MaxLength = 40

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property3)
        'Add a property for the MIDDLE_NAME property
        Property10 = New StringValuePropertyInfo()
        With Property10
            .Name = "MiddleName"
            .ColumnName = "MIDDLE_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Middle Name"
            .Description = "Middle Name"
            .IsValueType = True
            .MaxLength = 40

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property10)
        'Add a property for the LAST_NAME property
        Property5 = New StringValuePropertyInfo()
        ' LastName is set for proper capitalization, unlike the other name fields, and carries its
        ' own LAST_NAME type reference.
        With Property5
            .Name = "LastName"
            .ColumnName = "LAST_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Last Name"
            .Description = "Last Name"
            .IsValueType = True
            .MaxLength = 60
            .Capitalization = CapitalizationRuleEnum.Proper

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "LAST_NAME"
        End With
        Schema.Add(Property5)
        'Add a property for the LAST_FIRST_NAME property
        Property6 = New StringValuePropertyInfo()
        ' LastFirstName is a separate stored column with its own FULL_NAME type reference; nothing
        ' in this schema derives it from the other name fields.
        With Property6
            .Name = "LastFirstName"
            .ColumnName = "LAST_FIRST_NAME"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Last First Name"
            .Description = "Last First Name"
            .IsValueType = True
            .MaxLength = 80

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FULL_NAME"
        End With
        Schema.Add(Property6)
        'Add a property for the NAME_SUFFIX property
        Property11 = New StringValuePropertyInfo()
        With Property11
            .Name = "NameSuffix"
            .ColumnName = "NAME_SUFFIX"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Name Suffix"
            .Description = "Name Suffix"
            .IsValueType = True
            .MaxLength = 20

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property11)
        'Add a property for the USER_DEFINED_FIELD_1 property
        Property12 = New StringValuePropertyInfo()
        ' The five user-defined fields are optional strings with no MaxLength set, unlike every
        ' other string property here.
        With Property12
            .Name = "UserDefinedField1"
            .ColumnName = "USER_DEFINED_FIELD_1"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "User Defined Field 1"
            .Description = "User Defined Field 1"
            .IsValueType = True

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property12)
        'Add a property for the USER_DEFINED_FIELD_2 property
        Property13 = New StringValuePropertyInfo()
        With Property13
            .Name = "UserDefinedField2"
            .ColumnName = "USER_DEFINED_FIELD_2"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "User Defined Field 2"
            .Description = "User Defined Field 2"
            .IsValueType = True

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property13)
        'Add a property for the USER_DEFINED_FIELD_3 property
        Property14 = New StringValuePropertyInfo()
        With Property14
            .Name = "UserDefinedField3"
            .ColumnName = "USER_DEFINED_FIELD_3"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "User Defined Field 3"
            .Description = "User Defined Field 3"
            .IsValueType = True

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property14)
        'Add a property for the USER_DEFINED_FIELD_4 property
        Property15 = New StringValuePropertyInfo()
        With Property15
            .Name = "UserDefinedField4"
            .ColumnName = "USER_DEFINED_FIELD_4"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "User Defined Field 4"
            .Description = "User Defined Field 4"
            .IsValueType = True

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property15)
        'Add a property for the USER_DEFINED_FIELD_5 property
        Property16 = New StringValuePropertyInfo()
        With Property16
            .Name = "UserDefinedField5"
            .ColumnName = "USER_DEFINED_FIELD_5"
            .Type = GetType(System.String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "User Defined Field 5"
            .Description = "User Defined Field 5"
            .IsValueType = True

            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        Schema.Add(Property16)

        ' One-to-many child collection of membership renewal order views, matched on the renewal's
        ' ship-to customer keys rather than on columns with the same names.
        Property8 = New ListPropertyInfo()
        With Property8
            .Name = "MembershipRenewals"
            .Type = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList)
            .PropertyType = PropertyTypeEnum.CollectionProperty
            .Caption = "Membership Renewals"
            .Description = "Membership Renewals"
            .IsValueType = False

            ' Both the property Type and the relationship target are the renewal list interface,
            ' with MinOccurs 0 and MaxOccurs 0.
            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.IWebMembershipRenewalOrderViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 0
            ' Each pair links a property on this item to one on the child items, and the
            ' propagation flag sends changes in both directions; both key parts need a pair or
            ' children would match on the master id alone.
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "ShipMasterCustomerId", True, ValuePropogationFlags.PropogateAllChangesBidirectional))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "ShipSubCustomerId", True, ValuePropogationFlags.PropogateAllChangesBidirectional))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.Public
        End With

        Schema.Add(Property8)

        ' One-to-many child collection of contact views joined on identically named key
        ' properties, with MinOccurs 0 and MaxOccurs 1.
        Dim Property17 As ListPropertyInfo = New ListPropertyInfo()
        With Property17
            .Name = "ContactInformation"
            ' Type here is the single-item contact interface, while the relationship below targets
            ' the contact list interface.
            .Type = GetType(CALNENIX.API.WebInfo.IWebCustomerContactView)
            .PropertyType = PropertyTypeEnum.CollectionProperty
            .Caption = "Contact Information"
            .Description = "Contact Information"
            .IsValueType = False

            .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.WebInfo.IWebCustomerContactViewList)
            .Relationship.MinOccurs = 0
            .Relationship.MaxOccurs = 1
            .Relationship.Add(New RelationshipPair("MasterCustomerId", "MasterCustomerId", True, ValuePropogationFlags.PropogateAllChangesBidirectional))
            .Relationship.Add(New RelationshipPair("SubCustomerId", "SubCustomerId", True, ValuePropogationFlags.PropogateAllChangesBidirectional))
            .Relationship.RelationshipType = RelationshipTypeEnum.OneToMany
            .AccessModifier = AccessModifiers.Public
        End With

        Schema.Add(Property17)

        ' The schema is registered only after every property has been added to it.
        Me.Schemas.Add(Schema)

    End Sub
#End Region

    ''' <summary>
    ''' Returns binding property descriptors for the item type without needing an instance,
    ''' preferring a static PropertyDescriptors method on the resolved type when one exists.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim t As Type = [Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebCustomerView))
        ' FlattenHierarchy with Static and Public lets the lookup find a public shared
        ' PropertyDescriptors declared on a base class of the item type.
        Dim method As System.Reflection.MethodInfo =
            t.GetMethod("PropertyDescriptors",
                System.Reflection.BindingFlags.Static _
                Or System.Reflection.BindingFlags.Public _
                Or Reflection.BindingFlags.FlattenHierarchy)
        If method Is Nothing Then
            ' When no such method exists, descriptors fall back to the standard TypeDescriptor
            ' reflection over the resolved item type.
            Return System.ComponentModel.TypeDescriptor.GetProperties(t)
        Else
            ' The method is shared and takes no arguments, so it is invoked with a Nothing target
            ' and no parameters, and its result is cast to PropertyDescriptorCollection.
            Return DirectCast(method.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class

End Namespace
