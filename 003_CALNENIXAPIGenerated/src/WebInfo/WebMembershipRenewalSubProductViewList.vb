Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations


Namespace WebInfo

<Serializable()> _
<ListBindable(True),
 Description("A collection of Web Membership Renewal SubProduct View objects"),
 Bindable(True)>
Public Class WebMembershipRenewalSubProductViewList
    Inherits BusinessObjectCollection
    Implements IWebMembershipRenewalSubProductViewList

#Region " Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    'for brand new (made up) orders (not saved ever)
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        ' Creates an empty list tied to an organization and unit, for objects that have never been
        ' saved.
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    'Child object
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        ' Creates a list that belongs to a parent object under the given name. InitializeClass
        ' keeps this name.
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Needed for the class to be deserialized, since it is marked Serializable.
    ''' </summary>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

#End Region

#Region " InitializeClass "

    Protected Overrides Sub InitializeClass()
        ' Keeps a name already given by the child-object constructor and falls back to the class
        ' name only when none was given.
        If Name.Length = 0 Then
            Name = "WebMembershipRenewalSubProductViewList"
        End If
        CALNENIXNamespace = NamespaceEnum.WebInfo
        _ListInterface = GetType(IWebMembershipRenewalSubProductViewList)
        ' The concrete list type is looked up from its interface at run time rather than fixed
        ' here.
        _ListType = App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(IWebMembershipRenewalSubProductView)
        ' The concrete item type is looked up from its interface at run time, so the items that
        ' AddNew and CreateNew build are whatever type App maps to
        ' IWebMembershipRenewalSubProductView.
        _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns Nothing for an index outside 0 to Count - 1 instead of throwing, so callers must
    ''' check the result for Nothing before using it.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IWebMembershipRenewalSubProductView Implements API.WebInfo.IWebMembershipRenewalSubProductViewList.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(MyBase.Item(nIndex), IWebMembershipRenewalSubProductView)
            End If
            Return Nothing
        End Get
    End Property

#End Region

#Region " Public Methods "

    ''' <summary>
    ''' Loads only the rows matching all four values. These are the same four columns that the
    ''' schema marks as key positions 1 to 4, so each call narrows the view to one product, rate
    ''' structure, rate code and currency.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal ProductId As Int64, ByVal RateStructure As String, ByVal RateCode As String, ByVal CurrencyCode As String)
        ' Clears any criteria left from an earlier Fill, so that repeated calls replace the filter
        ' rather than adding to it.
        Filter.Reset()
        ' The filter takes string values, so the ID is passed as text; for example, 1042 becomes
        ' "1042".
        Filter.Add("ProductId", CStr(ProductId))
        Filter.Add("RateStructure", RateStructure)
        Filter.Add("RateCode", RateCode)
        Filter.Add("CurrencyCode", CurrencyCode)
        ' Calls the base Fill without arguments, which runs against the Filter set above.
        ' Resetting and adding the criteria must happen before this call.
        Fill()
    End Sub

    Public Shadows Function Add(ByVal Item As IWebMembershipRenewalSubProductView) As Integer
        MyBase.Add(CType(Item, IBusinessObject))
        ' Gives back the last index after adding, which is the new item's position when the base
        ' Add appends it to the end.
        Return Count - 1
    End Function

    Public Shadows Function AddNew() As IWebMembershipRenewalSubProductView
        ' The cast is needed to reach the BindingList AddNew. Because this class shadows AddNew,
        ' calling AddNew on Me here would call this same method again and never return.
        Return CType(CType(Me, BindingList(Of IBusinessObject)).AddNew(), IWebMembershipRenewalSubProductView)
    End Function

    Public Shadows Function CreateNew() As IWebMembershipRenewalSubProductView
        Dim oObject As IBusinessObject = MyBase.BaseCreateNew()
        ' Flags the object as new before it is handed out, so that the base collection treats it
        ' as an object that has never been saved.
        oObject.IsNewObjectFlag = True
        Return CType(oObject, IWebMembershipRenewalSubProductView)
    End Function

    Public Shadows Sub Remove(ByVal Item As IWebMembershipRenewalSubProductView)
        ' The cast to IBusinessObject is needed to reach the base Remove, which this method
        ' shadows.
        MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

#End Region

