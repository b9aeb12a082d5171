' Holds a list of customer AP vendor records and describes how they map to the CUS_AP_VENDOR
' table, building on the generic BusinessObjectCollection. InitializeClass names the list and
' resolves the concrete list and item types from their interfaces through App. InitializeSchema
' registers one schema whose four key columns are the same four values the Fill overload puts into
' Filter before it calls the base Fill. The typed Item, Add, AddNew, CreateNew and Remove members
' cast between the item interface and IBusinessObject and pass the work to the base, while the
' shared PropertyDescriptors takes its binding metadata from the item type.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Reflection
Imports CALNENIX.Shared
Imports System.Runtime.Serialization
Imports System
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Enumerations


Namespace CustomerInfo
<Serializable()>
<Bindable(true)>
<ListBindable(true)>
<Description("A collection of CustomerAPVendor objects.")>
Public Class CustomerAPVendors
    Inherits BusinessObjectCollection
    Implements API.CustomerInfo.ICustomerAPVendors


#Region "Constructors"

    ''' <summary>
    ''' Each constructor passes its arguments unchanged to BusinessObjectCollection; the class
    ''' declares no fields of its own and sets only inherited members in InitializeClass and
    ''' InitializeSchema.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes an organization and organization unit pair to the base; the schema below also carries
    ''' these values as the key columns OrganizationId and OrganizationUnitId.
    ''' </summary>
    Public  Sub New(
            OrgId as String,
            OrgUnitId as String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub 

    ''' <summary>
    ''' Passes a collection name and an owning parent object to the base; InitializeClass replaces
    ''' the name only when it is empty.
    ''' </summary>
    Public  Sub New(
            Name as String,
            ParentObject as IBusinessObject)
        MyBase.new(Name, ParentObject)
    End Sub 

    ''' <summary>
    ''' Lets the serializer rebuild an instance of this Serializable class; the base restores its
    ''' state from the SerializationInfo and StreamingContext.
    ''' </summary>
    Public Sub New(
            info As SerializationInfo, 
            context As StreamingContext)
        MyBase.New(info, context)
    End Sub 
#End Region

#Region "ListType and InitializeClass"
    ''' <summary>
    ''' Assigns the default name to the object, stores type mappings for the list and item interface/type, assigns the appropriate CALNENIXNamespace value
    ''' </summary>
    ''' <remarks></remarks>
    ''' 
    Protected Overrides sub InitializeClass()
        ' Only an empty name is replaced with the default, so a non-empty name that is already set
        ' is kept.
        If Name.Length = 0 Then    
            Name = "CustomerAPVendors"   
        End IF
        CALNENIXNamespace = Global.CALNENIX.Enumerations.NamespaceEnum.CustomerInfo
        ' Stores each interface next to the concrete type that App maps it to; callers of this
        ' class work through ICustomerAPVendors and ICustomerAPVendor, while the resolved types
        ' are kept in the inherited _ListType and _ItemType fields.
        _ListInterface = GetType(API.CustomerInfo.ICustomerAPVendors)
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(API.CustomerInfo.ICustomerAPVendor)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

    ''' <summary>
    ''' Returns Nothing instead of throwing when the index is outside 0 to Items.Count - 1. With
    ''' three items, index 2 returns the last item, while 3 or -1 return Nothing. An index in range
    ''' gets the base item cast to ICustomerAPVendor.
    ''' </summary>
    Default Public Overloads ReadOnly Property Item(nIndex As Integer) As API.CustomerInfo.ICustomerAPVendor Implements API.CustomerInfo.ICustomerAPVendors.Item
        Get
            If (nIndex >= 0 And nIndex < Items.Count) Then
                Item = CType(MyBase.Item(nIndex), API.CustomerInfo.ICustomerAPVendor)
           Else
                Item = Nothing  
            End If
        End Get
    End Property
    ''' <summary>
    ''' Loads the vendor records for one customer in one organization unit: the four arguments
    ''' become filter entries named after the schema's four key properties, and the parameterless
    ''' Fill then runs with that filter.
    ''' </summary>
    Public Overridable Overloads Sub Fill(
        MasterCustomerId as String,
        SubCustomerId as Integer,
        OrganizationId as String,
        OrganizationUnitId as String)

        ' Clearing the filter first stops criteria from an earlier call from being combined with
        ' the new ones.
        Filter.Reset()
        Filter.Add("MasterCustomerId", MasterCustomerId)
        ' Filter values are passed as strings, so the integer is converted with CStr; a
        ' SubCustomerId of 0 is sent as "0".
        Filter.Add("SubCustomerId", CStr(SubCustomerId))
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Fill        
    End Sub
           ''' <summary>
           ''' Passes the item to the base as IBusinessObject and reports Count - 1, the last
           ''' position, as its index; adding to a list of two items returns 2.
           ''' </summary>
           Public Overloads Function Add(ByVal Item As API.CustomerInfo.ICustomerAPVendor) As Integer Implements API.CustomerInfo.ICustomerAPVendors.Add
        MyBase.Add(CType(Item,IBusinessObject))
        Return Count - 1
    End Function

    Public Overloads Function AddNew() As API.CustomerInfo.ICustomerAPVendor Implements API.CustomerInfo.ICustomerAPVendors.AddNew
        Return CType(MyBase.AddNew(), API.CustomerInfo.ICustomerAPVendor)
    End Function

    ''' <summary>
    ''' Gets a new object from BaseCreateNew and sets IsNewObjectFlag on it before returning it as
    ''' the item interface; unlike AddNew, this method does not call the base AddNew.
    ''' </summary>
    Public Overloads Function CreateNew() As API.CustomerInfo.ICustomerAPVendor Implements API.CustomerInfo.ICustomerAPVendors.CreateNew
        Dim item as IBusinessObject = MyBase.BaseCreateNew()
        item.IsNewObjectFlag = True
        Return CType(item, API.CustomerInfo.ICustomerAPVendor)
    End Function

    Public Overloads Sub Remove(Item As CALNENIX.API.CustomerInfo.ICustomerAPVendor) Implements CALNENIX.API.CustomerInfo.ICustomerAPVendors.Remove
        MyBase.Remove(CType(Item,IBusinessObject))
    End Sub

        
#Region "Schema"

    ''' <summary>
    ''' Builds a single schema named after the full name of the list interface and maps each item
    ''' property to a column of CUS_AP_VENDOR. The schema is added to Schemas only after every
    ''' property info has been added to it.
    ''' </summary>
    Protected Overrides sub InitializeSchema()
   
        Dim schema as ISchema = New Schema()
        schema.Name = Me._ListInterface.FullName
        schema.ItemCaption = "Customer AP Vendor"
        schema.TableName = "CUS_AP_VENDOR"
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        ' Master customer ID maps to MASTER_CUSTOMER_ID. Its length limit comes from the runtime
        ' parameter CustomerIDLength rather than a constant, and its values are kept upper case
        ' and padded on the left with '0'.
        dim masterCustomerIdValuePropertyInfo as New StringValuePropertyInfo
        With masterCustomerIdValuePropertyInfo
            .Name = "MasterCustomerId"
            .ColumnName = "MASTER_CUSTOMER_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Vendor ID"
            .Description = "This value property displays the vendor ID."
            .IsValueType = True
            .IsRequired = true
            ' Key positions 1 to 4 make up the composite key MasterCustomerId, SubCustomerId,
            ' OrganizationId, OrganizationUnitId, which are the same four values Fill filters on;
            ' a change to the key here means a matching change to Fill.
            .KeyPosition = 1
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End with
        schema.Add(masterCustomerIdValuePropertyInfo)

        dim subCustomerIdValuePropertyInfo as New IntegerValuePropertyInfo
        With subCustomerIdValuePropertyInfo
            .Name = "SubCustomerId"
            .ColumnName = "SUB_CUSTOMER_ID"
            .Type = GetType(Integer)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Sub ID"
            .Description = "This value property displays the sub ID."
            .IsValueType = True
            .IsRequired = true
            .KeyPosition = 2
            ' Sub ID is limited to 0 through 999 and starts at 0 when no value is given.
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "SUB_SEQUENCE"
        End with
        schema.Add(subCustomerIdValuePropertyInfo)

        dim organizationIdValuePropertyInfo as New StringValuePropertyInfo
        With organizationIdValuePropertyInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = true
            .KeyPosition = 3
            ' Organization ID and org unit ID are both limited to 8 characters, kept upper case,
            ' and share the TypeRef ORG.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End with
        schema.Add(organizationIdValuePropertyInfo)

        dim organizationUnitIdValuePropertyInfo as New StringValuePropertyInfo
        With organizationUnitIdValuePropertyInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit."
            .IsValueType = True
            .IsRequired = true
            .KeyPosition = 4
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "ORG"
        End with
        schema.Add(organizationUnitIdValuePropertyInfo)

        ' Vendor number is required but is not part of the key; it uses the same TypeRef, length
        ' parameter, upper case rule and left zero padding as MasterCustomerId.
        dim vendorNumberValuePropertyInfo as New StringValuePropertyInfo
        With vendorNumberValuePropertyInfo
            .Name = "VendorNumber"
            .ColumnName = "VENDOR_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Vendor Number"
            .Description = "This value property displays the vendor number."
            .IsValueType = True
            .IsRequired = true
            .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .PaddingDirection = StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = ""
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CUSTOMER_ID"
        End with
        schema.Add(vendorNumberValuePropertyInfo)

        ' Vendor site ID is optional and stored as a Long, with a range of 0 to eighteen nines,
        ' which fits below Long.MaxValue of about 9.22 × 10^18.
        dim vendorSiteIdValuePropertyInfo as New LongValuePropertyInfo
        With vendorSiteIdValuePropertyInfo
            .Name = "VendorSiteId"
            .ColumnName = "VENDOR_SITE_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Vendor Site ID"
            .Description = "This value property displays the vendor site ID."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "numeric"
        End with
        schema.Add(vendorSiteIdValuePropertyInfo)

        dim addedByValuePropertyInfo as New StringValuePropertyInfo
        With addedByValuePropertyInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' Of the four audit columns, only AddedBy is marked required; ChangedBy, AddedOn and
            ' ChangedOn are not.
            .IsRequired = true
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End with
        schema.Add(addedByValuePropertyInfo)

        dim addedOnValuePropertyInfo as New DateValuePropertyInfo
        With addedOnValuePropertyInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End with
        schema.Add(addedOnValuePropertyInfo)

        dim changedByValuePropertyInfo as New StringValuePropertyInfo
        With changedByValuePropertyInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.AllCaps
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "USER_ID"
        End with
        schema.Add(changedByValuePropertyInfo)

        dim changedOnValuePropertyInfo as New DateValuePropertyInfo
        With changedOnValuePropertyInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(DateTime)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last changes."
            .IsValueType = True
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "datetime"
        End with
        schema.Add(changedOnValuePropertyInfo)

        ' Concurrency ID is a Long with a range of 0 to twelve nines and a default of 0.
        dim concurrencyIdValuePropertyInfo as New LongValuePropertyInfo
        With concurrencyIdValuePropertyInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.ValueProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .DefaultValue = 0
            .MinValue = 0
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.ReadWrite
            .TypeRef = "CONCURRENCY_ID"
        End with
        schema.Add(concurrencyIdValuePropertyInfo)

        Schemas.Add(schema)

    End Sub

#End Region    

    ''' <summary>
    ''' Returns the property descriptors of the item type, from its own PropertyDescriptors method when it has one.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Resolves the concrete item type from ICustomerAPVendor and looks for a public shared
        ' PropertyDescriptors method on it or on any base class (FlattenHierarchy). When no such
        ' method exists, it falls back to TypeDescriptor.GetProperties.
        Dim descriptorsMethod As MethodInfo
        Dim itemType As Type = App.GetAPITypeForInterface(GetType(API.CustomerInfo.ICustomerAPVendor))
        descriptorsMethod = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
        If descriptorsMethod Is Nothing Then
            Return TypeDescriptor.GetProperties(itemType)
        End If
        ' The method is invoked with no target and no arguments because it is shared; its result
        ' is cast to PropertyDescriptorCollection.
        Return CType(descriptorsMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
    End Function

End Class
End Namespace
