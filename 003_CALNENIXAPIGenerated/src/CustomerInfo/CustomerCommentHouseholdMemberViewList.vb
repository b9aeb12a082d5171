' Holds a bindable list of customer comment household member view items and supplies the schema
' that maps their properties onto the CUS_COMMENT_HH_MEMBER_VW database view. InitializeClass
' resolves the list and item types from their interfaces through App. InitializeSchema describes
' each column, and Fill narrows loading to a single comment id before calling the base Fill. The
' typed Item, Add, AddNew, CreateNew and Remove members only cast between the item interface and
' IBusinessObject around the base collection calls. The shared PropertyDescriptors hands off to
' the item type's own descriptor method when one exists.
Option Strict On
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports System.Reflection
Imports System.Linq
Imports CALNENIX.Shared
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.CustomerInfo
Namespace CustomerInfo
    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of Customer Comment Household Member View objects")>
    Public Class CustomerCommentHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements ICustomerCommentHouseholdMemberViewList

#Region "Constructors"

        Public Sub New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        'serialize and deserialize
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Overrides"

        ''' <summary>
        ''' Sets the identity the base collection works with: the list and item interfaces and the
        ''' concrete types App maps them to.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' A name that is already set is kept, and only an empty one gets the default.
            If Me.Name.Length = 0 Then
                Me.Name = "CustomerCommentHouseholdMemberViewList"
            End If
            CALNENIXNamespace = NamespaceEnum.CustomerInfo
            _ListInterface = GetType(ICustomerCommentHouseholdMemberViewList)
            ' The concrete types come from App's interface mapping rather than from this class.
            ' Whatever type is registered for each interface is the one used.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerCommentHouseholdMemberView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region

#Region "Indexer"

        Public Overloads ReadOnly Property Item(ByVal nIndex As Integer) As ICustomerCommentHouseholdMemberView Implements ICustomerCommentHouseholdMemberViewList.Item
            Get
                ' An out-of-range index gives Nothing instead of an exception. With 3 items, -1
                ' and 3 both return Nothing, while 0 to 2 return items. And evaluates both
                ' comparisons, which has no side effect here.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), ICustomerCommentHouseholdMemberView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

#End Region

#Region "Public Methods"

        ''' <summary>
        ''' Loads only the rows that belong to one comment id.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal CustomerCommentId As Long) Implements ICustomerCommentHouseholdMemberViewList.Fill
            ' Reset clears earlier criteria first, so this call does not combine with a previous
            ' filter.
            Filter.Reset()

            ' The id is added as text, so 1024 becomes "1024". The key must match the Name of the
            ' CustomerCommentId schema entry below.
            Filter.Add("CustomerCommentId", CStr(CustomerCommentId))

            ' The parameterless base Fill then runs with this single criterion.
            Fill()

        End Sub
#End Region

#Region "APIGenerated Methods"

        Public Overloads Function Add(ByVal Item As ICustomerCommentHouseholdMemberView) As Integer Implements ICustomerCommentHouseholdMemberViewList.Add
            MyBase.Add(CType(Item, IBusinessObject))
            ' Returns Count - 1 as the new item's position, so a list that grows from two items to
            ' three returns 2.
            Return Me.Count - 1
        End Function

        Public Overloads Function AddNew() As ICustomerCommentHouseholdMemberView Implements ICustomerCommentHouseholdMemberViewList.AddNew
            ' DirectCast throws InvalidCastException if the base produces an object that does not
            ' implement the item interface.
            Return DirectCast(MyBase.AddNew(), ICustomerCommentHouseholdMemberView)
        End Function

        Public Overloads Function CreateNew() As ICustomerCommentHouseholdMemberView Implements ICustomerCommentHouseholdMemberViewList.CreateNew
            Dim NewItem As IBusinessObject
            NewItem = BaseCreateNew()
            ' Flags the object as new before handing it out.
            NewItem.IsNewObjectFlag = True
            Return DirectCast(NewItem, ICustomerCommentHouseholdMemberView)
        End Function

        Public Overloads Sub Remove(ByVal Item As ICustomerCommentHouseholdMemberView) Implements ICustomerCommentHouseholdMemberViewList.Remove
            ' CType throws for an item that does not implement IBusinessObject.
            MyBase.Remove(CType(Item, IBusinessObject))
        End Sub

        ''' <summary>
        ''' Describes the view's columns for the base collection, and the schema is registered only
        ''' after every property has been added.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim lcol_Schema As ISchema

            lcol_Schema = New Schema
            lcol_Schema.Name = _ListInterface.FullName
            lcol_Schema.ItemCaption = "Customer Comment Household Member View"
            lcol_Schema.TableName = "CUS_COMMENT_HH_MEMBER_VW"

            ' CBool("False") evaluates to False, so this list does not use the primary search
            ' group.
            lcol_Schema.UsePrimarySearchGroup = CBool("False")
            ' Marks TableName as a view rather than a table.
            lcol_Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            Dim m_objPropertyInfoCustomerHouseholdMemberId As LongValuePropertyInfo = New LongValuePropertyInfo With
            {
                .Name = "CustomerHouseholdMemberId",
                .ColumnName = "CUS_HH_MEMBER_ID",
                .Type = GetType(Int64),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Customer Household Member Id",
                .Description = "Customer Household Member Id",
                .IsValueType = True,
                .IsRequired = True,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "NUMERIC_ID"
            }
            lcol_Schema.Add(m_objPropertyInfoCustomerHouseholdMemberId)
            ' Customer id strings take their MaxLength from the runtime CustomerIDLength, are
            ' upper-cased, and are left-padded with '0'. MasterCustomerId below follows the same
            ' rules.
            Dim m_objPropertyInfoCustomerHouseholdId As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "CustomerHouseholdId",
                .ColumnName = "CUS_HOUSEHOLD_ID",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Customer Household Id",
                .Description = "Customer Household Id",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .PaddingDirection = StringPaddingDirectionEnum.Left,
                .PaddingCharacter = "0"c,
                .PaddingPrefix = "",
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "CUSTOMER_ID"
            }
            lcol_Schema.Add(m_objPropertyInfoCustomerHouseholdId)
            Dim m_objPropertyInfoLastFirstName As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "LastFirstName",
                .ColumnName = "LAST_FIRST_NAME",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Household Member",
                .Description = "Last First Name",
                .IsValueType = True,
                .MaxLength = 80,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "FULL_NAME"
            }
            lcol_Schema.Add(m_objPropertyInfoLastFirstName)
            ' Organization and unit ids allow at most 8 characters and are upper-cased.
            Dim m_objPropertyInfoOrganizationId As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "OrganizationId",
                .ColumnName = "ORG_ID",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Organization Id",
                .Description = "Organization Id",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 8,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "ORG"
            }
            lcol_Schema.Add(m_objPropertyInfoOrganizationId)
            Dim m_objPropertyInfoOrganizationUnitId As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "OrganizationUnitId",
                .ColumnName = "ORG_UNIT_ID",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Organization Unit Id",
                .Description = "Organization Unit Id",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 8,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "ORG"
            }
            lcol_Schema.Add(m_objPropertyInfoOrganizationUnitId)
            Dim m_objPropertyInfoMasterCustomerId As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "MasterCustomerId",
                .ColumnName = "MASTER_CUSTOMER_ID",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Master Customer Id",
                .Description = "Master Customer Id",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = CInt(App.ApplicationRuntimeParameters.CustomerIDLength),
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .PaddingDirection = StringPaddingDirectionEnum.Left,
                .PaddingCharacter = "0"c,
                .PaddingPrefix = "",
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "CUSTOMER_ID"
            }
            lcol_Schema.Add(m_objPropertyInfoMasterCustomerId)

            Dim m_objPropertyInfoSubCustomerId As IntegerValuePropertyInfo = New IntegerValuePropertyInfo With
            {
                .Name = "SubCustomerId",
                .ColumnName = "SUB_CUSTOMER_ID",
                .Type = GetType(Int32),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Sub Customer Id",
                .Description = "Sub Customer Id",
                .IsValueType = True,
                .IsRequired = True,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "SUB_SEQUENCE"
            }
            lcol_Schema.Add(m_objPropertyInfoSubCustomerId)
            ' Comments is required and allows up to 4000 characters.
            Dim m_objPropertyInfoComments As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "Comments",
                .ColumnName = "COMMENTS",
                .Type = GetType(String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Comment",
                .Description = "Comments",
                .IsValueType = True,
                .IsRequired = True,
                .MaxLength = 4000,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "COMMENTS_EXTRA_LONG"
            }
            lcol_Schema.Add(m_objPropertyInfoComments)

            ' Usernamewithid has an 8000-character limit and shares the caption "User" with
            ' AddedByUserId.
            Dim m_objPropertyInfoUsernamewithid As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "Usernamewithid",
                .ColumnName = "USERNAMEWITHID",
                .Type = GetType(System.String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "User",
                .Description = "Usernamewithid",
                .IsValueType = True,
                .MaxLength = 8000,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "varchar"
            }
            lcol_Schema.Add(m_objPropertyInfoUsernamewithid)

            ' AddedOn reads the ADDDATE column and is required, with an empty Description.
            Dim m_objPropertyInfoAddedOn As DateValuePropertyInfo = New DateValuePropertyInfo With
            {
                .Name = "AddedOn",
                .ColumnName = "ADDDATE",
                .Type = GetType(System.DateTime),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Date",
                .Description = "",
                .IsValueType = True,
                .IsRequired = True,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "datetime"
            }
            lcol_Schema.Add(m_objPropertyInfoAddedOn)

            ' CustomerCommentId is the only entry with a KeyPosition, and its Name is the filter
            ' key Fill uses. MaxValue 999999999999 is larger than Int32's 2,147,483,647, so the
            ' literal is typed Long, which matches the Int64 type.
            Dim m_objPropertyInfoCustomerCommentId As LongValuePropertyInfo = New LongValuePropertyInfo With
            {
                .Name = "CustomerCommentId",
                .ColumnName = "CUS_COMMENT_ID",
                .Type = GetType(Int64),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "Customer Comment Id",
                .Description = "",
                .IsValueType = True,
                .KeyPosition = 1,
                .MinValue = 0,
                .MaxValue = 999999999999,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "NUMERIC_ID"
            }
            lcol_Schema.Add(m_objPropertyInfoCustomerCommentId)

            ' AddedByUserId maps the ADDOPER column and is upper-cased, with no MaxLength given.
            Dim m_objPropertyInfoAddedByUserId As StringValuePropertyInfo = New StringValuePropertyInfo With
            {
                .Name = "AddedByUserId",
                .ColumnName = "ADDOPER",
                .Type = GetType(System.String),
                .PropertyType = PropertyTypeEnum.DataMember,
                .Caption = "User",
                .Description = "",
                .IsValueType = True,
                .Capitalization = CapitalizationRuleEnum.UpperCase,
                .AccessModifier = AccessModifiers.Public,
                .TypeRef = "USER_ID"
            }
            lcol_Schema.Add(m_objPropertyInfoAddedByUserId)

            ' CommentTypeCode is a code-list member of type AppCode rather than a plain value.
            Dim m_objPropertyInfoCommentTypeCode As CodePropertyInfo = New CodePropertyInfo With
            {
                .Name = "CommentTypeCode",
                .ColumnName = "COMMENT_TYPE_CODE",
                .IsValueType = True,
                .PropertyType = PropertyTypeEnum.CodeListMember,
                .Type = GetType(AppCode),
                .Caption = "Comment Type",
                .Description = "Comment Type",
                .IsRequired = True,
                .AccessModifier = AccessModifiers.Public
            }
            ' The Type and SUBSYSTEM parameters select which code list supplies COMMENT_TYPE_CODE
            ' values: COMMENT_TYPE within CUS.
            m_objPropertyInfoCommentTypeCode.Parameters.Add(New CodeParameter("Type", "COMMENT_TYPE", False))
            m_objPropertyInfoCommentTypeCode.Parameters.Add(New CodeParameter("SUBSYSTEM", "CUS", False))
            lcol_Schema.Add(m_objPropertyInfoCommentTypeCode)

            ' Added last so the base sees the complete column set.
            Schemas.Add(lcol_Schema)

        End Sub

#End Region

#Region "PropertyDescriptors"

        ''' <summary>
        ''' Returns descriptors for the item type, not for the list.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

            Dim itemType As Type = App.GetAPITypeForInterface(GetType(ICustomerCommentHouseholdMemberView))
            ' FlattenHierarchy together with Static lets an inherited public shared
            ' PropertyDescriptors method be found as well.
            Dim mi As MethodInfo = itemType.GetMethod("PropertyDescriptors", BindingFlags.FlattenHierarchy Or BindingFlags.Public Or BindingFlags.Static)
            If mi Is Nothing Then
                ' Fallback when the item type has no such method: plain TypeDescriptor properties,
                ' with no ordering applied here.
                Return TypeDescriptor.GetProperties(itemType)
            End If

            ' Invoke with Nothing as both target and arguments calls the shared, parameterless
            ' method, and the result is cast to PropertyDescriptorCollection.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)

        End Function
#End Region

    End Class 'CustomerCommentHouseholdMemberViewList
End Namespace
