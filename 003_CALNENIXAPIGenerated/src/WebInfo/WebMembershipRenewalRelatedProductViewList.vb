' Holds a bindable, serializable collection of web membership renewal related product view rows
' read from the WEB_MBR_RENEWAL_RELATED_PRODUCT_VW database view, leaving loading and storage to
' BusinessObjectCollection. InitializeClass records the list and item interfaces and resolves
' their concrete types through App.GetAPITypeForInterface. InitializeSchema then builds the
' property-to-column metadata from the _ListInterface value set there, so it depends on
' InitializeClass having run first. The Fill overload turns two key values into filter criteria
' before delegating to the base Fill. The remaining members wrap base collection operations with
' casts to IWebMembershipRenewalRelatedProductView, and the shared PropertyDescriptors hands
' descriptor lookup to the resolved item type.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

''' <summary>
''' Serializable together with the SerializationInfo constructor below lets the collection
''' round-trip through .NET serialization, and ListBindable/Bindable let designers and data-binding
''' controls use it as a list source.
''' </summary>
<Serializable(),
Description("A collection of Web Membership Renewal Related Product View objects"),
ListBindable(True),
Bindable(True)>
Public Class WebMembershipRenewalRelatedProductViewList
    Inherits BusinessObjectCollection
    Implements IWebMembershipRenewalRelatedProductViewList

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes the organisation and organisation unit identifiers to the base collection so its
    ''' operations are scoped to that unit.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Builds the collection as a named member of a parent business object; InitializeClass assigns
    ''' its default name only when Name is empty, so a name already set when it runs is kept.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Deserialization constructor, handing the stored state straight to the base collection.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Implementation "

    ''' <summary>
    ''' Sets the metadata the base collection needs to work with this concrete list: its name,
    ''' namespace, and the interface and concrete types for both the list and its items.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' The default name is applied only when none was supplied, so a name given through the
        ' (Name, ParentObject) constructor is kept if already set.
        If Me.Name.Length = 0 Then
            Me.Name = "WebMembershipRenewalRelatedProductViewList"
        End If
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
        Me._ListInterface = GetType(IWebMembershipRenewalRelatedProductViewList)
        ' The concrete list type is looked up at runtime from the interface, so callers can
        ' program against the interface while the mapped class is the one instantiated.
        Me._ListType = App.GetAPITypeForInterface(_ListInterface)
        Me._ItemInterface = GetType(IWebMembershipRenewalRelatedProductView)
        ' The resolved item type is presumably what the base collection uses when it creates rows,
        ' which is why AddNew and CreateNew can safely cast their results to the item interface.
        Me._ItemType = App.GetAPITypeForInterface(_ItemInterface)

    End Sub

#End Region

