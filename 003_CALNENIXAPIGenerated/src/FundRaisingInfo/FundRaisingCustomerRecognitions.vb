' Holds a typed list of fund-raising customer recognition business objects and describes how they
' map to the FND_CUSTOMER_RECOGNITION table. InitializeClass pairs the list and item interfaces
' with implementation types that App resolves at runtime. InitializeSchema builds one schema from
' those settings: column-mapped value properties, code lookups whose parameters come from other
' columns, and peer links to fund, campaign and recognition structure records. Fill(id) narrows
' the shared Filter to one key value and then runs the base load. The Item, Add, AddNew, CreateNew
' and Remove members wrap base members so callers work with the item interface instead of
' IBusinessObject.
Namespace FundRaisingInfo
    <Serializable()> _
    <System.ComponentModel.Description("A collection of FundRaisingCustomerRecognition objects.")> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    Public Class FundRaisingCustomerRecognitions
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions

        'ctors
        '-----
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' The organization and org unit values are passed to the base unchanged; this class reads
        ''' neither of them itself.
        ''' </summary>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' The Name given here is the one InitializeClass checks before it applies its default
        ''' name.
        ''' </summary>
        Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Has the signature the .NET runtime calls when it rebuilds an ISerializable object, which
        ''' goes with the Serializable attribute above; both arguments go straight to the base.
        ''' </summary>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        'InitializeClass
        '---------------
        Protected Overrides Sub InitializeClass()
            ' Only an empty Name is replaced with the default, so a name that is already set is
            ' kept. Length is read directly, so Name must not be Nothing when this runs.
            If Name.Length = 0 Then Name = "FundRaisingCustomerRecognitions"
            ' Tags the collection with the FundRaisingInfo namespace value from the shared
            ' enumeration.
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            ' _ListInterface must be set before the next line reads it. InitializeSchema also
            ' builds the schema name from _ListInterface.FullName, so this method has to run
            ' before InitializeSchema or that read fails on Nothing.
            _ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions)
            ' The concrete list type comes from App's interface-to-type lookup, not from a fixed
            ' class. Changing which class implements the interface therefore changes what this
            ' collection reports.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            ' The item interface is set here and its implementation is looked up on the next line
            ' in the same way. The shared PropertyDescriptors function repeats that lookup
            ' separately for the item interface.
            _ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        'Default Item Property
        '---------------------
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition
            Get
                ' An index outside 0 to Count-1 gives Nothing instead of an exception. With 3
                ' items, index 2 returns the last item, while 3 or -1 returns Nothing, so callers
                ' must test the result. And evaluates both comparisons, which does no harm here.
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    ' The stored object is cast to the item interface, and CType raises
                    ' InvalidCastException if it does not implement it.
                    Return CType(MyBase.Item(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition)
                Else
                    Return Nothing
                End If
            End Get
        End Property

        'Fill
        '----
        Public Overridable Overloads Sub Fill(ByVal CustomerRecognitionId As Long)
            ' Reset removes any earlier criteria, so this load is limited to the single key value
            ' alone. Without it, the criteria would add to whatever the Filter already held.
            Filter.Reset()
            ' The property name matches the schema's key property, and the Long is sent as text;
            ' for example, 42 becomes "42".
            Filter.Add("CustomerRecognitionId", CStr(CustomerRecognitionId))
            ' The parameterless Fill loads records using the Filter that was just built.
            Fill()
        End Sub

        'Add Overload
        '------------
        Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition) As Integer
            ' The base Add's own result is discarded.
            MyBase.Add(Item)
            ' The result is the position of the last element. With 2 items before the call, Count
            ' becomes 3 and 2 is returned, which is where an appended item ends up.
            Return Count - 1
        End Function

        'AddNew
        '------
        Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions.AddNew
            ' Shadows hides the base AddNew so that the interface method returns the item type;
            ' whatever the base returns is passed through. Unlike CreateNew, this method sets no
            ' flag itself.
            Return MyBase.AddNew()
        End Function

        'CreateNew
        '---------
        Public Overloads Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognitions.CreateNew
            Dim item As CALNENIX.API.Core.IBusinessObject
            ' BaseCreateNew supplies an object of the configured item type as an IBusinessObject.
            item = Me.BaseCreateNew()
            ' The object is marked as new before it leaves this method, so callers receive it
            ' already flagged.
            item.IsNewObjectFlag = True
            ' The IBusinessObject is converted to the item interface on return, which fails at
            ' runtime if the object does not implement that interface.
            Return item
        End Function

        'Remove Overload
        '---------------
        Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition)
            ' The explicit cast to IBusinessObject selects the base Remove overload that takes the
            ' general business object type.
            MyBase.Remove(CType(Item, CALNENIX.API.Core.IBusinessObject))
        End Sub

        'InitializeSchema
        '----------------
        Protected Overrides Sub InitializeSchema()

            Dim schema As CALNENIX.API.Core.ISchema
            schema = New CALNENIX.API.Core.Schema

            ' The schema name is the list interface's full name, which relies on InitializeClass
            ' having set _ListInterface first.
            schema.Name = Me._ListInterface.FullName
            schema.ItemCaption = "FundRaising Customer Recognition"
            ' Every value property below carries a ColumnName in this table, which is marked as a
            ' table and not another database object type.
            schema.TableName = "FND_CUSTOMER_RECOGNITION"
            schema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table

            ' This is the record's identifier. It is the only property in this schema with a
            ' KeyPosition, and Fill(id) filters on it by the same name.
            Dim propCustomerRecognitionId As New CALNENIX.API.Core.LongValuePropertyInfo
            With propCustomerRecognitionId
                .Name = "CustomerRecognitionId"
                .ColumnName = "CUSTOMER_RECOGNITION_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Recognition ID"
                .Description = "This value property displays the customer ID that will be given recognition for the donation."
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = 1
                .MinValue = 0
                ' The bounds are 0 to twelve nines, and ConcurrencyId uses the same range.
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "NUMERIC_ID"
            End With
            schema.Add(propCustomerRecognitionId)

            ' OrganizationId and OrganizationUnitId are required, uppercased and limited to 8
            ' characters. Each of the three relationship properties below uses them as its first
            ' two matching pairs.
            Dim propOrganizationId As New CALNENIX.API.Core.StringValuePropertyInfo
            With propOrganizationId
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Organization"
                .Description = "This value property displays the organization ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "ORG"
            End With
            schema.Add(propOrganizationId)

            Dim propOrganizationUnitId As New CALNENIX.API.Core.StringValuePropertyInfo
            With propOrganizationUnitId
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Org Unit"
                .Description = "This value property displays the Org Unit ID."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "ORG"
            End With
            schema.Add(propOrganizationUnitId)

            Dim propMasterCustomerId As New CALNENIX.API.Core.StringValuePropertyInfo
            With propMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Bill-To ID"
                .Description = "This value property displays the bill-to customer ID."
                .IsValueType = True
                .IsRequired = True
                ' The maximum length is read from application runtime parameters at schema build
                ' time, so it is not a fixed number like the org id limits.
                .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                ' Left padding with "0" and an empty prefix is configured for the customer id.
                .PaddingDirection = CALNENIX.Enumerations.StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "CUSTOMER_ID"
            End With
            schema.Add(propMasterCustomerId)

            ' The sub id is a required Int32 limited to 0 through 999.
            Dim propSubCustomerId As New CALNENIX.API.Core.IntegerValuePropertyInfo
            With propSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(System.Int32)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Sub ID"
                .Description = "This value property displays the bill-to subcustomer ID."
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0
                .MaxValue = 999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "SUB_SEQUENCE"
            End With
            schema.Add(propSubCustomerId)

            ' Campaign is not marked required and holds up to 24 uppercased characters. It is the
            ' third matching pair of the CampaignInfo relationship, so a record with no campaign
            ' has nothing to match there.
            Dim propCampaign As New CALNENIX.API.Core.StringValuePropertyInfo
            With propCampaign
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Campaign"
                .Description = "This value property displays the campaign."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "CAMPAIGN_CODE"
            End With
            schema.Add(propCampaign)

            ' Fund follows the same rules as Campaign and is the third matching pair of the
            ' FundInfo relationship.
            Dim propFund As New CALNENIX.API.Core.StringValuePropertyInfo
            With propFund
                .Name = "Fund"
                .ColumnName = "FUND"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Fund"
                .Description = "This value property displays the fund."
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "FUND_CODE"
            End With
            schema.Add(propFund)

            ' The amount is optional and its range is symmetric, so negative amounts down to
            ' -9999999999999.99 pass the bounds as well as positive ones.
            Dim propDonationAmount As New CALNENIX.API.Core.DecimalValuePropertyInfo
            With propDonationAmount
                .Name = "DonationAmount"
                .ColumnName = "DONATION_AMOUNT"
                .Type = GetType(System.Decimal)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Donation Amount"
                .Description = "This value property displays the donation amount."
                .IsValueType = True
                .MinValue = -9999999999999.99D
                .MaxValue = 9999999999999.99D
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "AMOUNT"
            End With
            schema.Add(propDonationAmount)

            ' The award date is required, while AddedOn, ChangedOn and ChangedBy further down are
            ' not.
            Dim propAwardDate As New CALNENIX.API.Core.DateValuePropertyInfo
            With propAwardDate
                .Name = "AwardDate"
                .ColumnName = "AWARD_DATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Award Date"
                .Description = "This value property displays the award date."
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "datetime"
            End With
            schema.Add(propAwardDate)

            ' AddedBy is required, uppercased and at most 20 characters. ChangedBy uses the same
            ' length and case rules but is optional.
            Dim propAddedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With propAddedBy
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Added by"
                .Description = "This value property displays the name of the person who added the record."
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "USER_ID"
            End With
            schema.Add(propAddedBy)

            Dim propAddedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With propAddedOn
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Added on"
                .Description = "This value property displays the date the record was added."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "datetime"
            End With
            schema.Add(propAddedOn)

            Dim propChangedBy As New CALNENIX.API.Core.StringValuePropertyInfo
            With propChangedBy
                .Name = "ChangedBy"
                .ColumnName = "MODOPER"
                .Type = GetType(System.String)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Modified by"
                .Description = "This value property displays the name of the person who last modified the record."
                .IsValueType = True
                .MaxLength = 20
                .Capitalization = CALNENIX.Enumerations.CapitalizationRuleEnum.Uppercase
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "USER_ID"
            End With
            schema.Add(propChangedBy)

            Dim propChangedOn As New CALNENIX.API.Core.DateValuePropertyInfo
            With propChangedOn
                .Name = "ChangedOn"
                .ColumnName = "MODDATE"
                .Type = GetType(System.DateTime)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Modified on"
                .Description = "This value property displays the date the record was last modified."
                .IsValueType = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "datetime"
            End With
            schema.Add(propChangedOn)

            ' Not required; its numeric range is the same as the record id's.
            Dim propConcurrencyId As New CALNENIX.API.Core.LongValuePropertyInfo
            With propConcurrencyId
                .Name = "ConcurrencyId"
                .ColumnName = "CONCURRENCY_ID"
                .Type = GetType(System.Int64)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ValueObject
                .Caption = "Concurrency ID"
                .Description = "This value property displays the concurrency ID."
                .IsValueType = True
                .MinValue = 0
                .MaxValue = 999999999999
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .TypeRef = "CONCURRENCY_ID"
            End With
            schema.Add(propConcurrencyId)

            ' Code properties store a code value in their column and resolve it through the given
            ' code type.
            Dim propRecognitionStructure As New CALNENIX.API.Core.CodePropertyInfo
            With propRecognitionStructure
                .Name = "RecognitionStructure"
                .ColumnName = "RECOGNITION_STRUCTURE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeObject
                .Type = GetType(CALNENIX.API.Core.FndRecognitionStructure)
                .Caption = "Recognition Structure"
                .Description = "This code property displays the Recognition Structure."
                .IsRequired = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                ' Both parameter values name columns of this table with the flag True, so the
                ' structure lookup depends on the record's org and org unit. CustomerTypeCode
                ' below instead passes fixed values with the flag False.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
            End With
            schema.Add(propRecognitionStructure)

            Dim propCustomerTypeCode As New CALNENIX.API.Core.CodePropertyInfo
            With propCustomerTypeCode
                .Name = "CustomerTypeCode"
                .ColumnName = "CUSTOMER_TYPE_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeObject
                .Type = GetType(CALNENIX.API.Core.AppCode)
                .Caption = "Customer Type"
                .Description = "This code property displays the Customer Type code."
                .IsRequired = True
                ' Only this property and RecognitionLevelCode are offered for advanced search.
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                ' The customer type lookup is fixed to the FND subsystem and the CUSTOMER_TYPE
                ' type, whatever the record holds.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Subsystem", "FND", False))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("Type", "CUSTOMER_TYPE", False))
            End With
            schema.Add(propCustomerTypeCode)

            Dim propRecognitionLevelCode As New CALNENIX.API.Core.CodePropertyInfo
            With propRecognitionLevelCode
                .Name = "RecognitionLevelCode"
                .ColumnName = "RECOGNITION_LEVEL_CODE"
                .IsValueType = True
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.CodeObject
                .Type = GetType(CALNENIX.API.Core.FndRecognitionLevel)
                .Caption = "Recognition Level"
                .Description = "This code property displays the Recognition Level code."
                .IsRequired = True
                .IsAvailableforAdvancedSearch = True
                .AccessModifier = CALNENIX.Enumerations.AccessModifiers.APIAndBusinessLogic
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_ID", "ORG_ID", True))
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True))
                ' Adding RECOGNITION_STRUCTURE as a third column-sourced parameter ties the level
                ' lookup to the record's structure as well as its org pair, so a changed structure
                ' can change which levels apply.
                .Parameters.Add(New CALNENIX.API.Core.CodeParameter("RECOGNITION_STRUCTURE", "RECOGNITION_STRUCTURE", True))
            End With
            schema.Add(propRecognitionLevelCode)

            ' List properties have no ColumnName; they describe links to other collections rather
            ' than columns of this table.
            Dim PropFundInfo As New CALNENIX.API.Core.ListPropertyInfo()
            With PropFundInfo
                .Name = "FundInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFund)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
                .Caption = "Fund Information"
                .Description = "This list property displays information about the Fund."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
                ' MinOccurs 0 and MaxOccurs 1 allow zero or one related fund per recognition
                ' record.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                ' Related funds are matched on org, org unit and Fund, with values flowing from
                ' this record to the target. All three pairs pass True.
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Fund", "Fund", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.PeerToPeer
                .AccessModifier = Enumerations.AccessModifiers.APIAndBusinessLogic
            End With
            schema.Add(PropFundInfo)

            ' This link has the same shape as FundInfo, except that the third matching pair is
            ' Campaign and the target is the campaigns collection.
            Dim propCampaignInfo As New CALNENIX.API.Core.ListPropertyInfo()
            With propCampaignInfo
                .Name = "CampaignInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
                .Caption = "Campaign Information"
                .Description = "This list property displays information about the Campaign."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("Campaign", "Campaign", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.PeerToPeer
                .AccessModifier = Enumerations.AccessModifiers.APIAndBusinessLogic
            End With
            schema.Add(propCampaignInfo)

            ' This link matches on org, org unit and the RecognitionStructure code column, linking
            ' to at most one structure record.
            Dim PropRecognitionStructureInfo As New CALNENIX.API.Core.ListPropertyInfo()
            With PropRecognitionStructureInfo
                .Name = "RecognitionStructureInfo"
                .Type = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)
                .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ListObject
                .Caption = "Recognition Structure Information"
                .Description = "This list property displays information about the Recognition Structure."
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructures)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationId", "OrganizationId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.Add(New CALNENIX.API.Core.RelationshipPair("RecognitionStructure", "RecognitionStructure", True, Enumerations.ValuePropogationFlags.SourceToTarget))
                .Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.PeerToPeer
                .AccessModifier = Enumerations.AccessModifiers.APIAndBusinessLogic
            End With
            schema.Add(PropRecognitionStructureInfo)

            ' The schema is registered only after every property has been added to it.
            Me.Schemas.Add(schema)
        End Sub

        ''' <summary>
        ''' Gets the item type's property descriptors without needing an instance. It resolves the
        ''' item implementation type the same way InitializeClass does, so both depend on the same
        ''' App mapping.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            Dim memberType As System.Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingCustomerRecognition))
            ' FlattenHierarchy lets an inherited public static PropertyDescriptors count as well.
            ' A lookup by name alone raises AmbiguousMatchException if more than one such overload
            ' exists.
            Dim propertyDescriptorsMethod As System.Reflection.MethodInfo = memberType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
            If propertyDescriptorsMethod Is Nothing Then
                ' If there is no static PropertyDescriptors method, the descriptors come from the
                ' standard TypeDescriptor reflection over the item type.
                Return System.ComponentModel.TypeDescriptor.GetProperties(memberType)
            Else
                ' The static method is invoked with no instance and no arguments, so it must take
                ' no parameters, and its result is cast to PropertyDescriptorCollection.
                Return CType(propertyDescriptorsMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
            End If
        End Function

    End Class

End Namespace
