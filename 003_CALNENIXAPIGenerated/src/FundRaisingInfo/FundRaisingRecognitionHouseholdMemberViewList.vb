Imports System
Imports System.ComponentModel

Imports CALNENIX.Shared
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo

Namespace FundRaisingInfo

    ''' <summary>
    ''' A collection of Fund Raising Recognition Household Member View objects
    ''' </summary>
    <Serializable()>
    <Description("A collection of Fund Raising Recognition Household Member View objects")>
    <ListBindable(True)>
    <Bindable(True)>
    Public Class FundRaisingRecognitionHouseholdMemberViewList
    Inherits BusinessObjectCollection
    Implements IFundRaisingRecognitionHouseholdMemberViewList

    ' Type and Namespace related elements
#Region " Class Factory Overrides "

        ''' <summary>
        ''' Initializes a new instance of the FundRaisingRecognitionHouseholdMemberViewList class.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FundRaisingRecognitionHouseholdMemberViewList class.
        ''' </summary>
        ''' <param name="OrgId">The Organization ID</param>
        ''' <param name="OrgUnitId">The Organization Unit ID</param>
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FundRaisingRecognitionHouseholdMemberViewList class.
        ''' </summary>
        ''' <param name="Name">Name property</param>
        ''' <param name="ParentObject">Parent object</param>
        Public Sub New(ByVal Name As String,
                   ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the FundRaisingRecognitionHouseholdMemberViewList class.
        ''' </summary>
        ''' <param name="info">Serialization Info</param>
        ''' <param name="context">Serialization Context</param>
        ''' <remarks>Used when un-remoting.</remarks>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo,
                   context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Initializes a class
        ''' </summary>
        Protected Overrides Sub InitializeClass()

            'Set the name
            If Name.Length = 0 Then Name = "FundRaisingRecognitionHouseholdMemberViewList"

            'Set the CALNENIXNamespace
            Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo

            ' Store the type descriptors
            _ListInterface = GetType(IFundRaisingRecognitionHouseholdMemberViewList)
            ' The concrete list and item types come from the App mapping for each interface, not
            ' from this assembly directly.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingRecognitionHouseholdMemberView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#End Region

    ' Class Specific Overrides

        ''' <summary>
        ''' Returns the item at the specified index.
        ''' </summary>
        ''' <param name="nIndex">Item Index</param>
        ''' <value>The IFundRaisingRecognitionHouseholdMemberView object at the specified position.</value>
        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingRecognitionHouseholdMemberView
            Get
                ' An index outside 0 to Count - 1 returns Nothing rather than raising an error. On
                ' an empty list, Item(0) is Nothing, so callers must check the result before using
                ' it.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingRecognitionHouseholdMemberView)
                End If
                Return Nothing
            End Get
        End Property

    ' Fill Methods
        ''' <summary>
        ''' Fills the Fund Raising Recognition Household Member View collection based on the specified filter criteria.
        ''' </summary>
        ''' <param name="CustomerRecognitionId">The Customer Recognition Id</param>
        Public Overridable Overloads Sub Fill(ByVal CustomerRecognitionId As Long)
            ' Earlier criteria are cleared first, so a previous Fill cannot narrow this one. Only
            ' the recognition id below applies.
            Filter.Reset()
            ' The filter is keyed by the schema property name, not the column name, and the value
            ' is passed as text. For example, 12345 becomes "12345". Renaming the
            ' CustomerRecognitionId property would break this lookup.
            Filter.Add("CustomerRecognitionId", CStr(CustomerRecognitionId))
            ' The parameterless Fill runs with only the filter just set.
            Fill()
        End Sub

    ' Add Methods

        ''' <summary>
        ''' Adds an existing IFundRaisingRecognitionHouseholdMemberView object to the collection. 
        ''' </summary>
        ''' <param name="Item">The IFundRaisingRecognitionHouseholdMemberView object to add.</param>
        Public Overloads Function Add(ByVal Item As IFundRaisingRecognitionHouseholdMemberView) As Integer Implements IFundRaisingRecognitionHouseholdMemberViewList.Add
            MyBase.Add(Item)
            ' The result is Count - 1 after the add, taken as the new item's position. On a list
            ' that was empty it returns 0.
            Add = Count - 1
        End Function

        ''' <summary>
        ''' Adds (and creates) a new IFundRaisingRecognitionHouseholdMemberView object to the Fund Raising Recognition Household Member View collection.
        ''' </summary>
        Public Shadows Function AddNew() As IFundRaisingRecognitionHouseholdMemberView Implements IFundRaisingRecognitionHouseholdMemberViewList.AddNew
            Return CType(MyBase.AddNew, IFundRaisingRecognitionHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Creates a new IFundRaisingRecognitionHouseholdMemberView object, without adding it to the collection.
        ''' </summary>
        Public Function CreateNew() As IFundRaisingRecognitionHouseholdMemberView Implements IFundRaisingRecognitionHouseholdMemberViewList.CreateNew
            Dim obj As IBusinessObject

            ' The object is only created here, not added. AddNew is the call that also places it
            ' in the collection.
            obj = MyBase.BaseCreateNew()
            ' The object is flagged as new before it is handed back to the caller.
            obj.IsNewObjectFlag = True
            CreateNew = CType(obj, IFundRaisingRecognitionHouseholdMemberView)
        End Function

    ' Remove Methods

        ''' <summary>
        ''' Removes the specified IFundRaisingRecognitionHouseholdMemberView object from the Fund Raising Recognition Household Member View collection.
        ''' </summary>
        ''' <param name="Item">The IFundRaisingRecognitionHouseholdMemberView object to be removed.</param>
        Public Overloads Sub Remove(ByVal Item As IFundRaisingRecognitionHouseholdMemberView) Implements IFundRaisingRecognitionHouseholdMemberViewList.Remove
            MyBase.Remove(Item)
        End Sub

    ' Initialization Methods

        ''' <summary>
        ''' Initializes the Schema
        ''' </summary>
        Protected Overrides Sub InitializeSchema()

            Dim Schema As ISchema
            Dim pi As PropertyInfo
            Dim cpi As CodePropertyInfo
            Dim recfc As IRelationshipPair
            Dim relpi As ListPropertyInfo
            Dim prm As ICodeParameter

            ' Create a new Schema
            Schema = New CALNENIX.API.Core.Schema()
            ' The schema is named after the list interface's full name, not after the class.
            Schema.Name = Me._ListInterface.FullName
            Schema.ItemCaption = "Fund Raising Recognition Household Member View"
            Schema.TableName = "FND_RECOGNITION_HH_MEMBER_VW"

            ' Set any other defined Schema parameters
            Schema.UsePrimarySearchGroup = CBool("False")
            ' The schema is marked as a view, matching the view name in TableName.
            Schema.DatabaseObjectType = DatabaseObjectTypeEnum.View

            ' The following code section defines the properties for this object
            ' You define a property object for each property in the object.  Define as many 
            '       properties as you want.

            '''''''''''''''''''''''''''
            ' CustomerHouseholdMemberId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New LongValuePropertyInfo()
            ' The cast is needed because pi is declared as PropertyInfo, and the range and type
            ' settings exist only on the subclass.
            With CType(pi, LongValuePropertyInfo)
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .MinValue = 0L
                ' This caps the id at twelve digits, 999999999999, with zero as the lowest value
                ' allowed.
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' CustomerHouseholdId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                ' The length comes from a runtime parameter and the value is left-padded with "0".
                ' With a length of 8, a value of 123 would be held as 00000123.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' LastFirstName Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Last First Name"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = 80
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' CustomerRecognitionId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New LongValuePropertyInfo()
            With CType(pi, LongValuePropertyInfo)
                .Name = "CustomerRecognitionId"
                .ColumnName = "CUSTOMER_RECOGNITION_ID"
                .Type = GetType(Long)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Customer Recognition Id"
                .Description = "Customer Recognition Id"
                .IsValueType = True
                .IsRequired = True
                ' This is the only property given a key position, and it is the one Fill(Long)
                ' filters on. Many household members share one recognition id, so this key alone
                ' does not pick out a single row.
                .KeyPosition = 1
                .MinValue = 0L
                .MaxValue = 999999999999L
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' OrganizationId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "OrganizationId"
                .ColumnName = "ORG_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Id"
                .Description = "Organization Id"
                .IsValueType = True
                .IsRequired = True
                ' Organization and unit ids are limited to 8 characters and stored in uppercase.
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' OrganizationUnitId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "OrganizationUnitId"
                .ColumnName = "ORG_UNIT_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Organization Unit Id"
                .Description = "Organization Unit Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 8
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "ORG"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' MasterCustomerId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' This uses the same length, uppercase rule and zero padding as
                ' CustomerHouseholdId. Both use the CUSTOMER_ID type, so they must stay in step.
                .MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .PaddingDirection = StringPaddingDirectionEnum.Left
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' SubCustomerId Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New IntegerValuePropertyInfo()
            With CType(pi, IntegerValuePropertyInfo)
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Integer)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                ' Only an upper bound of 999 is set here. No minimum value is given.
                .MaxValue = 999
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' Campaign Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "Campaign"
                .ColumnName = "CAMPAIGN"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Campaign"
                .Description = "Campaign"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "CAMPAIGN_CODE"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' Fund Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "Fund"
                .ColumnName = "FUND"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Fund"
                .Description = "Fund"
                .IsValueType = True
                .MaxLength = 24
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "FUND_CODE"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' DonationAmount Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New DecimalValuePropertyInfo()
            With CType(pi, DecimalValuePropertyInfo)
                .Name = "DonationAmount"
                .ColumnName = "DONATION_AMOUNT"
                .Type = GetType(Decimal)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Donation Amount"
                .Description = "Donation Amount"
                .IsValueType = True
                .MinValue = 0D
                ' This allows twelve whole digits and two decimals, from 0 up to 999999999999.99.
                .MaxValue = 999999999999.99D
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "AMOUNT"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' AwardDate Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New DateValuePropertyInfo()
            With CType(pi, DateValuePropertyInfo)
                .Name = "AwardDate"
                .ColumnName = "AWARD_DATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Award Date"
                .Description = "Award Date"
                .IsValueType = True
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' AddedBy Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New StringValuePropertyInfo()
            With CType(pi, StringValuePropertyInfo)
                .Name = "AddedBy"
                .ColumnName = "ADDOPER"
                .Type = GetType(String)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added By"
                .Description = "Added By"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = 20
                .Capitalization = CapitalizationRuleEnum.Uppercase
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "USER_ID"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''
            ' AddedOn Property Definition
            ''''''''''''''''''''''''''''

            ' Instatiate the new property object
            pi = New DateValuePropertyInfo()
            With CType(pi, DateValuePropertyInfo)
                .Name = "AddedOn"
                .ColumnName = "ADDDATE"
                .Type = GetType(Date)
                .PropertyType = PropertyTypeEnum.DataValue
                .Caption = "Added On"
                .Description = "Added On"
                .IsValueType = True
                .IsRequired = True
                ' Date.Today is read once, when this schema is built, not when a record is
                ' created. A row created on a later day still gets the date the schema was
                ' initialised.
                .DefaultValue = Date.Today.Date
                .AccessModifier = AccessModifiers.Public
                .TypeRef = "datetime"
            End With

            'Add this property object to the Schema
            Schema.Add(pi)

            '''''''''''''''''''''''''''''
            ' RecognitionStructure Code Property Definition
            '''''''''''''''''''''''''''''

            ' Instatiate a new property info object
            cpi = New CodePropertyInfo()
            With CType(cpi, CodePropertyInfo)
                .Name = "RecognitionStructure"
                .ColumnName = "RECOGNITION_STRUCTURE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(FndRecognitionStructure)
                .Caption = "Recognition Structure"
                .Description = "Recognition Structure"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public

                ' Add all the code parameters
                prm = New CodeParameter("ORG_ID", "ORG_ID", True)
                .Parameters.Add(prm)
                prm = New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True)
                .Parameters.Add(prm)

            End With

            'Add this property object to the Schema
            Schema.Add(cpi)

            '''''''''''''''''''''''''''''
            ' CustomerType Code Property Definition
            '''''''''''''''''''''''''''''

            ' Instatiate a new property info object
            cpi = New CodePropertyInfo()
            With CType(cpi, CodePropertyInfo)
                .Name = "CustomerTypeCode"
                .ColumnName = "CUSTOMER_TYPE_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(AppCode)
                .Caption = "Customer Type"
                .Description = "Customer Type"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public

                ' Add all the code parameters
                prm = New CodeParameter("Type", "CUSTOMER_TYPE", False)
                .Parameters.Add(prm)
                prm = New CodeParameter("Subsystem", "FND", False)
                .Parameters.Add(prm)

            End With

            'Add this property object to the Schema
            Schema.Add(cpi)

            '''''''''''''''''''''''''''''
            ' RecognitionLevel Code Property Definition
            '''''''''''''''''''''''''''''

            ' Instatiate a new property info object
            cpi = New CodePropertyInfo()
            With CType(cpi, CodePropertyInfo)
                .Name = "RecognitionLevelCode"
                .ColumnName = "RECOGNITION_LEVEL_CODE"
                .IsValueType = True
                .PropertyType = PropertyTypeEnum.CodeValue
                .Type = GetType(FndRecognitionLevel)
                .Caption = "Recognition Level"
                .Description = "Recognition Level"
                .IsRequired = True
                .AccessModifier = AccessModifiers.Public

                ' Add all the code parameters
                prm = New CodeParameter("ORG_ID", "ORG_ID", True)
                .Parameters.Add(prm)
                prm = New CodeParameter("ORG_UNIT_ID", "ORG_UNIT_ID", True)
                .Parameters.Add(prm)
                ' The level lookup also takes RECOGNITION_STRUCTURE, so the valid levels depend on
                ' the structure as well as the organization and unit. RecognitionStructure is
                ' defined above, before this property.
                prm = New CodeParameter("RECOGNITION_STRUCTURE", "RECOGNITION_STRUCTURE", True)
                .Parameters.Add(prm)

            End With

            'Add this property object to the Schema
            Schema.Add(cpi)

            '''''''''''''''''''''''''''
            ' CampaignInfo Property Definition
            '''''''''''''''''''''''''''''

            ' Instatiate the new property info object
            relpi = New ListPropertyInfo()
            With CType(relpi, ListPropertyInfo)
                .Name = "CampaignInfo"
                .Type = GetType(IFundRaisingCampaign)
                .PropertyType = PropertyTypeEnum.Relationship
                .Caption = "Campaign Information"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingCampaigns)
                ' A campaign record may be absent, and there can be at most one. This matches the
                ' one-to-one type set below.
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Create a new relationship pair and add it to the relationship
                '  collection for this property.
                recfc = New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)
                recfc = New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)
                recfc = New RelationshipPair("Campaign", "Campaign", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)

                ' The one-to-one type agrees with a maximum of one occurrence set above.
                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With

            'Add this property object to the Schema
            Schema.Add(relpi)

            '''''''''''''''''''''''''''
            ' FundInfo Property Definition
            '''''''''''''''''''''''''''''

            ' Instatiate the new property info object
            relpi = New ListPropertyInfo()
            With CType(relpi, ListPropertyInfo)
                .Name = "FundInfo"
                .Type = GetType(IFundRaisingFund)
                .PropertyType = PropertyTypeEnum.Relationship
                .Caption = "Fund Information"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingFunds)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Create a new relationship pair and add it to the relationship
                '  collection for this property.
                recfc = New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.InheritedValues)
                ' The fund is matched on organization, unit and fund code together, in the same
                ' way as the campaign.
                .Relationship.Add(recfc)
                recfc = New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)
                recfc = New RelationshipPair("Fund", "Fund", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With

            'Add this property object to the Schema
            Schema.Add(relpi)

            '''''''''''''''''''''''''''
            ' RecognitionStructureInfo Property Definition
            '''''''''''''''''''''''''''''

            ' Instatiate the new property info object
            relpi = New ListPropertyInfo()
            With CType(relpi, ListPropertyInfo)
                .Name = "RecognitionStructureInfo"
                .Type = GetType(IFundRaisingRecognitionStructure)
                .PropertyType = PropertyTypeEnum.Relationship
                .Caption = "Recognition Structure Information"
                .Description = ""
                .IsValueType = False
                .Relationship.TargetCollectionInterface = GetType(IFundRaisingRecognitionStructures)
                .Relationship.MinOccurs = 0
                .Relationship.MaxOccurs = 1

                ' Create a new relationship pair and add it to the relationship
                '  collection for this property.
                recfc = New RelationshipPair("OrganizationId", "OrganizationId", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)
                recfc = New RelationshipPair("OrganizationUnitId", "OrganizationUnitId", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)
                ' The join uses the RecognitionStructure code property, which is also what limits
                ' the recognition level codes.
                recfc = New RelationshipPair("RecognitionStructure", "RecognitionStructure", True, ValuePropogationFlags.InheritedValues)
                .Relationship.Add(recfc)

                .Relationship.RelationshipType = RelationshipTypeEnum.OneToOne
                .AccessModifier = AccessModifiers.Public
            End With

            'Add this property object to the Schema
            Schema.Add(relpi)

            ' Add the new Schema to the SchemaList
            Schemas.Add(Schema)

        End Sub

    ' Public Shared Methods
        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim o As Type
            Dim mi As Reflection.MethodInfo
            ' The item type is resolved from its interface the same way as in InitializeClass, so
            ' both see the same concrete type.
            o = App.GetAPITypeForInterface(GetType(IFundRaisingRecognitionHouseholdMemberView))
            ' FlattenHierarchy lets a public shared PropertyDescriptors declared on a base class
            ' of the item type be found as well. Without it, only a method declared on that exact
            ' type would match.
            mi = o.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
            ' If the item type has no such method, this falls back to the descriptors that
            ' TypeDescriptor reports for the type.
            If mi Is Nothing Then Return TypeDescriptor.GetProperties(o)
            ' The method is shared and takes no arguments, so it is invoked with no target and no
            ' parameters.
            Return CType(mi.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function


    End Class

End Namespace
