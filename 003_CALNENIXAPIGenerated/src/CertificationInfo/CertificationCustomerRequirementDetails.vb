' Describes and loads a list of certification customer requirement detail records. InitializeClass
' names the list and resolves the concrete list and item types from their interfaces through App.
' InitializeSchema reads the list interface that InitializeClass stored, then maps every column of
' the CRT_CUS_REQUIREMENT_DETAIL table, the lookup codes, the linked child lists and the fields
' that have no column. The typed Fill overload loads a filtered set: it resets the inherited
' Filter, adds the eight key values in key order and then calls the inherited parameterless Fill.
' The remaining members are typed wrappers that cast the base collection's results to the item
' interface.
Imports CALNENIX.API.Core

Namespace CertificationInfo
    ''' <summary>
    ''' ListBindable and Bindable are standard ComponentModel attributes that tell designers and
    ''' data-binding code this class can be bound as a list. Serializable, together with the
    ''' serialization constructor below, lets instances be serialized.
    ''' </summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of CertificationCustomerRequirementDetail objects.")> _
    Public Class CertificationCustomerRequirementDetails
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails


#Region " Constructors "

        ''' <summary>
        ''' Adds no setup of its own, so the name and types come only from InitializeClass.
        ''' </summary>
        Public Sub New()
        End Sub
        ''' <summary>
        ''' Hands the organization and organization unit to the base collection, which keeps them.
        ''' These are the same two values that lead the key (positions 1 and 2) in the schema.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Hands a name and an owning business object to the base. If the name is not empty,
        ''' InitializeClass keeps it rather than replacing it with the default.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' The serialization constructor, with the standard .NET signature. Deserializing a
        ''' Serializable type that takes part in custom serialization needs it, and it only forwards
        ''' the stored data to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


#End Region
#Region "Class Initialization"

        ''' <summary>
        ''' Fills in the identity of the list. InitializeSchema depends on this running first
        ''' because it reads _ListInterface.FullName, and that read would fail while _ListInterface
        ''' is still Nothing.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            ' Keeps any name that was already set and only puts in the class name when the current
            ' name is empty.
            If Me.Name.Length = 0 Then Me.Name = "CertificationCustomerRequirementDetails"
            ' Puts this collection in the CertificationInfo area of the application's namespace
            ' enumeration.
            Me.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.CertificationInfo
            _ListInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails)
            ' The concrete list type is looked up from the interface through App at run time and
            ' is never written into this class, so whatever type App maps to the interface is the
            ' one recorded.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail)
            ' The concrete item type is resolved the same way. PropertyDescriptors below does the
            ' same lookup for the item interface.
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region
#Region " Members and methods related to ICertificationCustomerRequirementDetails "

#Region "Properties"

        ''' <summary>
        ''' Gives typed, read-only access by position. An index outside the list returns Nothing
        ''' instead of throwing, so callers must check for Nothing.
        ''' </summary>
        Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails.Item
            Get
                ' Valid indexes run from 0 to Items.Count - 1. With three items, an index of 2
                ' returns the third item, while -1 or 3 skips the branch. Both checks are always
                ' evaluated because And does not short-circuit, which is harmless here since
                ' neither can throw.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The base returns an untyped item, and the cast to the detail interface
                    ' throws InvalidCastException if the stored object does not implement it.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail)
                End If
                ' Reached for any index that is out of range, including every index when the list
                ' is empty.
                Return Nothing
            End Get
        End Property

