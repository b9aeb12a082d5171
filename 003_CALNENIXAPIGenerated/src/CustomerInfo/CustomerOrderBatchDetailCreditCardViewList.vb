' Provides a typed, bindable collection of customer order batch credit card view rows, backed by
' the database view CUS_ORDER_BATCH_DETAIL_CREDIT_CARD_VW. InitializeClass records the list and
' item interfaces and resolves their concrete types through Global.App, and InitializeSchema then
' describes every column of the view. The seven-argument Fill turns key values into Filter entries
' and hands the load to the base parameterless Fill. The Item, Add, AddNew, CreateNew and Remove
' members wrap the base collection and cast results to ICustomerOrderBatchDetailCreditCardView.
Imports CALNENIX.API.CustomerInfo
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace CustomerInfo
    ''' <summary>
    ''' Serializable is paired with the SerializationInfo constructor below, and the ListBindable
    ''' and Bindable attributes mark the list as a data-binding source.
    ''' </summary>
    <Serializable(), System.ComponentModel.ListBindable(True), System.ComponentModel.Bindable(True), System.ComponentModel.Description("A collection of Customer Order Batch Detail Credit Card View objects")>
    Public Class CustomerOrderBatchDetailCreditCardViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements ICustomerOrderBatchDetailCreditCardViewList

#Region " Constructors "

        ''' <summary>
        ''' Creates an unscoped list. Organization values can still be supplied later through the
        ''' Filter used by Fill.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Passes the organization and unit straight to the base collection, which keeps whatever
        ''' scoping it applies to them.
        ''' </summary>
        Public Sub New(ByVal OrgId As String,
                       ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Builds the list as a named child of a parent business object. Because a name is supplied
        ''' here, InitializeClass leaves it as is instead of applying the default name.
        ''' </summary>
        Public Sub New(ByVal Name As String,
                       ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' This is the deserialization constructor that .NET serialization calls for a Serializable
        ''' type. All of its work is delegated to the base class.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo,
                       ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region " Class Properties "


#End Region

