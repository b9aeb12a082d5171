' Holds rows of the household-member disinterest view, and InitializeSchema maps each property to
' a column of FND_FUNDING_DISINTEREST_HH_MEMBER_VW. InitializeClass records the list and item
' interfaces and resolves their concrete types through App.GetAPITypeForInterface, so the item
' class is never named directly. Fill(FundRaisingCustomerDisinterestId) resets the filter to that
' single criterion before loading. The typed Item, Add, AddNew, CreateNew and Remove members wrap
' the base collection using the item interface type.
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' A collection Fund Raising Funding Disinterest Household Member View objects
    ''' </summary>
    <Serializable()> _
    <Bindable(True)> <ComponentModel.ListBindable(True)>
   <Description("A collection of Fund Raising Funding Disinterest Household Member View objects")> _
    Public Class FundRaisingFundingDisinterestHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements IFundRaisingFundingDisinterestHouseholdMemberViewList

#Region " Constructors "

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region


#Region "Properties and Methods"


        Protected Overrides Sub InitializeClass()
            ' Only an empty Name gets the default, so a name that is already set is kept. Name
            ' must not be Nothing here, because .Length on Nothing throws.
            If Me.Name.Length = 0 Then Me.Name = "FundRaisingFundingDisinterestHouseholdMemberViewList"
            Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
            Me._ListInterface = GetType(IFundRaisingFundingDisinterestHouseholdMemberViewList)
            ' Each concrete type is resolved from its interface field, so the interface must be
            ' assigned on the line before it.
            Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
            Me._ItemInterface = GetType(IFundRaisingFundingDisinterestHouseholdMemberView)
            Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
        End Sub


        ''' <summary>
        ''' Returns Nothing instead of failing on a bad index. With three items, indices 0 to 2
        ''' return rows, while -1 or 3 return Nothing.
        ''' </summary>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingFundingDisinterestHouseholdMemberView
            Get
                If (nIndex >= 0) And (nIndex < Me.Items.Count) Then

                    Return CType(MyBase.Item(nIndex), IFundRaisingFundingDisinterestHouseholdMemberView)

                Else

                    Return Nothing

                End If

            End Get
        End Property

        Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerDisinterestId As Long)

            ' The filter is reset and then given only the id criterion; the parameterless Fill
            ' runs after both steps.
            Me.Filter.Reset()
            ' The filter is on the one column the schema marks with KeyPosition 1.
            Me.Filter.Add("FundRaisingCustomerDisinterestId", FundRaisingCustomerDisinterestId)

            Fill()

        End Sub

        Public Shadows Function Add(ByVal Item As IFundRaisingFundingDisinterestHouseholdMemberView) As Integer


            MyBase.Add(Item)

            ' Count - 1 is the last position, so adding to a list of two items returns 2. This is
            ' the added item's index only if MyBase.Add appends at the end.
            Return Me.Count - 1

        End Function

        Public Overloads Function AddNew() As IFundRaisingFundingDisinterestHouseholdMemberView

            Return MyBase.AddNew()

        End Function

        Public Overloads Function CreateNew() As IFundRaisingFundingDisinterestHouseholdMemberView

            ' Unlike AddNew, this method does not itself call Add; it flags the created item as
            ' new and returns it to the caller.
            Dim Item As IBusinessObject = MyBase.BaseCreateNew
            Item.IsNewObjectFlag = True

            Return Item

        End Function

        Public Shadows Sub Remove(ByVal Item As IFundRaisingFundingDisinterestHouseholdMemberView)

            MyBase.Remove(Item)

        End Sub

#End Region

        ''' <summary>
        ''' Builds the list's single schema in this order: table settings, then one property info
        ''' per view column, then registration in Schemas.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema = New Schema()

            ' Uses _ListInterface from InitializeClass; if it is still Nothing, .FullName throws.
            Schema.Name = _ListInterface.FullName
            Schema.ItemCaption = "Fund Raising Funding Disinterest Household Member View"
            Schema.TableName = "FND_FUNDING_DISINTEREST_HH_MEMBER_VW"
            ' UsePrimarySearchGroup takes the string "False", not a Boolean.
            Schema.UsePrimarySearchGroup = "False"
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View
            Dim pInfo As LongValuePropertyInfo

            ' CustomerHouseholdMemberId


            pInfo = New LongValuePropertyInfo
            ' Each entry gets a new instance, so later assignments never alter an object already
            ' passed to Schema.Add. Name must equal the getter key on the item class.
            With pInfo
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                ' The cap is twelve nines here, while FundRaisingCustomerDisinterestId below is
                ' capped at 999999999.
                .MaxValue = CType(999999999999, Long)
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pInfo)
            Dim pInfoString As StringValuePropertyInfo

            ' CustomerHouseholdId


            pInfoString = New StringValuePropertyInfo
            With pInfoString
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' MaxLength is read from the runtime parameters each time the schema is built.
                ' MasterCustomerId repeats this setting and the same padding rules.
                .MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' Asks for left padding with the character '0' and an empty PaddingPrefix; the
                ' property info type applies the padding.
                .PaddingDirection = StringPaddingDirectionEnum.Prefix
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pInfoString)
            ' LastFirstName


            pInfoString = New StringValuePropertyInfo
            With pInfoString
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Last First Name"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "FULL_NAME"
            End With
            Schema.Add(pInfoString)

            ' FundRaisingCustomerDisinterestId


            pInfo = New LongValuePropertyInfo
            With pInfo
                .Name = "FundRaisingCustomerDisinterestId"
                .ColumnName = "FND_CUSTOMER_DISINTEREST_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Fund Raising Customer Disinterest Id"
                .Description = "Fund Raising Customer Disinterest Id"
                .IsValueType = True
                .IsRequired = True
                CType(pInfo, LongValuePropertyInfo).KeyPosition = CType(1, Integer)
                CType(pInfo, LongValuePropertyInfo).MaxValue = CType(999999999, Long)
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "NUMERIC_ID"
            End With
            Schema.Add(pInfo)
            ' MasterCustomerId


            pInfoString = New StringValuePropertyInfo
            With pInfoString
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Prefix
                .PaddingCharacter = "0"c
                .PaddingPrefix = String.Empty
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "CUSTOMER_ID"
            End With
            Schema.Add(pInfoString)
            Dim pInfoInteger As IntegerValuePropertyInfo

            ' SubCustomerId


            pInfoInteger = New IntegerValuePropertyInfo
            With pInfoInteger
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = CType(999, Integer)
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "SUB_SEQUENCE"
            End With
            Schema.Add(pInfoInteger)
            ' Comments


            pInfoString = New StringValuePropertyInfo
            With pInfoString
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.Normal
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = 255
                .AccessModifier = AccessModifiers.PublicData
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            Schema.Add(pInfoString)
            Dim pInfoCode As CodePropertyInfo

            ' FundingDisinterestCode


            pInfoCode = New CodePropertyInfo
            ' The only CodeValue entry. Its Type and SUBSYSTEM parameters are FUNDING_DISINTEREST
            ' and FND.
            With pInfoCode
                .Name = "FundingDisinterestCode"
                .ColumnName = "FUNDING_DISINTEREST_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Funding Disinterest"
                .Description = "Funding Disinterest"
                .IsRequired = True
                .AccessModifier = AccessModifiers.PublicData
                .Parameters.Add(New CodeParameter("Type", "FUNDING_DISINTEREST", False))
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
            End With
            Schema.Add(pInfoCode)

            Schemas.Add(Schema)

        End Sub

        Public Shared Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection

            Dim API_type As Type = App.GetAPITypeForInterface(GetType(IFundRaisingFundingDisinterestHouseholdMemberView))
            ' FlattenHierarchy also matches an inherited shared method. GetMethod throws
            ' AmbiguousMatchException if more than one overload of that name exists.
            Dim PropertyDescriptors_method As Reflection.MethodInfo = API_type.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)

            If PropertyDescriptors_method Is Nothing Then
                ' With no such method, every property TypeDescriptor reports is returned, without
                ' the bindable filter or the fixed order.
                Return TypeDescriptor.GetProperties(API_type)
            Else
                ' Both arguments are Nothing because the method is shared and takes no parameters.
                ' The Object result converts implicitly to PropertyDescriptorCollection.
                Return PropertyDescriptors_method.Invoke(Nothing, Nothing)
            End If

        End Function

    End Class

End Namespace