#End Region
#Region "Methods"

        ''' <summary>
        ''' Loads the rows that match one full key. The parameters come in the same order as schema
        ''' key positions 1 to 8: organization, unit, certification code, requirement, option
        ''' number, master customer, sub customer and application date.
        ''' </summary>
        Public Overridable Overloads Sub Fill(ByVal OrganizationId As System.String, ByVal OrganizationUnitId As System.String, ByVal CertificationCode As System.String, ByVal RequirementId As System.String, ByVal OptionNumber As System.Int32, ByVal MasterCustomerId As System.String, ByVal SubCustomerId As System.Int32, ByVal ApplicationDate As System.DateTime) Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails.Fill
            ' The filter is reset before the eight criteria are added, so the parameterless Fill
            ' runs with exactly the criteria set by this overload.
            Filter.Reset()
            Filter.Add("OrganizationId", OrganizationId)
            Filter.Add("OrganizationUnitId", OrganizationUnitId)
            Filter.Add("CertificationCode", CertificationCode)
            Filter.Add("RequirementId", RequirementId)
            ' Numeric criteria are passed as text, so an option number of 5 becomes "5".
            Filter.Add("OptionNumber", CStr(OptionNumber))
            Filter.Add("MasterCustomerId", MasterCustomerId)
            ' The sub customer number is turned into text the same way, so 0 becomes "0".
            Filter.Add("SubCustomerId", CStr(SubCustomerId))
            ' CStr on a Date follows the current culture's date format and leaves out the time
            ' when it is exactly midnight. The resulting text therefore depends on the culture and
            ' on whether the value carries a time of day.
            Filter.Add("ApplicationDate", CStr(ApplicationDate))
            ' Runs the inherited parameterless Fill with the criteria just added.
            Fill()
        End Sub

        ''' <summary>
        ''' Appends through the base and returns Count - 1 as the new item's index. The returned
        ''' value is the item's position only if the base adds at the end. For example, adding to a
        ''' list of four returns 4.
        ''' </summary>
        Public Function Add(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail) As Integer Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails.Add
            MyBase.Add(Item)
            Return Me.Count - 1
        End Function

        ''' <summary>
        ''' Lets the base create and insert a new item, then casts it to the detail interface. The
        ''' cast throws if the base returns an object that does not implement the interface.
        ''' </summary>
        Public Function AddNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails.AddNew
            Return CType(MyBase.AddNew(), CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail)
        End Function

        ''' <summary>
        ''' Builds an item through BaseCreateNew and marks it as new. This method itself never calls
        ''' Add, unlike AddNew, so putting the item into the list is up to the caller or the base.
        ''' </summary>
        Public Function CreateNew() As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails.CreateNew
            Dim oItem As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew
            ' The new-object flag is set here, so callers receive an item that is already marked
            ' as new.
            oItem.IsNewObjectFlag = True
            ' oItem is declared as the general business-object interface. Returning it as the
            ' detail interface is a narrowing conversion made at run time, and it throws
            ' InvalidCastException if the object does not implement that interface.
            Return oItem

        End Function

        ''' <summary>
        ''' Forwards to the base Remove with the typed item and adds no checks of its own.
        ''' </summary>
        Public Sub Remove(ByVal Item As CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail) Implements CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetails.Remove
            MyBase.Remove(Item)
        End Sub


#End Region


#End Region
#Region " Schema and CodeBehaviors "
        ''' <summary>
        ''' Builds one schema object, fills it with property descriptions and registers it with
        ''' Schemas at the end. Key positions 1 to 8 are spread across the property descriptions and
        ''' match the parameter order of the typed Fill.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim oSchema As CALNENIX.API.Core.ISchema = New CALNENIX.API.Core.Schema
            ' The schema is named after the full name of the list interface, which InitializeClass
            ' must already have stored.
            oSchema.Name = _ListInterface.FullName
            oSchema.ItemCaption = "Certification Customer Requirement Detail"
            ' Every property below that sets a ColumnName maps to a column of this table.
            oSchema.TableName = "CRT_CUS_REQUIREMENT_DETAIL"
            oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' Key part 1. It is required, limited to 8 characters and uppercased, and the same
            ' shape is used for the organization unit.
            Dim oOrganizationIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationIdInfo
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                ' Read-only on update, so once the row exists the value can no longer be changed.
                ' Only the organization, organization unit and certification code set this. The
                ' other key parts do not.
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 1
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationIdInfo)

            ' Key part 2. Apart from the name, column, caption and key position, its settings copy
            ' those of OrganizationId, including the "ORG" TypeRef.
            Dim oOrganizationUnitIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrganizationUnitIdInfo
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .IsReadOnly.OnUpdate = True
                .KeyPosition = 2
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORG"
            End With
            oSchema.Add(oOrganizationUnitIdInfo)

            ' Key part 5, an Int32 that Fill passes to the filter as text.
            Dim oOptionNumberInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oOptionNumberInfo
                .Name = "OptionNumber"
                .ColumnName = "OPTION_NUMBER"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Option Number"
                .Description = "This value property displays the option number."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 5
                ' Limited to five digits in either direction, from -99999 to 99999. The order line
                ' number below uses the same range.
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oOptionNumberInfo)

            ' Key part 6. Its length is not fixed in this class and is read from the application's
            ' runtime parameters each time the schema is built.
            Dim oMasterCustomerIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oMasterCustomerIdInfo
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Customer ID"
                .Description = "This value property displays the customer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 6
                ' MaxLength follows App.ApplicationRuntimeParameters.CustomerIDLength, so changing
                ' that parameter changes the allowed length without any change here.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                ' Left-side padding with '0' and an empty prefix. OrderNumber below uses the same
                ' direction and character but a prefix of "1".
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.FillLeft
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            oSchema.Add(oMasterCustomerIdInfo)

            ' Key part 7, the sub customer number.
            Dim oSubCustomerIdInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oSubCustomerIdInfo
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Sub ID"
                .Description = "This value property displays the subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 7
                ' Limited to 0 to 999, so negative values are outside the declared range.
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            oSchema.Add(oSubCustomerIdInfo)

            ' Required, but not part of the key. The key date is ApplicationDate, at position 8.
            Dim oRegistrationDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oRegistrationDateInfo
                .Name = "RegistrationDate"
                .ColumnName = "REGISTRATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Registration"
                .Description = "This value property displays the date of registration."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oRegistrationDateInfo)

            ' An Int64 product identifier. The ProductInfo list below joins on it.
            Dim oProductIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With oProductIdInfo
                .Name = "ProductId"
                .ColumnName = "PRODUCT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product ID"
                .Description = "This value property displays the product ID."
                .IsValueType = True
                .MinValue = 0L
                ' The range 0 to 999999999999 allows up to twelve digits. The transcript ID and
                ' concurrency ID use the same range.
                .MaxValue = 999999999999L
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oProductIdInfo)

            ' An optional string of up to 24 characters. Unlike ProductCode, it has no uppercase
            ' rule but shares the PRODUCT_CODE TypeRef.
            Dim oParentProductInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oParentProductInfo
                .Name = "ParentProduct"
                .ColumnName = "PARENT_PRODUCT"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Parent Product"
                .Description = "This value property displays the parent product."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(oParentProductInfo)

            ' An optional product code of up to 24 characters, with no capitalization rule set.
            Dim oProductCodeInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oProductCodeInfo
                .Name = "ProductCode"
                .ColumnName = "PRODUCT_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Product Code"
                .Description = "This value property displays the product code."
                .IsValueType = True
                .MaxLength = 24
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "PRODUCT_CODE"
            End With
            oSchema.Add(oProductCodeInfo)

            ' An optional subsystem code of up to 4 characters, uppercased.
            Dim oSubsystemInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oSubsystemInfo
                .Name = "Subsystem"
                .ColumnName = "SUBSYSTEM"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Subsystem"
                .Description = "This value property displays the subsystem."
                .IsValueType = True
                .MaxLength = 4
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "SUBSYSTEM_CODE"
            End With
            oSchema.Add(oSubsystemInfo)

            ' Required, up to 50 characters, with no capitalization rule.
            Dim oDescriptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oDescriptionInfo
                .Name = "Description"
                .ColumnName = "DESCRIPTION"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = "This value property displays the discription."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 50
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "MEDIUM_DESCRIPTION"
            End With
            oSchema.Add(oDescriptionInfo)

            ' A decimal credit amount with a default of zero. CEEarned below uses the same range,
            ' default and TypeRef.
            Dim oCECreditsInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oCECreditsInfo
                .Name = "CECredits"
                .ColumnName = "CE_CREDITS"
                .Type = GetType(System.Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "CE Credits"
                .Description = "This value property displays the CE credits."
                .IsValueType = True
                ' 0.0 is a Double literal. It is assigned as the default for a Decimal property,
                ' and the value is zero either way.
                .DefaultValue = 0.0
                ' The bounds are eighteen-digit Decimal literals (the D suffix), so the range is
                ' symmetric around zero.
                .MinValue = -999999999999999999D
                .MaxValue = 999999999999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CE_CREDIT"
            End With
            oSchema.Add(oCECreditsInfo)

            ' An optional date, with no required flag and no key position.
            Dim oCECreditDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oCECreditDateInfo
                .Name = "CECreditDate"
                .ColumnName = "CE_CREDIT_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "CE Credit Date"
                .Description = "This value property displays the date the CE credits were applied."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oCECreditDateInfo)

            ' An optional order number of up to 10 characters. It is one half of the join to
            ' OrderDetailInfo, together with OrderLineNumber.
            Dim oOrderNumberInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oOrderNumberInfo
                .Name = "OrderNumber"
                .ColumnName = "ORDER_NO"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Number"
                .Description = "This value property displays the order number."
                .IsValueType = True
                .MaxLength = 10
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.FillLeft
                .PaddingCharacter = "0"c
                ' Unlike MasterCustomerId, padding here is configured with a non-empty prefix,
                ' "1".
                .PaddingPrefix = "1"
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "ORDER_NO"
            End With
            oSchema.Add(oOrderNumberInfo)

            ' The second half of the order link. It is an Int32 with the same five-digit signed
            ' range as OptionNumber.
            Dim oOrderLineNumberInfo As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With oOrderLineNumberInfo
                .Name = "OrderLineNumber"
                .ColumnName = "ORDER_LINE_NO"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Line"
                .Description = "This value property displays the order line number."
                .IsValueType = True
                .MinValue = -99999
                .MaxValue = 99999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "numeric"
            End With
            oSchema.Add(oOrderLineNumberInfo)

            ' An optional date, with no required flag and no key position.
            Dim oOrderDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oOrderDateInfo
                .Name = "OrderDate"
                .ColumnName = "ORDER_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Order Date"
                .Description = "This value property displays the order date."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oOrderDateInfo)

            ' A Boolean with the YES_NO TypeRef. AcceptedFlag and AddToTranscriptFlag use the same
            ' type and TypeRef.
            Dim oCompletedFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oCompletedFlagInfo
                .Name = "CompletedFlag"
                .ColumnName = "COMPLETED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Completed"
                .Description = "This value property allows for the setting of the Completed flag."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oCompletedFlagInfo)

            ' Its caption, "Completed", is the same as the caption of CompletedFlag, so the two
            ' can only be told apart on screen by context.
            Dim oCompletedDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oCompletedDateInfo
                .Name = "CompletedDate"
                .ColumnName = "COMPLETED_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Completed"
                .Description = "This value property displays the Completed date."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oCompletedDateInfo)

            ' An optional Boolean flag with the YES_NO TypeRef.
            Dim oAcceptedFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oAcceptedFlagInfo
                .Name = "AcceptedFlag"
                .ColumnName = "ACCEPTED_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Accepted"
                .Description = "This value property allows for the setting of the Accepted flag."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oAcceptedFlagInfo)

            ' An Int64 in the twelve-digit range. TrnCusTranscriptInfo joins on it.
            Dim oTranscriptCustomerTranscriptIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With oTranscriptCustomerTranscriptIdInfo
                .Name = "TranscriptCustomerTranscriptId"
                .ColumnName = "TRN_CUS_TRANSCRIPT_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Transcript ID"
                .Description = "This value property displays the transcript customer's transcript ID."
                .IsValueType = True
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            oSchema.Add(oTranscriptCustomerTranscriptIdInfo)

            ' An optional batch identifier of up to 10 characters, uppercased.
            Dim oUploadBatchIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oUploadBatchIdInfo
                .Name = "UploadBatchId"
                .ColumnName = "UPLOAD_BATCH_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Upload Batch"
                .Description = "This value property displays the upload batch ID."
                .IsValueType = True
                .MaxLength = 10
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "BATCH_ID"
            End With
            oSchema.Add(oUploadBatchIdInfo)

            ' An audit column mapped to ADDOPER. It is required, up to 20 characters and
            ' uppercased. The matching ChangedBy is not required.
            Dim oAddedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oAddedByInfo
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oAddedByInfo)

            ' An audit date mapped to ADDDATE, with no required flag.
            Dim oAddedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oAddedOnInfo
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oAddedOnInfo)

            ' An audit column mapped to MODOPER. It is optional, and otherwise shaped like
            ' AddedBy.
            Dim oChangedByInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oChangedByInfo
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With
            oSchema.Add(oChangedByInfo)

            ' An audit date mapped to MODDATE.
            Dim oChangedOnInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oChangedOnInfo
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oChangedOnInfo)

            ' An Int64 concurrency value mapped to CONCURRENCY_ID, with the same twelve-digit
            ' range as the other numeric IDs.
            Dim oConcurrencyIdInfo As New CALNENIX.API.Core.LongValuePropertyInfo
            With oConcurrencyIdInfo
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CONCURRENCY_ID"
            End With
            oSchema.Add(oConcurrencyIdInfo)

            ' A decimal with the same settings as CECredits, mapped to CE_EARNED.
            Dim oCEEarnedInfo As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With oCEEarnedInfo
                .Name = "CEEarned"
                .ColumnName = "CE_EARNED"
                .Type = GetType(System.Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "CE Earned"
                .Description = "This value property displays the CE earned."
                .IsValueType = True
                .DefaultValue = 0.0
                .MinValue = -999999999999999999D
                .MaxValue = 999999999999999999D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CE_CREDIT"
            End With
            oSchema.Add(oCEEarnedInfo)

            ' Up to 24 characters, uppercased. CourseInfo joins on it.
            Dim oCourseCodeInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCourseCodeInfo
                .Name = "CourseCode"
                .ColumnName = "COURSE_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Course Code"
                .Description = "This value property displays the course code."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oCourseCodeInfo)

            ' Uppercased with the CODE_CODE TypeRef like CourseCode, but no MaxLength is set for
            ' this property. ExamInfo joins on it.
            Dim oExamCodeInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oExamCodeInfo
                .Name = "ExamCode"
                .ColumnName = "EXAM_CODE"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Exam Code"
                .Description = "This value property displays the exam code."
                .IsValueType = True
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oExamCodeInfo)

            ' Like ExamCode, it has no MaxLength set here. Both TRNProgramInfo and ProgramInfo
            ' join on it.
            Dim oProgramIdInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oProgramIdInfo
                .Name = "ProgramId"
                .ColumnName = "PROGRAM_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "ProgramId"
                .Description = "This value property displays the program ID."
                .IsValueType = True
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "CODE_CODE"
            End With
            oSchema.Add(oProgramIdInfo)

            ' Key part 8, the last part of the key. It is the only date in the key.
            Dim oApplicationDateInfo As New CALNENIX.API.Core.DateValuePropertyInfo
            With oApplicationDateInfo
                .Name = "ApplicationDate"
                .ColumnName = "APPLICATION_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Application Date"
                .Description = "This value property displays the date of the application."
                .IsValueType = True
                .IsRequired = True
                ' This is the highest key position in the schema, so the eight parts run from
                ' OrganizationId at 1 to this date at 8.
                .KeyPosition = 8
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "datetime"
            End With
            oSchema.Add(oApplicationDateInfo)

            ' An optional Boolean flag with the YES_NO TypeRef.
            Dim oAddToTranscriptFlagInfo As New CALNENIX.API.Core.BooleanValuePropertyInfo
            With oAddToTranscriptFlagInfo
                .Name = "AddToTranscriptFlag"
                .ColumnName = "ADD_TO_TRANSCRIPT_FLAG"
                .Type = GetType(System.Boolean)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Add To Transcript"
                .Description = "This value property displays whether to add a transcript with the certification."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .TypeRef = "YES_NO"
            End With
            oSchema.Add(oAddToTranscriptFlagInfo)

            ' Key part 3, declared as a code property. Its Type is the CertificationCode code
            ' class, not a string.
            Dim oCertificationCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oCertificationCodeInfo
                .Name = "CertificationCode"
                .ColumnName = "CERTIFICATION_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.CertificationCode)
                .Caption = "Certification"
                .Description = "This code property displays the Certification code."
                .KeyPosition = 3
                .IsRequired = True
                ' This and the two organization parts are the only key columns marked read-only on
                ' update.
                .IsReadOnly.OnUpdate = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oCertificationCodeInfo)

            ' Key part 4, a code whose lookup takes a parameter from this row.
            Dim oRequirementIdInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oRequirementIdInfo
                .Name = "RequirementId"
                .ColumnName = "REQUIREMENT_ID"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.RequirementId)
                .Caption = "Requirement ID"
                .Description = "This code property displays the Requirement ID."
                .KeyPosition = 4
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                ' In every CodeParameter in this schema, the third argument is True when the
                ' second names a column of this table and False when it is a fixed value such as
                ' "CRT" or "TRN". Here the requirement lookup is tied to the row's
                ' CERTIFICATION_CODE.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("CertificationCode", "CERTIFICATION_CODE", True))
            End With
            oSchema.Add(oRequirementIdInfo)

            ' A required application code, looked up with two fixed parameters: subsystem CRT and
            ' type REQUIREMENT_TYPE.
            Dim oRequirementTypeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oRequirementTypeCodeInfo
                .Name = "RequirementTypeCode"
                .ColumnName = "REQUIREMENT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Requirement Type"
                .Description = "This code property displays the Requirement Type code."
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                ' Fixed values, marked False, so this lookup does not depend on any other column
                ' of the row.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "CRT", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "REQUIREMENT_TYPE", False))
            End With
            oSchema.Add(oRequirementTypeCodeInfo)

            ' An optional application code looked up under subsystem TRN with type GRADE.
            Dim oGradeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oGradeCodeInfo
                .Name = "GradeCode"
                .ColumnName = "GRADE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Grade"
                .Description = "This code property displays the Grade code."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "GRADE", False))
            End With
            oSchema.Add(oGradeCodeInfo)

            ' An optional application code looked up under subsystem TRN with type CE_CREDIT_TYPE.
            Dim oCECreditTypeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oCECreditTypeCodeInfo
                .Name = "CECreditTypeCode"
                .ColumnName = "CE_CREDIT_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "CE Credit Type"
                .Description = "This code property displays the CE Credit Type code."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CE_CREDIT_TYPE", False))
            End With
            oSchema.Add(oCECreditTypeCodeInfo)

            ' An optional application code looked up under subsystem TRN with type COURSE_TYPE.
            Dim oCourseTypeCodeInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oCourseTypeCodeInfo
                .Name = "CourseTypeCode"
                .ColumnName = "COURSE_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Course Type"
                .Description = "This code property displays the Course Type code."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "TRN", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "COURSE_TYPE", False))
            End With
            oSchema.Add(oCourseTypeCodeInfo)

            ' An optional code of the PreviousCertification type, looked up against the row's
            ' certification code.
            Dim oPreviousCertificationInfo As New CALNENIX.API.Core.CodePropertyInfo
            With oPreviousCertificationInfo
                .Name = "PreviousCertification"
                .ColumnName = "PREVIOUS_CERTIFICATION"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeProperty
                .Type = GetType(CALNENIX.API.Core.PreviousCertification)
                .Caption = "Previous Certification"
                .Description = "This code property displays any previous certifications."
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
                ' Unlike RequirementId, the first argument here is the column name
                ' CERTIFICATION_CODE rather than the property name CertificationCode. The second
                ' argument and the True flag follow the same pattern.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("CERTIFICATION_CODE", "CERTIFICATION_CODE", True))
            End With
            oSchema.Add(oPreviousCertificationInfo)

            ' The first of nine list properties. Each one names a target collection interface,
            ' allows zero or one related row and pairs same-named properties on both sides.
            Dim oCRTRequirementDetailInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oCRTRequirementDetailInfo
                .Name = "CRTRequirementDetailInfo"
                .Type = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetail)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "CRTRequirementDetailInfo"
                .Description = "This list property displays certification requirement detail information."
                .IsValueType = False
                ' The related items are found through this collection interface, while Type gives
                ' the interface of a single item.
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CertificationInfo.ICertificationRequirementDetails)
                ' MinOccurs 0 and MaxOccurs 1 mean the relation may be missing or hold one row.
                ' The same bounds are set on every list property in this schema.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Each RelationshipPair matches a property of this row with the same-named
                ' property of the target. Here the five pairs repeat key parts 1 to 5 and leave
                ' out the customer and date parts.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CertificationCode", "CertificationCode", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RequirementId", "RequirementId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OptionNumber", "OptionNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oCRTRequirementDetailInfo)

            ' Links to order detail through organization, unit, order number and order line
            ' number, so both order fields must be filled for the match.
            Dim oOrderDetailInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oOrderDetailInfo
                .Name = "OrderDetailInfo"
                .Type = GetType(CALNENIX.API.OrderInfo.IOrderDetail)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "OrderDetailInfo"
                .Description = "This list property displays order detail information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.OrderInfo.IOrderDetails)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderNumber", "OrderNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrderLineNumber", "OrderLineNumber", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oOrderDetailInfo)

            ' Links to a transcript record through organization, unit and
            ' TranscriptCustomerTranscriptId.
            Dim oTrnCusTranscriptInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oTrnCusTranscriptInfo
                .Name = "TrnCusTranscriptInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscript)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "Trn Cus Transcript Info"
                .Description = "This list property displays transcript customer information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerTranscripts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("TranscriptCustomerTranscriptId", "TranscriptCustomerTranscriptId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oTrnCusTranscriptInfo)

            ' Uses the same item type, target collection and three pairs (organization, unit,
            ' ProgramId) as ProgramInfo below. Each has its own entry, so changing one leaves the
            ' other unchanged.
            Dim oTRNProgramInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oTRNProgramInfo
                .Name = "TRNProgramInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "TRNProgramInfo"
                .Description = "This list property displays transcript program information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProgramId", "ProgramId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oTRNProgramInfo)

            ' Links to a transcript course through organization, unit and CourseCode.
            Dim oCourseInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oCourseInfo
                .Name = "CourseInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourse)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "CourseInfo"
                .Description = "This list property displays  transcript course information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptCourses)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("CourseCode", "CourseCode", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oCourseInfo)

            ' Links to a transcript exam through organization, unit and ExamCode.
            Dim oExamInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oExamInfo
                .Name = "ExamInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExam)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "ExamInfo"
                .Description = "This list property displays  transcript exam information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptExams)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ExamCode", "ExamCode", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oExamInfo)

            ' Shares its item type, target and join pairs with TRNProgramInfo, under a different
            ' name and caption.
            Dim oProgramInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oProgramInfo
                .Name = "ProgramInfo"
                .Type = GetType(CALNENIX.API.TranscriptInfo.ITranscriptProgram)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "ProgramInfo"
                .Description = "This list property displays transcript program information."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.TranscriptInfo.ITranscriptPrograms)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProgramId", "ProgramId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oProgramInfo)

            ' Links to a product through organization, unit and the Int64 ProductId.
            Dim oProductInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oProductInfo
                .Name = "ProductInfo"
                .Type = GetType(CALNENIX.API.ProductInfo.IProduct)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "ProductInfo"
                .Description = "This list property displays the product information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.ProductInfo.IProducts)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("ProductId", "ProductId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oProductInfo)

            ' This is the only list property without the organization and unit pairs. It joins on
            ' MasterCustomerId and SubCustomerId alone.
            Dim oCustomerInfo As New CALNENIX.API.Core.ListPropertyInfo
            With oCustomerInfo
                .Name = "CustomerInfo"
                .Type = GetType(CALNENIX.API.CustomerInfo.ICustomer)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListProperty
                .Caption = "CustomerInfo"
                .Description = "This list property displays customer information"
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.CustomerInfo.ICustomers)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("MasterCustomerId", "MasterCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("SubCustomerId", "SubCustomerId", True, CALNENIX.Enumerations.ValuePropogationFlags.SetAndPropogateFromParent))
                .Relationship.RelationshipType = CALNENIX.Enumerations.RelationshipTypeEnum.Child
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oCustomerInfo)

            ' The first of four properties with no ColumnName, so none of them maps to a table
            ' column. It holds an ICode object instead of a plain value.
            Dim oOptionTypeInfo As New CALNENIX.API.Core.ObjectValuePropertyInfo
            With oOptionTypeInfo
                .Name = "OptionType"
                .Type = GetType(CALNENIX.API.Core.ICode)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Option Type"
                .Description = "This transient property displays the option type."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oOptionTypeInfo)

            ' Has no ColumnName, so it does not map to a table column. It is a plain string with
            ' no length or capitalization rule.
            Dim oTranscriptProgramTitleInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oTranscriptProgramTitleInfo
                .Name = "TranscriptProgramTitle"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Transcript Program Title"
                .Description = "This transient property displays the transcript program title."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oTranscriptProgramTitleInfo)

            ' Has no ColumnName, so it does not map to a table column.
            Dim oCustomerLabelNameInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCustomerLabelNameInfo
                .Name = "CustomerLabelName"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Customer Label Name"
                .Description = "This transient property displays the customer label name."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oCustomerLabelNameInfo)

            ' Has no ColumnName, so it does not map to a table column. Its caption, "Description",
            ' is the same as that of the stored Description column.
            Dim oCertificationRequirementDetailDescriptionInfo As New CALNENIX.API.Core.StringValuePropertyInfo
            With oCertificationRequirementDetailDescriptionInfo
                .Name = "CertificationRequirementDetailDescription"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueProperty
                .Caption = "Description"
                .Description = "This transient property displays the Certification Requirement Detail Description."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.Public
            End With
            oSchema.Add(oCertificationRequirementDetailDescriptionInfo)

            ' Registers the schema only after every property has been added, so the schema is
            ' complete when it is added to Schemas.
            Me.Schemas.Add(oSchema)
        End Sub
        ''' <summary>
        ''' Returns the bindable properties of the item type rather than of this list. It hands the
        ''' work to the concrete item class when that class has its own static PropertyDescriptors.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' Resolves the concrete item type from the item interface through App, as
            ' InitializeClass does for _ItemType.
            Dim Type As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertificationCustomerRequirementDetail))
            ' Looks for a public static method with this name. FlattenHierarchy also finds one
            ' declared on a base class. If several public static overloads share the name,
            ' GetMethod throws AmbiguousMatchException.
            Dim method As System.Reflection.MethodInfo = Type.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static _
                                                                            Or System.Reflection.BindingFlags.Public _
                                                                            Or System.Reflection.BindingFlags.FlattenHierarchy)
            ' When the item type has no such method, this falls back to the standard
            ' TypeDescriptor view of its properties.
            If method Is Nothing Then
                Return System.ComponentModel.TypeDescriptor.GetProperties(Type)
            Else
                ' The method is static, so the target is Nothing, and no arguments are passed,
                ' which only matches a parameterless method. The Object result is converted to
                ' PropertyDescriptorCollection on return, and that conversion throws if the method
                ' returns another type.
                Return method.Invoke(Nothing, Nothing)
            End If
        End Function
#End Region

    End Class

End Namespace