#Region " IBusinessObject Implementation "

    ''' <summary>
    ''' Returns Nothing rather than throwing for an out-of-range index; with three items, indexes 0
    ''' to 2 return rows while -1 or 3 return Nothing, so callers must check the result.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IWebMembershipRenewalRelatedProductView Implements IWebMembershipRenewalRelatedProductViewList.Item
        Get
            If nIndex >= 0 And nIndex < Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), IWebMembershipRenewalRelatedProductView)
            End If
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Loads only the rows matching both key values; these filter names are the schema properties
    ''' at key positions 1 and 2.
    ''' </summary>
    Public Overridable Overloads Sub Fill(RelatedProductId As Long, ProductId As Long) Implements IWebMembershipRenewalRelatedProductViewList.Fill
        ' Clearing the filter first stops criteria from an earlier Fill being combined with the
        ' new ones on repeated calls.
        Filter.Reset()
        ' Values are added as strings, e.g. a RelatedProductId of 1025 becomes the filter text
        ' "1025".
        Filter.Add("RelatedProductId", CStr(RelatedProductId))
        Filter.Add("ProductId", CStr(ProductId))
        Me.Fill()
    End Sub

    ''' <summary>
    ''' Returns Count - 1, which is the new item's index when the base Add appends at the end;
    ''' adding to a list holding four items gives 4.
    ''' </summary>
    Public Function Add(ByVal Item As IWebMembershipRenewalRelatedProductView) As Integer Implements IWebMembershipRenewalRelatedProductViewList.Add
        MyBase.Add(Item)
        Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Typed wrapper over the base AddNew; the cast relies on the base creating an instance of the
    ''' item type resolved in InitializeClass.
    ''' </summary>
    Public Overloads Function AddNew() As IWebMembershipRenewalRelatedProductView Implements IWebMembershipRenewalRelatedProductViewList.AddNew
        Return CType(MyBase.AddNew(), IWebMembershipRenewalRelatedProductView)
    End Function

    ''' <summary>
    ''' Creates an item through BaseCreateNew and sets IsNewObjectFlag before returning it, so the
    ''' object is flagged as new rather than as a row read from the view.
    ''' </summary>
    Public Overloads Function CreateNew() As IWebMembershipRenewalRelatedProductView Implements IWebMembershipRenewalRelatedProductViewList.CreateNew
        Dim bo As IBusinessObject = MyBase.BaseCreateNew
        bo.IsNewObjectFlag = True
        Return CType(bo, IWebMembershipRenewalRelatedProductView)
    End Function

    ''' <summary>
    ''' Shadows hides the base Remove overloads when the collection is used through this class,
    ''' leaving only the typed version.
    ''' </summary>
    Public Shadows Sub Remove(ByVal Item As IWebMembershipRenewalRelatedProductView) Implements IWebMembershipRenewalRelatedProductViewList.Remove
        MyBase.Remove(Item)
    End Sub

#End Region

#Region " Schema Info "

    ''' <summary>
    ''' Builds the schema describing every property of a row; its name comes from _ListInterface,
    ''' which InitializeClass must have set beforehand or FullName cannot be read.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim schema As ISchema = New Schema
        schema.Name = Me._ListInterface.FullName
        schema.ItemCaption = "Web Membership Renewal Related Product View"
        schema.TableName = "WEB_MBR_RENEWAL_RELATED_PRODUCT_VW"
        ' Marks the backing object as a view rather than a table.
        schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
        With schema
            ' RelatedProductId and ProductId are required and form the two-part key (positions 1
            ' and 2); each is limited to plus or minus 999999999999, a twelve-digit range.
            .Add(New LongValuePropertyInfo With
                {
                     .Name = "RelatedProductId",
                     .ColumnName = "RELATED_PRODUCT_ID",
                     .Type = GetType(Long),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Related Product Id",
                     .Description = "Related Product Id",
                     .IsValueType = True,
                     .IsRequired = True,
                     .KeyPosition = 1,
                     .MinValue = -999999999999L, .MaxValue = 999999999999L,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "NUMERIC_ID"
                })

            .Add(New LongValuePropertyInfo With
                {
                     .Name = "ProductId",
                     .ColumnName = "PRODUCT_ID",
                     .Type = GetType(Long),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Product Id",
                     .Description = "Product Id",
                     .IsValueType = True,
                     .IsRequired = True,
                     .KeyPosition = 2,
                     .MinValue = -999999999999L, .MaxValue = 999999999999L,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "NUMERIC_ID"
                })

            ' Product codes are required and capped at 24 characters; ParentProduct below uses the
            ' same PRODUCT_CODE type reference and limit.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "ProductCode",
                     .ColumnName = "PRODUCT_CODE",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Product",
                     .Description = "Product",
                     .IsValueType = True,
                     .IsRequired = True,
                     .MaxLength = 24,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "PRODUCT_CODE"
                })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "ParentProduct",
                     .ColumnName = "PARENT_PRODUCT",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Parent Product",
                     .Description = "Parent Product",
                     .IsValueType = True,
                     .IsRequired = True,
                     .MaxLength = 24,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "PRODUCT_CODE"
                })

            ' ShortName allows up to 500 characters, far wider than the code columns around it.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "ShortName",
                     .ColumnName = "SHORT_NAME",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Short Name",
                     .Description = "Short Name",
                     .IsValueType = True,
                     .IsRequired = True,
                     .MaxLength = 500,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "PRODUCT_MEDIUM_DESCRIPTION"
                })

            ' Subsystem is at most four characters and carries the Capitalize rule, so values like
            ' "abcd" are presumably stored in capitalized form.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "Subsystem",
                     .ColumnName = "SUBSYSTEM",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Subsystem",
                     .Description = "Subsystem",
                     .IsValueType = True,
                     .IsRequired = True,
                     .MaxLength = 4, .Capitalization = CapitalizationRuleEnum.Capitalize,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "SUBSYSTEM_CODE"
                })

            ' CurrencyCode is required and also one of the values PricingInfo copies to its child
            ' price rows.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "CurrencyCode",
                     .ColumnName = "CURRENCY_CODE",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Currency",
                     .Description = "Currency",
                     .IsValueType = True,
                     .IsRequired = True,
                     .MaxLength = 6,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "CURRENCY"
                })

            ' Unlike the fields above, the two image file names are not marked required; each is
            ' limited to 40 characters.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "SmallImageFileName",
                     .ColumnName = "SMALL_IMAGE_FILE_NAME",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Small Image File Name",
                     .Description = "Small Image File Name",
                     .IsValueType = True,
                     .MaxLength = 40,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "FILE_NAME"
                })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "LargeImageFileName",
                     .ColumnName = "LARGE_IMAGE_FILE_NAME",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Large Image File Name",
                     .Description = "Large Image File Name",
                     .IsValueType = True,
                     .MaxLength = 40,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "FILE_NAME"
                })

            ' The five user-defined fields have no MaxLength and no IsRequired, so the schema sets
            ' no length or required rule on them.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "UserDefinedField1",
                     .ColumnName = "USER_DEFINED_FIELD_1",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "User Defined Field 1",
                     .Description = "User Defined Field 1",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "varchar"
                })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "UserDefinedField2",
                     .ColumnName = "USER_DEFINED_FIELD_2",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "User Defined Field 2",
                     .Description = "User Defined Field 2",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "varchar"
                })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "UserDefinedField3",
                     .ColumnName = "USER_DEFINED_FIELD_3",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "User Defined Field 3",
                     .Description = "User Defined Field 3",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "varchar"
                })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "UserDefinedField4",
                     .ColumnName = "USER_DEFINED_FIELD_4",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "User Defined Field 4",
                     .Description = "User Defined Field 4",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "varchar"
                })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "UserDefinedField5",
                     .ColumnName = "USER_DEFINED_FIELD_5",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "User Defined Field 5",
                     .Description = "User Defined Field 5",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "varchar"
                })

            ' The property name ShortDescription maps to the differently named column
            ' WEB_SHORT_DESCRIPTION.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "ShortDescription",
                     .ColumnName = "WEB_SHORT_DESCRIPTION",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Short Description",
                     .Description = "Short Description",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .TypeRef = "varchar"
                })

            ' RateStructure is a code property typed as OrderDetailRateStructure rather than a
            ' plain string, so its value is resolved against a code list.
            Dim rateStructureInfo As New CodePropertyInfo With
                {
                     .Name = "RateStructure",
                     .ColumnName = "RATE_STRUCTURE",
                     .IsValueType = True,
                     .PropertyType = PropertyTypeEnum.CodeProperty,
                     .Type = GetType(OrderDetailRateStructure),
                     .Caption = "Rate Structure",
                     .Description = "Rate Structure",
                     .AccessModifier = AccessModifiers.[Private]
                }
            ' The code lookup is parameterized by the row's PRODUCT_ID, so the valid rate
            ' structures depend on the product in that row.
            rateStructureInfo.Parameters.Add(New CodeParameter("ProductId", "PRODUCT_ID", True))
            .Add(rateStructureInfo)

            ' PricingInfo exposes a child list of membership renewal price view rows for each
            ' related product; it is a list property, so no column is mapped.
            Dim pricingInfo As New ListPropertyInfo With
                {
                     .Name = "PricingInfo",
                     .Type = GetType(IWebMembershipRenewalProdPriceViewList),
                     .PropertyType = Enumerations.PropertyTypeEnum.ListProperty,
                     .Caption = "Pricing Information",
                     .Description = "Pricing Information",
                     .IsValueType = False
                }
            ' The relationship links parent and child on ProductId, RateStructure and
            ' CurrencyCode; SourceObjectPrevails means this row's values take precedence over the
            ' child's, and the Composite type ties the child list to its parent row.
            With pricingInfo.Relationship
                .TargetCollectionInterface = GetType(IWebMembershipRenewalProdPriceViewList)
                ' MinOccurs and MaxOccurs are both 0 here.
                .MinOccurs = 0
                .MaxOccurs = 0
                .Add(New RelationshipPair("ProductId", "ProductId", True, ValuePropogationFlags.SourceObjectPrevails))
                .Add(New RelationshipPair("RateStructure", "RateStructure", True, ValuePropogationFlags.SourceObjectPrevails))
                .Add(New RelationshipPair("CurrencyCode", "CurrencyCode", True, ValuePropogationFlags.SourceObjectPrevails))
                .RelationshipType = RelationshipTypeEnum.Composite
            End With
            pricingInfo.AccessModifier = AccessModifiers.[Private]
            .Add(pricingInfo)

            ' IsSelected and the properties that follow set no ColumnName, unlike the view-backed
            ' properties above.
            .Add(New BooleanValuePropertyInfo With
                {
                     .Name = "IsSelected",
                     .Type = GetType(Boolean),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Is Selected",
                     .Description = "Is Selected",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private]
                    })

            ' DefaultPrice holds a decimal price, and DefaultPriceFormatted below holds a string
            ' beside it.
            .Add(New DecimalValuePropertyInfo With
                {
                     .Name = "DefaultPrice",
                     .Type = GetType(Decimal),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Default Price",
                     .Description = "Default Price",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private]
                    })

            .Add(New StringValuePropertyInfo With
                {
                     .Name = "DefaultPriceFormatted",
                     .Type = GetType(String),
                     .PropertyType = PropertyTypeEnum.DataProperty,
                     .Caption = "Default Price Formatted",
                     .Description = "Default Price Formatted",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private]
                    })

            ' RateCodeLookup holds an ICode object rather than a scalar.
            .Add(New ObjectValuePropertyInfo With
                {
                     .Name = "RateCodeLookup",
                     .Type = GetType(ICode),
                     .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                     .Caption = "Rate Code Lookup",
                     .Description = "Rate Code Lookup",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private]
                    })

            ' OrderNo and OrderLineNo close the schema; OrderLineNo defaults to 0.
            .Add(New StringValuePropertyInfo With
                {
                     .Name = "OrderNo",
                     .Type = GetType(String),
                     .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                     .Caption = "OrderNo",
                     .Description = "",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private]
                    })

            .Add(New IntegerValuePropertyInfo With
                {
                     .Name = "OrderLineNo",
                     .Type = GetType(Integer),
                     .PropertyType = Enumerations.PropertyTypeEnum.DataProperty,
                     .Caption = "OrderLineNo",
                     .Description = "",
                     .IsValueType = True,
                     .AccessModifier = AccessModifiers.[Private],
                     .DefaultValue = 0
                    })
        End With

        ' Registers the finished schema with the collection so the base class can use its column
        ' mappings and rules.
        Me.Schemas.Add(schema)

    End Sub

#End Region

#Region " Static Methods "

    ''' <summary>
    ''' Returns property descriptors for the concrete item type without needing an instance, for
    ''' example for binding setup.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim APIType As System.Type = App.GetAPITypeForInterface(GetType(IWebMembershipRenewalRelatedProductView))
        ' FlattenHierarchy lets GetMethod find a public static PropertyDescriptors declared on a
        ' base class of the item type, not only on the type itself.
        Dim mthdPropertyDescriptors As Reflection.MethodInfo = APIType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
        If mthdPropertyDescriptors Is Nothing Then
            ' When the item type offers no such method, standard reflection-based descriptors for
            ' the type are returned instead.
            Return System.ComponentModel.TypeDescriptor.GetProperties(APIType)
        Else
            ' The method is static and takes no arguments, so it is invoked with no target and no
            ' parameters and its result is cast to the descriptor collection.
            Return DirectCast(mthdPropertyDescriptors.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If
    End Function

#End Region

End Class
End Namespace