#Region " Class Methods "

        ''' <summary>
        ''' Sets up the class-level type metadata. InitializeSchema reads _ListInterface.FullName,
        ''' so this method must run before the schema is built, or that read would hit Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Applies the default name only when no name was given. A name passed through the
            ' (Name, ParentObject) constructor is therefore preserved.
            If Me.Name.Length = 0 Then Me.Name = "CustomerOrderBatchDetailCreditCardViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            ' Each interface is stored first and then mapped to its registered concrete type by
            ' Global.App. The concrete list and item classes therefore come from that registration
            ' and are not fixed in this file.
            _ListInterface = GetType(ICustomerOrderBatchDetailCreditCardViewList)
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(ICustomerOrderBatchDetailCreditCardView)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Typed indexer that returns Nothing for an out-of-range index instead of throwing.
        ''' Callers must check for Nothing.
        ''' </summary>
        Public Overloads ReadOnly Property Item(nIndex As Integer) As ICustomerOrderBatchDetailCreditCardView Implements ICustomerOrderBatchDetailCreditCardViewList.Item
            Get
                ' The bounds are checked against Items.Count. For a list of 3 items, indexes 0 to
                ' 2 return a cast item, while -1 or 3 return Nothing. The non-short-circuit And
                ' evaluates both comparisons, which does no harm here.
                If nIndex >= 0 And nIndex < [Items].Count Then
                    Return CType(MyBase.Item(nIndex), ICustomerOrderBatchDetailCreditCardView)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        ''' <summary>
        ''' Loads the rows for one complete key. The seven parameters match the seven KeyPosition
        ''' values 1 to 7 that InitializeSchema assigns, in the same order.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As String,
                                    ByVal OrganizationUnitId As String,
                                    ByVal MasterCustomerId As String,
                                    ByVal SubCustomerId As Integer,
                                    ByVal Batch As String,
                                    ByVal CustomerCreditCardProfileId As Long,
                                    ByVal ReceiptTypeCode As String)
            ' Clears any earlier criteria so that values from a previous Fill or manual Filter.Add
            ' calls do not combine with this key.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' Filter values are strings, so the numeric keys are converted with CStr, for example
            ' 0 becomes "0". An Integer or Long cannot be Nothing, so these two entries are always
            ' present, even at their default 0.
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            Filter.Add("Batch", Batch)
            Filter.Add("CustomerCreditCardProfileId", CStr(CustomerCreditCardProfileId))
            Filter.Add("ReceiptTypeCode", ReceiptTypeCode)
            ' Runs the base load with the Filter built above. Every column in the key is
            ' constrained, including any empty strings passed for the string keys.
            Me.Fill()
        End Sub

        ''' <summary>
        ''' Implements the interface Add, which returns an index, on top of the base Add.
        ''' </summary>
        Public Function Add(ByVal Item As ICustomerOrderBatchDetailCreditCardView) As Integer Implements ICustomerOrderBatchDetailCreditCardViewList.Add
            MyBase.Add(Item)
            ' Returns the index of the last position after the add. Adding to a list of 4 items
            ' gives Count 5, so the method returns 4.
            Return (Me.Count - 1)
        End Function

        ''' <summary>
        ''' Shadows the base AddNew so that the interface caller receives the typed item. The
        ''' creation itself is done by the base method.
        ''' </summary>
        Public Shadows Function AddNew() As ICustomerOrderBatchDetailCreditCardView Implements ICustomerOrderBatchDetailCreditCardViewList.AddNew
            Return CType(MyBase.AddNew(), ICustomerOrderBatchDetailCreditCardView)
        End Function

        ''' <summary>
        ''' Unlike AddNew, this obtains a child object from BaseCreateNew and flags it as new.
        ''' Nothing in this method adds the object to the list, so the caller decides what to do
        ''' with it.
        ''' </summary>
        Public Function CreateNew() As ICustomerOrderBatchDetailCreditCardView
            Dim ChildObject As IBusinessObject = MyBase.BaseCreateNew
            ' Marks the object as new through IsNewObjectFlag, set on the IBusinessObject
            ' reference before the cast.
            ChildObject.IsNewObjectFlag = True
            Return CType(ChildObject, ICustomerOrderBatchDetailCreditCardView)
        End Function

        ''' <summary>
        ''' Removes an item through the base collection. The typed parameter limits callers of the
        ''' interface to ICustomerOrderBatchDetailCreditCardView items.
        ''' </summary>
        Public Sub Remove(ByVal Item As ICustomerOrderBatchDetailCreditCardView) Implements ICustomerOrderBatchDetailCreditCardViewList.Remove
            MyBase.Remove(Item)
        End Sub

        ''' <summary>
        ''' Builds one ISchema describing the view's columns and registers it in Schemas. The order
        ''' of S.Add calls sets the order of the properties within the schema.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim S As ISchema = New Schema
            S.Name = _ListInterface.FullName
            S.ItemCaption = "Customer Order Batch Detail Credit Card View"
            S.TableName = "CUS_ORDER_BATCH_DETAIL_CREDIT_CARD_VW"

            ' CBool("False") evaluates to False, so the primary search group is turned off for
            ' this list.
            S.UsePrimarySearchGroup = CBool("False")
            ' The schema targets a database view rather than a table, matching the _VW table name
            ' above.
            S.DatabaseObjectType = DatabaseObjectTypeEnum.View

            Dim OrganizationIdInfo As New StringValuePropertyInfo
            With OrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' KeyPosition numbers the composite key: OrganizationId 1, OrganizationUnitId 2,
                ' MasterCustomerId 3, SubCustomerId 4, Batch 5, CustomerCreditCardProfileId 6 and
                ' ReceiptTypeCode 7. This is the same set of fields the seven-argument Fill
                ' filters on.
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            S.Add(OrganizationIdInfo)

            Dim OrganizationUnitIdInfo As New StringValuePropertyInfo
            With OrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            S.Add(OrganizationUnitIdInfo)

            Dim MasterCustomerIdInfo As New StringValuePropertyInfo
            With MasterCustomerIdInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 3
                ' The maximum length is read from the application's runtime parameters rather than
                ' fixed, so it follows the configured customer ID length.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                ' These settings describe left padding with the character "0" and no prefix. They
                ' go together with the uppercase rule and the configured length above.
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            S.Add(MasterCustomerIdInfo)

            Dim SubCustomerIdInfo As New IntegerValuePropertyInfo
            With SubCustomerIdInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                ' SubCustomerId is part of the key but does not set IsRequired, unlike keys 1, 2,
                ' 3 and 6. Batch, key 5, is the same.
                .KeyPosition = 4
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            S.Add(SubCustomerIdInfo)

            Dim BatchInfo As New StringValuePropertyInfo
            With BatchInfo
                .Name = "Batch"
                .ColumnName = "BATCH"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Batch"
                .Description = "Batch"
                .IsValueType = True
                .KeyPosition = 5
                ' Batch is a key column whose MaxLength of 8000 is much larger than the 8
                ' characters allowed for the organization keys.
                .MaxLength = 8000
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            S.Add(BatchInfo)

            Dim CustomerCreditCardProfileIdInfo As New LongValuePropertyInfo
            With CustomerCreditCardProfileIdInfo
                .Name = "CustomerCreditCardProfileId"
                .ColumnName = "CUS_CREDIT_CARD_PROFILE_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Customer Credit Card Profile Id"
                .Description = "Customer Credit Card Profile Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 6
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            S.Add(CustomerCreditCardProfileIdInfo)

            Dim ProfileDateInfo As New DateValuePropertyInfo
            With ProfileDateInfo
                .Name = "ProfileDate"
                .ColumnName = "PROFILE_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Profile Date"
                .Description = "Profile Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(ProfileDateInfo)

            Dim MerchantIdInfo As New StringValuePropertyInfo
            With MerchantIdInfo
                .Name = "MerchantId"
                .ColumnName = "MERCHANT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Merchant Id"
                .Description = "Merchant Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 30
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            S.Add(MerchantIdInfo)

            Dim CCReferenceInfo As New StringValuePropertyInfo
            With CCReferenceInfo
                .Name = "CCReference"
                .ColumnName = "CC_REFERENCE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                ' The caption shown for CC_REFERENCE is "Card Number", while its description keeps
                ' the name "CC Reference".
                .Caption = "Card Number"
                .Description = "CC Reference"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CREDIT_CARD_NUMBER"
            End With
            S.Add(CCReferenceInfo)

            Dim CCExpirationDateInfo As New DateValuePropertyInfo
            With CCExpirationDateInfo
                .Name = "CCExpirationDate"
                .ColumnName = "CC_EXPIRATION_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Expiration Date"
                .Description = "CC Expiration Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(CCExpirationDateInfo)

            Dim PartialCCAccountNumberInfo As New StringValuePropertyInfo
            With PartialCCAccountNumberInfo
                .Name = "PartialCCAccountNumber"
                .ColumnName = "PARTIAL_CC_ACCT_NO"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Partial CC Account Number"
                .Description = "Partial CC Account Number"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 19
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            S.Add(PartialCCAccountNumberInfo)

            Dim CCNameInfo As New StringValuePropertyInfo
            With CCNameInfo
                .Name = "CCName"
                .ColumnName = "CC_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Name"
                .Description = "CC Name"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            S.Add(CCNameInfo)

            Dim CCAddress1Info As New StringValuePropertyInfo
            With CCAddress1Info
                .Name = "CCAddress1"
                .ColumnName = "CC_ADDRESS_1"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Address 1"
                .Description = "CC Address 1"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_LINE"
            End With
            S.Add(CCAddress1Info)

            Dim CCCityInfo As New StringValuePropertyInfo
            With CCCityInfo
                .Name = "CCCity"
                .ColumnName = "CC_CITY"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC City"
                .Description = "CC City"
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Propercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ADDRESS_CITY"
            End With
            S.Add(CCCityInfo)

            Dim CCStateInfo As New StringValuePropertyInfo
            With CCStateInfo
                .Name = "CCState"
                .ColumnName = "CC_STATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC State"
                .Description = "CC State"
                .IsValueType = True
                .MaxLength = 40
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "STATE_CODE"
            End With
            S.Add(CCStateInfo)

            Dim CCPostalCodeInfo As New StringValuePropertyInfo
            With CCPostalCodeInfo
                .Name = "CCPostalCode"
                .ColumnName = "CC_POSTAL_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Postal"
                .Description = "CC Postal"
                .IsValueType = True
                .MaxLength = 15
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "POSTAL_CODE"
            End With
            S.Add(CCPostalCodeInfo)

            Dim CCCountryCodeInfo As New StringValuePropertyInfo
            With CCCountryCodeInfo
                .Name = "CCCountryCode"
                .ColumnName = "CC_COUNTRY_CODE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Country"
                .Description = "CC Country"
                .IsValueType = True
                .MaxLength = 5
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "COUNTRY_CODE"
            End With
            S.Add(CCCountryCodeInfo)

            Dim CCStartDateInfo As New DateValuePropertyInfo
            With CCStartDateInfo
                .Name = "CCStartDate"
                .ColumnName = "CC_START_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Start Date"
                .Description = "CC Start Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            S.Add(CCStartDateInfo)

            Dim CCIssuerNumberInfo As New IntegerValuePropertyInfo
            With CCIssuerNumberInfo
                .Name = "CCIssuerNumber"
                .ColumnName = "CC_ISSUER_NO"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "CC Issuer Number"
                .Description = "CC Issuer Number"
                .IsValueType = True
                ' Restricts the issuer number to the range 0 to 99999. Five digits is the widest
                ' value allowed.
                .MinValue = 0
                .MaxValue = 99999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            S.Add(CCIssuerNumberInfo)

            Dim ExpDateStringInfo As New StringValuePropertyInfo
            With ExpDateStringInfo
                .Name = "ExpDateString"
                ' EXP_DATE is exposed as a string property, separately from the Date-typed
                ' CCExpirationDate column.
                .ColumnName = "EXP_DATE"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Exp. Date"
                .Description = "Exp. Date"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "varchar"
            End With
            S.Add(ExpDateStringInfo)

            ' PaymentHandler is a code property typed as AppCode, so its values come from a code
            ' lookup rather than free text.
            Dim PaymentHandlerInfo As New CodePropertyInfo
            With PaymentHandlerInfo
                .Name = "PaymentHandler"
                .ColumnName = "PAYMENT_HANDLER"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                .Type = GetType(AppCode)
                .Caption = "Payment Handler"
                .Description = "Payment Handler"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                ' The lookup parameters are fixed literals ("PAYMENT_HANDLER" and "CCP") with the
                ' third argument False. They do not depend on other values in the row.
                .Parameters.Add(New CodeParameter("Type", "PAYMENT_HANDLER", False))
                .Parameters.Add(New CodeParameter("Subsystem", "CCP", False))
            End With
            S.Add(PaymentHandlerInfo)

            Dim ReceiptTypeCodeInfo As New CodePropertyInfo
            With ReceiptTypeCodeInfo
                .Name = "ReceiptTypeCode"
                .ColumnName = "RECEIPT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeProperty
                ' ReceiptTypeCode is both key position 7 and a code property whose values come
                ' from ReceiptTypeList. It is also the last argument Fill filters on.
                .Type = GetType(CALNENIX.API.Core.ReceiptTypeList)
                .Caption = "Type"
                .Description = "Receipt Type"
                .KeyPosition = 7
                .AccessModifier = AccessModifiers.Public
                ' ORG_ID and ORG_UNIT_ID are passed with column names as values and a True third
                ' argument. The two flag parameters that follow pass the literal "Y" with False.
                .Parameters.Add(New CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                .Parameters.Add(New CodeParameter("CREDIT_CARD_RECEIPT_FLAG", "Y", False))
                .Parameters.Add(New CodeParameter("ACTIVE_FLAG", "Y", False))
            End With
            S.Add(ReceiptTypeCodeInfo)

            ' This property and ReceiptTypeDescription are the only ones here without a
            ' ColumnName, so neither is tied to a column of the view.
            Dim AllowEditPropertiesInfo As New StringValuePropertyInfo
            With AllowEditPropertiesInfo
                .Name = "AllowEditProperties"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Allow Edit"
                .Description = "AllowEditProperties"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            S.Add(AllowEditPropertiesInfo)

            Dim ReceiptTypeDescriptionInfo As New StringValuePropertyInfo
            With ReceiptTypeDescriptionInfo
                .Name = "ReceiptTypeDescription"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataProperty
                .Caption = "Receipt Type Description"
                .Description = "ReceiptTypeDescription"
                .IsValueType = True
                .AccessModifier = AccessModifiers.Public
            End With
            S.Add(ReceiptTypeDescriptionInfo)

            ' The schema is registered only after every property has been added to it.
            Schemas.Add(S)

        End Sub

        ''' <summary>
        ''' Shared, so callers such as designers can get the item columns without creating a list.
        ''' The item type is resolved the same way as in InitializeClass.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim ItemType As Type
            Dim Method As System.Reflection.MethodInfo

            ItemType = Global.App.GetAPITypeForInterface(GetType(ICustomerOrderBatchDetailCreditCardView))
            ' Looks for a public static PropertyDescriptors method, including inherited ones
            ' because of FlattenHierarchy. If several public static overloads share that name,
            ' GetMethod throws AmbiguousMatchException.
            Method = ItemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, the standard TypeDescriptor view of its
            ' properties is used instead.
            If Method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(ItemType)
            Else
                ' The method is static and takes no parameters, so it is invoked with Nothing for
                ' both the target and the arguments. The result is cast to
                ' PropertyDescriptorCollection, and any other return type would make this cast
                ' fail.
                Return CType(Method.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function


#End Region

    End Class

End Namespace