#Region " Schema "

    ''' <summary>
    ''' Describes every property an item exposes: its column, caption, size limits, whether it is
    ''' required, and its key position. The finished schema is registered on the last line of this
    ''' method.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()

        Dim oStringValuePropertyInfo As StringValuePropertyInfo
        Dim oCodePropertyInfo As CodePropertyInfo
        Dim oIntegerPropertyInfo As IntegerValuePropertyInfo
        Dim oLongPropertyInfo As LongValuePropertyInfo
        Dim oBooleanPropertyInfo As BooleanValuePropertyInfo
        Dim oDecimalPropertyInfo As DecimalValuePropertyInfo

        Dim schema As ISchema
        schema = New Global.CALNENIX.API.Core.Schema()
        ' Uses the interface full name so that the schema name is unique across all lists.
        schema.Name = _ListInterface.FullName  'must be unique
        schema.ItemCaption = "Web Membership Renewal Prod Chapter View"
        schema.TableName = "WEB_MBR_RENEWAL_SUB_PRODUCT_VW" 'dont need to append OrgId here
        ' Evaluates to False.
        schema.UsePrimarySearchGroup = CBool("False")
        ' The data comes from a view, not a table.
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

        'Valued Properties: fields with "getter" and "setter" functions

        oLongPropertyInfo = New LongValuePropertyInfo()
        With oLongPropertyInfo
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Int64)
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Product Id" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Product Id" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .IsRequired = True
            ' Key positions 1 to 4 are ProductId, RateStructure, RateCode and CurrencyCode, in
            ' that order, which are the same columns Fill filters on. If a key or its position
            ' changes, Fill must be kept in step.
            .KeyPosition = 1
            ' Allows up to 12 digits either side of zero, well inside the Int64 range.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "NUMERIC_ID"
        End With
        schema.Add(oLongPropertyInfo)


        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "Description"
            .ColumnName = "DESCR"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Description" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Description" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .MaxLength = 500 'applies only to value properties
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "ShortName"
            .ColumnName = "SHORT_NAME"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Short Name" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Short Name" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .IsRequired = True
            .MaxLength = 500 'applies only to value properties
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "CurrencyCode"
            .ColumnName = "CURRENCY_CODE"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Currency" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Currency" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .IsRequired = True
            .KeyPosition = 4
            ' Currency codes are at most 6 characters.
            .MaxLength = 6 'applies only to value properties
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "CURRENCY"
        End With
        schema.Add(oStringValuePropertyInfo)

        oDecimalPropertyInfo = New DecimalValuePropertyInfo()
        With oDecimalPropertyInfo
            .Name = "Price"
            .ColumnName = "PRICE"
            .Type = GetType([Decimal])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Price" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Price" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .IsRequired = True
            .DefaultValue = 0
            ' Allows 10 whole digits and 2 decimal places, for example 9999999999.99. A price that
            ' has not been set defaults to 0.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "PRICE"
        End With
        schema.Add(oDecimalPropertyInfo)

        ' UserDefinedField1 to UserDefinedField5 set no MaxLength and are not required.
        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "UserDefinedField1"
            .ColumnName = "USER_DEFINED_FIELD_1"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "User Defined Field 1" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "User Defined Field 1" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "UserDefinedField2"
            .ColumnName = "USER_DEFINED_FIELD_2"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "User Defined Field 2" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "User Defined Field 2" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "UserDefinedField3"
            .ColumnName = "USER_DEFINED_FIELD_3"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "User Defined Field 3" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "User Defined Field 3" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "UserDefinedField4"
            .ColumnName = "USER_DEFINED_FIELD_4"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "User Defined Field 4" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "User Defined Field 4" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "UserDefinedField5"
            .ColumnName = "USER_DEFINED_FIELD_5"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "User Defined Field 5" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "User Defined Field 5" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "MemberGroup"
            .ColumnName = "MEMBER_GROUP"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Member Group" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Member Group" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .MaxLength = 24 'applies only to value properties
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "SmallImageFileName"
            .ColumnName = "SMALL_IMAGE_FILE_NAME"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "SmallImageFileName" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .MaxLength = 40 'applies only to value properties
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FILE_NAME"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "LargeImageFileName"
            .ColumnName = "LARGE_IMAGE_FILE_NAME"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "LargeImageFileName" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .MaxLength = 40 'applies only to value properties
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "FILE_NAME"
        End With
        schema.Add(oStringValuePropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo()
        With oStringValuePropertyInfo
            .Name = "ShortDescription"
            .ColumnName = "WEB_SHORT_DESCRIPTION"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "ShortDescription" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            .TypeRef = "varchar"
        End With
        schema.Add(oStringValuePropertyInfo)

        '''''''''''''''codelist props''''''''''''''''

        oCodePropertyInfo = New CodePropertyInfo()
        With oCodePropertyInfo
            .Name = "RateStructure"
            .ColumnName = "RATE_STRUCTURE"
            .IsValueType = True       'uses get and set functions
            .PropertyType = PropertyTypeEnum.CodeList
            .Type = GetType(Global.CALNENIX.API.Core.OrderDetailRateStructure)
            .Caption = "Rate Structure" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Rate Structure" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .KeyPosition = 2
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            ' The rate structures offered depend on the item's PRODUCT_ID value.
            .Parameters.Add(New CodeParameter("ProductId", "PRODUCT_ID", True))
        End With
        schema.Add(oCodePropertyInfo)


        oCodePropertyInfo = New CodePropertyInfo()
        With oCodePropertyInfo
            .Name = "RateCode"
            .ColumnName = "RATE_CODE"
            .IsValueType = True 'uses get and set functions
            .PropertyType = PropertyTypeEnum.CodeList
            ' The rate codes offered depend on both the product and the rate structure, so
            ' RateStructure must be set before a valid RateCode can be chosen.
            .Type = GetType(Global.CALNENIX.API.Core.OrderRateCode)
            .Caption = "Rate" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Rate" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .KeyPosition = 3
            .IsRequired = True
            .AccessModifier = AccessModifiers.Public
            ' These parameter names are written in column-name form, while RateStructure uses the
            ' property name "ProductId". They are passed exactly as given.
            .Parameters.Add(New CodeParameter("PRODUCT_ID", "PRODUCT_ID", True))
            .Parameters.Add(New CodeParameter("RATE_STRUCTURE", "RATE_STRUCTURE", True))
        End With
        schema.Add(oCodePropertyInfo)

        ' Not a key and not required. Its values come from the MBR subsystem's RECORD_TYPE codes.
        ' Here the second argument is a fixed literal, not a column name.
        oCodePropertyInfo = New CodePropertyInfo()
        With oCodePropertyInfo
            .Name = "RecordTypeCode"
            .ColumnName = "RECORD_TYPE_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.CodeList
            .Type = GetType([AppCode])
            .Caption = "Record Type Code" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Record Type Code" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .AccessModifier = AccessModifiers.Public
            .Parameters.Add(New CodeParameter("Subsystem", "MBR", False))
            .Parameters.Add(New CodeParameter("Type", "RECORD_TYPE", False))
        End With
        schema.Add(oCodePropertyInfo)

        ' PriceFormatted and every property after it have no ColumnName. They are not read from
        ' the view, so their values must be set by code outside this schema.
        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
            .Name = "PriceFormatted"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Price Formatted" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Price Formatted" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
        End With
        schema.Add(oStringValuePropertyInfo)

        oDecimalPropertyInfo = New DecimalValuePropertyInfo
        With oDecimalPropertyInfo
            .Name = "YourPrice"
            .Type = GetType([Decimal])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Your Price" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Your Price" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
        End With
        schema.Add(oDecimalPropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
            .Name = "YourPriceFormatted"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Your Price Formatted" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "Your Price Formatted" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
        End With
        schema.Add(oStringValuePropertyInfo)

        oBooleanPropertyInfo = New BooleanValuePropertyInfo
        With oBooleanPropertyInfo
            .Name = "IsSelected"
            .Type = GetType([Boolean])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "Is Selected" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
        End With
        schema.Add(oBooleanPropertyInfo)

        oStringValuePropertyInfo = New StringValuePropertyInfo
        With oStringValuePropertyInfo
            .Name = "OrderNo"
            .Type = GetType([String])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "OrderNo" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
        End With
        schema.Add(oStringValuePropertyInfo)

        oIntegerPropertyInfo = New IntegerValuePropertyInfo
        With oIntegerPropertyInfo
            .Name = "OrderLineNo"
            .Type = GetType([Int32])
            .PropertyType = PropertyTypeEnum.Normal
            .Caption = "OrderLineNo" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .Description = "" 'NOTE: these names in english will get replaced by the values in resource file based on ObjectGuid
            .IsValueType = True 'uses get and set functions
            .AccessModifier = AccessModifiers.Public
            ' Starts at 0 when no order line has been assigned.
            .DefaultValue = 0
        End With
        schema.Add(oIntegerPropertyInfo)

        ' The schema is registered only here, after all properties have been added. Anything added
        ' to the schema after this line would be missing from it.
        Schemas.Add(schema)

    End Sub

#End Region

#Region " Custom Property Descriptor "

    ''' <summary>
    ''' Returns the property descriptors of the concrete item type that is resolved at run time.
    ''' </summary>
    Public Shared Overloads Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim oType As Type = App.GetAPITypeForInterface(GetType(IWebMembershipRenewalSubProductView))
        ' FlattenHierarchy also finds a public shared PropertyDescriptors that the item type
        ' inherits from a base class.
        Dim info As Reflection.MethodInfo = oType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
        If info Is Nothing Then
            ' When the item type has no such method, its public properties are found by reflection
            ' instead.
            Return TypeDescriptor.GetProperties(oType)
        Else
            ' The method is called as a shared method with no arguments, so it must be static and
            ' take no parameters.
            Return CType(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function

#End Region


End Class

End Namespace
