Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations

Namespace CommitteeInfo

  ''' <summary>
  ''' CommitteeStructureDetails Class.
  ''' </summary>
  ''' <remarks></remarks>
  <ListBindable(true)>
  <Bindable(true)>
  <Description("A collection of CommitteeStructureDetail objects.")>
  <Serializable()>
  Public Class CommitteeStructureDetails

    Inherits BusinessObjectCollection
    Implements API.CommitteeInfo.ICommitteeStructureDetails

#Region "Public constructors"

    Public Sub New()

      MyBase.New()

    End Sub

    ''' <summary>
    ''' New CommitteeStructureDetails from a Csla call.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)

    End Sub

    ''' <summary>
    ''' New CommitteeStructureDetails from a Csla call.
    ''' </summary>
    ''' <param name="Name"></param>
    ''' <param name="ParentObject"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal Name As String, ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)

    End Sub

    ''' <summary>
    ''' This constructor is used when the collection is deserialized. The class is marked
    ''' Serializable, and the base class takes the same (info, context) pair.
    ''' </summary>
    Public Sub New(info As SerializationInfo, context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "IList"

    Protected Overrides Sub InitializeClass()
      ' The default name is applied only when Name is empty, so a name given to the (Name,
      ' ParentObject) constructor is kept. Name must not be Nothing here, since .Length is read.
      If Me.Name.Length = 0 Then Me.Name = "CommitteeStructureDetails"
      Me.CALNENIXNamespace = NamespaceEnum.CommitteeInfo

      ' Both interfaces are assigned before each GetAPITypeForInterface call, because that call
      ' reads the interface just set. The concrete list and item types come from App, not from
      ' this class.
      _ListInterface = GetType(API.CommitteeInfo.ICommitteeStructureDetails)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      _ItemInterface = GetType(API.CommitteeInfo.ICommitteeStructureDetail)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

#End Region

#Region "Schema"

    Protected Overrides Sub InitializeSchema()
      With Schemas
        Dim Schema As ISchema = New Schema
        ' The schema is keyed by _ListInterface, which InitializeClass sets. That method has to
        ' run before this one, or the name lookup fails.
        Schema.Name = _ListInterface.FullName
        Schema.ItemCaption = "Committee  Structure Detail"
        Schema.TableName = "COM_COMMITTEE_STRUCT_DTL" 'CCD table 5434
        Schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table 'we don't usually need "Dataview" for the CCD Ezy detail subform

        Dim pi As StringValuePropertyInfo

        'ALWAYS ADD CUSTOMER ID PROPERTY TO EVERY DATA MODEL (even if just a LONG): 
        pi = New StringValuePropertyInfo
        pi.Name = "CommitteeMasterCustomer"
        pi.ColumnName = "COMMITTEE_MAST_CUST"  'from customer (1002), Just add it to all 5 tables. R1 we will not combine.. 
        pi.Type = GetType(String)
        pi.PropertyType = PropertyTypeEnum.ValueProperty
        pi.Caption = "Committee"
        pi.Description = "This value property displays the committee customer ID."
        pi.IsValueType = True
        pi.IsRequired = True
        ' Committee id, sub id, begin date, position and the row id can be set only when the row
        ' is created. To move a member to another committee or position, create a new row.
        pi.IsReadOnly.OnUpdate = True
        ' The id length comes from a runtime parameter, not a constant. Ids are upper-cased and
        ' zero-padded on the left with no prefix. For example, if padded to eight characters,
        ' "123" would become "00000123".
        pi.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        pi.Capitalization = CapitalizationRuleEnum.Upper
        pi.PaddingDirection = StringPaddingDirectionEnum.Left
        pi.PaddingCharacter = "0"c
        pi.PaddingPrefix = ""
        pi.AccessModifier = AccessModifiers.Protected
        pi.TypeRef = "CUSTOMER_ID" 'Customer ID - inherited from TypeRef
        Schema.Add(pi)
        'END ADDING CUSTOMER ID

        'ALWAYS ADD SUB CUSTOMER ID PROPERTY TO EVERY DATA MODEL:
        Dim ips As New IntegerValuePropertyInfo
        ips.Name = "CommitteeSubCustomer"
        ips.ColumnName = "COMMITTEE_SUB_CUST" '`customer`.`CUST_SUB_ID` AS `COMMITTEE_SUB_CUST`
        ips.Type = GetType(Integer)
        ips.PropertyType = PropertyTypeEnum.ValueProperty
        ips.Caption = "Sub ID"
        ips.Description = "This value property displays the committee subcustomer ID."
        ips.IsValueType = True
        ips.IsRequired = True
        ips.IsReadOnly.OnUpdate = True
        ' Sub ids range from 0 to 999. The representing and source sub ids below use the same
        ' range.
        ips.MinValue = 0
        ips.MaxValue = 999
        ips.AccessModifier = AccessModifiers.Protected
        ips.TypeRef = "SUB_SEQUENCE"
        Schema.Add(ips)
        'END ADDING SUB CUSTOMER ID

        'BEGIN DATE IN EZY IS EFF_DATE
        Dim pibegdt As DateValuePropertyInfo
        pibegdt = New DateValuePropertyInfo
        pibegdt.Name = "BeginDate"
        pibegdt.ColumnName = "BEGIN_DATE"   'EFF_DATE
        pibegdt.Type = GetType(Date)
        pibegdt.PropertyType = PropertyTypeEnum.ValueProperty
        pibegdt.Caption = "Begin Date"
        pibegdt.Description = "This value property displays the begin date. "
        pibegdt.IsValueType = True
        pibegdt.IsRequired = True
        pibegdt.IsReadOnly.OnUpdate = True
        pibegdt.AccessModifier = AccessModifiers.Protected
        pibegdt.TypeRef = "datetime"
        Schema.Add(pibegdt)

        'ALWAYS ADD REPRESENTING CUSTOMER PROPERTIES to EVERY DATA MODEL:
        pi = New StringValuePropertyInfo
        pi.Name = "RepresentingMasterCustomer"
        pi.ColumnName = "REPRESENTING_MAST_CUST"  'from customer (1002)
        pi.Type = GetType(String)
        pi.PropertyType = PropertyTypeEnum.ValueProperty
        pi.Caption = "Representing"
        pi.Description = "This value property displays the representing customer ID."
        pi.IsValueType = True
        pi.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        pi.Capitalization = CapitalizationRuleEnum.Upper
        pi.PaddingDirection = StringPaddingDirectionEnum.Left
        pi.PaddingCharacter = "0"c
        pi.PaddingPrefix = ""
        pi.AccessModifier = AccessModifiers.Protected
        pi.TypeRef = "CUSTOMER_ID" 'Customer ID - inherited from TypeRef
        Schema.Add(pi)
        'END ADDING REPRESENTING CUSTOMER PROPERTIES

        Dim ipsc As New IntegerValuePropertyInfo
        ipsc.Name = "RepresentingSubCustomer"
        ipsc.ColumnName = "REPRESENTING_SUB_CUST" '`customer`.`CUST_SUB_ID` AS `COMMITTEE_SUB_CUST`
        ipsc.Type = GetType(Integer)
        ipsc.PropertyType = PropertyTypeEnum.ValueProperty
        ipsc.Caption = "Sub ID"
        ipsc.Description = "This value property displays the representing subcustomer ID."
        ipsc.IsValueType = True
        ipsc.MinValue = 0
        ipsc.MaxValue = 999
        ipsc.AccessModifier = AccessModifiers.Protected
        ipsc.TypeRef = "SUB_SEQUENCE"
        Schema.Add(ipsc)
        'END ADDING REPRESENTING SUB CUSTOMER ID

        Dim pil As LongValuePropertyInfo

        'Number member rqd...
        pil = New LongValuePropertyInfo
        pil.Name = "NumberOfMembers"
        pil.ColumnName = "NO_OF_MEMBERS"
        pil.Type = GetType(Long)
        pil.PropertyType = PropertyTypeEnum.ValueProperty
        pil.Caption = "Max Allowed"
        pil.Description = "This value property displays the maximum number of member allowed on the committee."
        pil.IsValueType = True
        pil.IsRequired = True
        pil.MinValue = 0
        ' The allowed member count ranges from 0 to 9999 and is required.
        pil.MaxValue = 9999
        pil.AccessModifier = AccessModifiers.Protected
        pil.TypeRef = "int"
        Schema.Add(pil)

        'for multi-trans:
        'ALWAYS ADD SOURCE CTTE CUSTOMER IDS PROPERTIES to EVERY DATA MODEL that might be in ICTS test retest scenario AND has multi-trans:

        pi = New StringValuePropertyInfo
        pi.Name = "SourceCommitteeMasterCustomer"
        pi.ColumnName = "SOURCE_COMMITTEE_MAST_CUST"  'from customer (1002), Just add it to all 5 tables. R1 we will not combine.. 
        pi.Type = GetType(String)
        pi.PropertyType = PropertyTypeEnum.ValueProperty
        pi.Caption = "Source Committee"
        pi.Description = "This value property displays the source committee customer ID."
        pi.IsValueType = True
        pi.MaxLength = App.ApplicationRuntimeParameters.CustomerIDLength
        pi.Capitalization = CapitalizationRuleEnum.Upper
        pi.PaddingDirection = StringPaddingDirectionEnum.Left
        pi.PaddingCharacter = "0"c
        pi.PaddingPrefix = ""
        pi.AccessModifier = AccessModifiers.Protected
        pi.TypeRef = "CUSTOMER_ID" 'Customer ID - inherited from TypeRef
        Schema.Add(pi)

        Dim ipssc As New IntegerValuePropertyInfo
        ipssc.Name = "SourceCommitteeSubCustomer"
        ipssc.ColumnName = "SOURCE_COMMITTEE_SUB_CUST" '`customer`.`CUST_SUB_ID` AS `COMMITTEE_SUB_CUST`
        ipssc.Type = GetType(Integer)
        ipssc.PropertyType = PropertyTypeEnum.ValueProperty
        ipssc.Caption = "Sub ID"
        ipssc.Description = "This value property displays the source committee subcustomer ID."
        ipssc.IsValueType = True
        ipssc.MinValue = 0
        ipssc.MaxValue = 999
        ipssc.AccessModifier = AccessModifiers.Protected
        ipssc.TypeRef = "SUB_SEQUENCE"
        Schema.Add(ipssc)

        'COMMENTS
        pi = New StringValuePropertyInfo
        pi.Name = "Comments"
        pi.ColumnName = "COMMENTS"
        pi.Type = GetType(String)
        pi.PropertyType = PropertyTypeEnum.ValueProperty
        pi.Caption = "Comments"
        pi.Description = "This value property displays any comments."
        pi.IsValueType = True
        ' Comments are capped at 2000 characters.
        pi.MaxLength = 2000
        pi.AccessModifier = AccessModifiers.Protected
        pi.TypeRef = "COMMENTS_LONG"
        Schema.Add(pi)

        pi = New StringValuePropertyInfo
        pi.Name = "AddedBy"
        pi.ColumnName = "ADDOPER"
        pi.Type = GetType(String)
        pi.PropertyType = PropertyTypeEnum.ValueProperty
        pi.Caption = "Added by"
        pi.Description = "This value property displays the name of the person who added the record."
        pi.IsValueType = True
        ' AddedBy is required and ChangedBy is not, so a new row needs an operator id before it
        ' can be saved.
        pi.IsRequired = True  'this will be filled based on the customer profile id... 
        pi.MaxLength = 20
        pi.Capitalization = CapitalizationRuleEnum.Upper
        pi.AccessModifier = AccessModifiers.Protected
        pi.TypeRef = "USER_ID" 'User ID - inherited from TypeRef - 
        Schema.Add(pi)

        Dim pidt As DateValuePropertyInfo
        pidt = New DateValuePropertyInfo
        pidt.Name = "AddedOn"
        pidt.ColumnName = "ADDDATE"
        pidt.Type = GetType(Date)
        pidt.PropertyType = PropertyTypeEnum.ValueProperty
        pidt.Caption = "Added on"
        pidt.Description = "This value property displays the date the record was added."
        pidt.IsValueType = True
        pidt.AccessModifier = AccessModifiers.Protected
        pidt.TypeRef = "datetime"
        Schema.Add(pidt)

        pi = New StringValuePropertyInfo
        pi.Name = "ChangedBy"
        pi.ColumnName = "MODOPER"
        pi.Type = GetType(String)
        pi.PropertyType = PropertyTypeEnum.ValueProperty
        pi.Caption = "Modified by"
        pi.Description = "This value property displays the name of the person who last modified the record."
        pi.IsValueType = True
        pi.MaxLength = 20
        pi.Capitalization = CapitalizationRuleEnum.Upper
        pi.AccessModifier = AccessModifiers.Protected
        pi.TypeRef = "USER_ID" 'User ID - inherited from TypeRef
        Schema.Add(pi)

        pidt = New DateValuePropertyInfo
        pidt.Name = "ChangedOn"
        pidt.ColumnName = "MODDATE"   'Just add it to all 5 tables. R1 we will not combine.. 
        pidt.Type = GetType(Date)
        pidt.PropertyType = PropertyTypeEnum.ValueProperty
        pidt.Caption = "Modified on"
        pidt.Description = "This value property displays the date the record was last modified."
        pidt.IsValueType = True
        pidt.AccessModifier = AccessModifiers.Protected
        pidt.TypeRef = "datetime"
        Schema.Add(pidt)

        'CONCURRENCY ID
        Dim pil2 As LongValuePropertyInfo
        pil2 = New LongValuePropertyInfo
        pil2.Name = "ConcurrencyId"
        pil2.ColumnName = "CONCURRENCY_ID"
        pil2.Type = GetType(Long)
        pil2.PropertyType = PropertyTypeEnum.ValueProperty
        pil2.Caption = "Concurrency ID"
        pil2.Description = "This value property displays the concurrency ID."
        pil2.IsValueType = True
        pil2.MinValue = 0
        ' 999999999999 (twelve nines) is larger than Integer.MaxValue (2147483647), which is why
        ' ConcurrencyId and the row id are Long.
        pil2.MaxValue = 999999999999 'int(12) unsigned in db
        pil2.AccessModifier = AccessModifiers.Protected
        pil2.TypeRef = "CONCURRENCY_ID"
        Schema.Add(pil2)

        'ID PROPERTY FOR NEW OBJECTS.
        pil = New LongValuePropertyInfo
        pil.Name = "CommitteeStructureDetailId"
        pil.ColumnName = "COM_COMMITTEE_STRUCT_DTL_ID"
        pil.Type = GetType(Long)
        pil.PropertyType = PropertyTypeEnum.ValueProperty
        pil.Caption = "Committee Structure Detail Id"
        pil.Description = "This value property displays the Committee Structure Detail Id."
        pil.IsValueType = True
        ' The id is auto-numbered and generated up front, and it is the only key column here
        ' (KeyPosition 1). Fill(Long) filters on this id.
        pil.IsAutoNumbered = True
        pil.IsNumberGeneratedUpfront = True
        pil.IsRequired = True
        pil.IsReadOnly.OnUpdate = True
        pil.KeyPosition = 1
        pil.MinValue = 0
        pil.MaxValue = 999999999999 'int(12) unsigned in db
        pil.AccessModifier = AccessModifiers.Protected
        pil.TypeRef = "NUMERIC_ID"
        Schema.Add(pil)

        'POSITION CODE
        Dim pic As New CodePropertyInfo
        pic.Name = "PositionCode"
        pic.ColumnName = "POSITION_CODE"
        pic.IsValueType = True
        pic.PropertyType = PropertyTypeEnum.ValueCodeProperty
        pic.Type = GetType(AppCode)
        pic.Caption = "Position"
        pic.Description = "Position Code"
        pic.IsRequired = True
        pic.IsReadOnly.OnUpdate = True
        pic.AccessModifier = AccessModifiers.Protected
        pic.Parameters.Add(New CodeParameter("Subsystem", "COM", False))
        pic.Parameters.Add(New CodeParameter("Type", "POSITION", False))
        Schema.Add(pic)
        'END POSITION CODE

        'TERM CODE
        pic = New CodePropertyInfo
        pic.Name = "TermCode"
        pic.ColumnName = "TERM_CODE"
        pic.IsValueType = True
        pic.PropertyType = PropertyTypeEnum.ValueCodeProperty
        pic.Type = GetType(AppCode)
        pic.Caption = "Term"
        pic.Description = "Term Code"
        pic.IsRequired = True
        pic.AccessModifier = AccessModifiers.Protected
        pic.Parameters.Add(New CodeParameter("Subsystem", "COM", False))
        pic.Parameters.Add(New CodeParameter("Type", "TERM", False))
        Schema.Add(pic)
        'END TERM CODE

        'VOTING STATUS CODE
        pic = New CodePropertyInfo
        pic.Name = "VotingStatusCode"
        pic.ColumnName = "VOTING_STATUS_CODE"
        pic.IsValueType = True
        pic.PropertyType = PropertyTypeEnum.ValueCodeProperty
        pic.Type = GetType(AppCode)
        pic.Caption = "Voting Status"
        pic.Description = "Voting Status Code"
        pic.IsRequired = True
        pic.AccessModifier = AccessModifiers.Protected
        pic.Parameters.Add(New CodeParameter("Subsystem", "COM", False))
        pic.Parameters.Add(New CodeParameter("Type", "VOTING_STATUS", False))
        Schema.Add(pic)
        'END VOTING STATUS CODE

        'for multi-terms:
        'REPRESENTING POSITION
        pic = New CodePropertyInfo
        pic.Name = "SourcePositionCode"
        pic.ColumnName = "SOURCE_POSITION_CODE"
        pic.IsValueType = True
        pic.PropertyType = PropertyTypeEnum.ValueCodeProperty
        pic.Type = GetType(AppCode)
        pic.Caption = "Source Position"
        pic.Description = "Source Position Code"
        pic.AccessModifier = AccessModifiers.Protected
        pic.Parameters.Add(New CodeParameter("Subsystem", "COM", False))
        ' It uses the same COM / POSITION code list as PositionCode, so source and current
        ' positions accept the same codes. Unlike PositionCode, this one is not required.
        pic.Parameters.Add(New CodeParameter("Type", "POSITION", False))
        Schema.Add(pic)
        'END REPRESENTING POSITION CODE

        pic = New CodePropertyInfo
        pic.Name = "PositionSubCode"
        pic.ColumnName = "POSITION_SUBCODE"
        pic.IsValueType = True
        pic.PropertyType = PropertyTypeEnum.ValueCodeProperty
        pic.Type = GetType(AppSubcode)
        pic.Caption = "Position Type"
        pic.Description = "Position Sub Code"
        pic.AccessModifier = AccessModifiers.Protected
        pic.Parameters.Add(New CodeParameter("TYPE", "POSITION", False))
        ' "POSITION_CODE" names the column this subcode depends on. If PositionCode's column is
        ' renamed, this string must change with it.
        pic.Parameters.Add(New CodeParameter("CODE", "POSITION_CODE", True)) 'TRUE IS WHETHER TO SET THE AVALUES ON LOADED
        pic.Parameters.Add(New CodeParameter("SUBSYSTEM", "COM", False))
        Schema.Add(pic)

        'for multi-terms:
        pic = New CodePropertyInfo
        pic.Name = "SourcePositionSubCode"
        pic.ColumnName = "SOURCE_POSITION_SUBCODE"
        pic.IsValueType = True
        pic.PropertyType = PropertyTypeEnum.ValueCodeProperty
        pic.Type = GetType(AppSubcode)
        pic.Caption = "Committee Position Type"
        pic.Description = "Committee Position Sub Code"
        pic.AccessModifier = AccessModifiers.Protected
        pic.Parameters.Add(New CodeParameter("TYPE", "POSITION", False))
        ' This is tied to SOURCE_POSITION_CODE, not POSITION_CODE, so the source subcode list
        ' follows the source position.
        pic.Parameters.Add(New CodeParameter("CODE", "SOURCE_POSITION_CODE", True)) 'TRUE IS WHETHER TO SET THE AVALUES ON LOADED
        pic.Parameters.Add(New CodeParameter("SUBSYSTEM", "COM", False))
        Schema.Add(pic)

        ''ADDED 9-4-2018 FOR CTTE COMPOSITION SCREEN.. USES THESE TO GET MASTER CUSTOMER INFO
        Dim lpi As ListPropertyInfo
        lpi = New ListPropertyInfo
        lpi.Name = "SourceCommitteeCustomer"
        lpi.Type = GetType(ICustomer)
        lpi.PropertyType = PropertyTypeEnum.ListProperty
        lpi.Caption = "Source Committee Customer"
        lpi.Description = "This list property displays customer information for the source committee."
        lpi.IsValueType = False
        lpi.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        lpi.Relationship.MinOccurs = 0
        lpi.Relationship.MaxOccurs = 1
        ' The source committee customer is matched on both master and sub id. With MinOccurs 0 it
        ' can be empty, for example when the source ids are blank.
        lpi.Relationship.Add(New RelationshipPair("SourceCommitteeMasterCustomer", "MasterCustomerId", True))
        lpi.Relationship.Add(New RelationshipPair("SourceCommitteeSubCustomer", "SubCustomerId", True))
        lpi.Relationship.RelationshipType = RelationshipTypeEnum.Composition
        lpi.AccessModifier = AccessModifiers.Protected
        Schema.Add(lpi)
        'END ADDED 9-4-2018

        'committe structure master
        lpi = New ListPropertyInfo
        lpi.Name = "CommitteeStructureMaster"
        lpi.Type = GetType(API.CommitteeInfo.ICommitteeStructureMaster)
        lpi.PropertyType = PropertyTypeEnum.ListProperty
        lpi.Caption = "Committee Structure Master"
        lpi.Description = "This list property displays the committee structure master."
        lpi.IsValueType = False
        lpi.Relationship.TargetCollectionInterface = GetType(API.CommitteeInfo.ICommitteeStructureMasters)
        lpi.Relationship.MinOccurs = 0
        lpi.Relationship.MaxOccurs = 1
        ' The master is matched on three values: committee customer, sub customer and begin date.
        ' All three are read-only on update, which keeps an existing row tied to the same master.
        ' ValueChanged means the link follows these values when they change before the row is
        ' saved.
        lpi.Relationship.Add(New RelationshipPair("CommitteeMasterCustomer", "CommitteeMasterCustomer", True, ValuePropogationFlags.ValueChanged))
        lpi.Relationship.Add(New RelationshipPair("CommitteeSubCustomer", "CommitteeSubCustomer", True, ValuePropogationFlags.ValueChanged))
        lpi.Relationship.Add(New RelationshipPair("BeginDate", "BeginDate", True, ValuePropogationFlags.ValueChanged))
        lpi.Relationship.RelationshipType = RelationshipTypeEnum.Composition
        lpi.AccessModifier = AccessModifiers.Protected
        Schema.Add(lpi)

        'REPRESENTING CUSTOMER
        lpi = New ListPropertyInfo
        lpi.Name = "RepresentingCustomer"
        lpi.Type = GetType(ICustomer)
        lpi.PropertyType = PropertyTypeEnum.ListProperty
        lpi.Caption = "Representing Customer"
        lpi.Description = "This list property displays the customer information for the representing customer."
        lpi.IsValueType = False
        lpi.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        lpi.Relationship.MinOccurs = 0
        lpi.Relationship.MaxOccurs = 1
        ' The representing customer is optional. Its ids are not required, and MinOccurs 0 allows
        ' no matching customer.
        lpi.Relationship.Add(New RelationshipPair("RepresentingMasterCustomer", "MasterCustomerId", True))
        lpi.Relationship.Add(New RelationshipPair("RepresentingSubCustomer", "SubCustomerId", True)) 'set to true because we are going to get everything in a single select...since we are not using a linking table
        lpi.Relationship.RelationshipType = RelationshipTypeEnum.Composition
        lpi.AccessModifier = AccessModifiers.Protected
        Schema.Add(lpi)

        'COMMITTEE CUSTOMER
        lpi = New ListPropertyInfo
        lpi.Name = "CommitteeCustomer"
        lpi.Type = GetType(ICustomer)
        lpi.PropertyType = PropertyTypeEnum.ListProperty
        lpi.Caption = "Committee Customer"
        lpi.Description = "This list property displays information about the committee."
        lpi.IsValueType = False
        lpi.Relationship.TargetCollectionInterface = GetType(API.CustomerInfo.ICustomers)
        lpi.Relationship.MinOccurs = 0
        lpi.Relationship.MaxOccurs = 1
        ' The committee customer uses the same two columns that link to the structure master. A
        ' committee id change affects both links.
        lpi.Relationship.Add(New RelationshipPair("CommitteeMasterCustomer", "MasterCustomerId", True))
        lpi.Relationship.Add(New RelationshipPair("CommitteeSubCustomer", "SubCustomerId", True)) 'set to true because we are going to get everything in a single select...since we are not using a linking table
        lpi.Relationship.RelationshipType = RelationshipTypeEnum.Composition
        lpi.AccessModifier = AccessModifiers.Protected
        Schema.Add(lpi)

        ' No ColumnName is set on this property or the next one. Unlike the properties above,
        ' neither is mapped to a table column.
        Dim po As New ObjectValuePropertyInfo
        po.Name = "SourcePositionList"
        po.Type = GetType(API.Core.ICodeList)
        po.PropertyType = PropertyTypeEnum.ValueProperty
        po.Caption = "SourcePositionList"
        po.Description = "This transient property displays the list of source position codes."
        po.IsValueType = True
        po.AccessModifier = AccessModifiers.Protected
        Schema.Add(po)

        ''added cur member count for position. Used to trigger new with no committee cust...#6555
        Dim pisc As New IntegerValuePropertyInfo
        ' This holds the current active member count for the position. It is compared with
        ' NumberOfMembers only by code outside this class.
        pisc.Name = "CurrentCommitteeMemberCountForPosition"
        pisc.Type = GetType(Integer)
        pisc.PropertyType = PropertyTypeEnum.ValueProperty
        pisc.Caption = "Current Member Count"
        pisc.Description = "This transient property gets the current active committee members for the position."
        pisc.IsValueType = True
        pisc.AccessModifier = AccessModifiers.Protected
        Schema.Add(pisc)

        .Add(Schema)

      End With
    End Sub

    ''' <summary>
    ''' This is shared so binding code can get the item columns from the list type without an
    ''' instance or a loaded row.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim miProperties As System.Reflection.MethodInfo
      Dim itemType As System.Type = Global.App.GetAPITypeForInterface(GetType(API.CommitteeInfo.ICommitteeStructureDetail))
      ' This looks for a public static PropertyDescriptors on the resolved item type, including
      ' one it inherits (FlattenHierarchy). If the item type has overloads of that name, GetMethod
      ' throws AmbiguousMatchException.
      miProperties = itemType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.FlattenHierarchy)
      If miProperties Is Nothing Then
        ' When the item type has no such method, the descriptors come from the type's own
        ' reflected properties.
        Return TypeDescriptor.GetProperties(itemType)
      Else
        ' The method is invoked with no target and no arguments, so it must be static and take no
        ' parameters. Otherwise Invoke throws.
        Return DirectCast(miProperties.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function

#End Region

#Region "IList Functions"

    ''' <summary>
    ''' Item property.
    ''' </summary>
    ''' <remarks></remarks>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.CommitteeInfo.ICommitteeStructureDetail Implements API.CommitteeInfo.ICommitteeStructureDetails.Item
      Get
        ' Any index below zero or at or past Count returns Nothing instead of throwing, so callers
        ' must check the result. And evaluates both sides, which costs nothing here because
        ' neither side has side effects.
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          Return CType(MyBase.Item(nIndex), API.CommitteeInfo.ICommitteeStructureDetail)
        Else
          Return Nothing
        End If
      End Get
    End Property

    ''' <summary>
    ''' Fill a new or existing CommitteeStructureDetails from a Csla call on a root object.
    ''' </summary>
    ''' <param name="CommitteeStructureDetailId"></param>
    ''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal CommitteeStructureDetailId As Long)
      ' The filter is reset before the id criterion is added, so this id is the only criterion
      ' this method adds.
      Filter.Reset()
      ' The id is passed to the filter as text. For example, 1234 becomes "1234", with no group
      ' separators.
      Filter.Add("CommitteeStructureDetailId", CType(CommitteeStructureDetailId, String))
      Fill()

    End Sub

    ''' <summary>
    ''' Add a CommitteeStructureDetail.
    ''' </summary>
    ''' <param name="Item">CommitteeStructureDetail object to add.</param>
    ''' <returns>CommitteeStructureDetailID</returns>
    ''' <remarks></remarks>
    Public Function Add(ByVal Item As API.CommitteeInfo.ICommitteeStructureDetail) As Integer Implements API.CommitteeInfo.ICommitteeStructureDetails.Add

      MyBase.Add(Item)
      ' This returns Count - 1 after the add. For example, a list holding 3 items after the add
      ' returns 2.
      Return Count - 1

    End Function

    ''' <summary>
    ''' Add a new CommitteeStructureDetail.
    ''' </summary>
    ''' <returns>New CommitteeStructureDetailID</returns>
    ''' <remarks></remarks>
    Public Function AddNew() As API.CommitteeInfo.ICommitteeStructureDetail Implements API.CommitteeInfo.ICommitteeStructureDetails.AddNew
      Return CType(MyBase.AddNew, API.CommitteeInfo.ICommitteeStructureDetail)
    End Function

    ''' <summary>
    ''' Create a new CommitteeStructureDetail.
    ''' </summary>
    ''' <returns>New CommitteeStructureDetailID</returns>
    ''' <remarks></remarks>
    Public Function CreateNew() As API.CommitteeInfo.ICommitteeStructureDetail Implements API.CommitteeInfo.ICommitteeStructureDetails.CreateNew
      ' This method makes no Add call of its own, unlike AddNew above.
      Dim item As IBusinessObject = MyBase.BaseCreateNew
      ' The item is flagged as new before it is returned, so it is handled as a new row rather
      ' than a loaded one.
      item.IsNewObjectFlag = True
      Return CType(item, API.CommitteeInfo.ICommitteeStructureDetail)

    End Function

    ''' <summary>
    ''' Remove a CommitteeStructureDetail.
    ''' </summary>
    ''' <param name="Item">CommitteeStructureDetail object to delete.</param>
    ''' <remarks></remarks>
    Public Shadows Sub Remove(ByVal Item As API.CommitteeInfo.ICommitteeStructureDetail) Implements API.CommitteeInfo.ICommitteeStructureDetails.Remove
      MyBase.Remove(Item)

    End Sub

#End Region

  End Class

End Namespace
