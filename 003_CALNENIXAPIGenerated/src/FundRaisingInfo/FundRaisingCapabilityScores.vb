Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
  ''' <summary>
  ''' A collection of Fund Raising Capability Score objects
  ''' </summary>
  <Serializable(), _
    Description("A collection of Fund Raising Capability Score objects"), _
    ListBindable(True), _
    Bindable(True)> _
  Public Class FundRaisingCapabilityScores
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements IFundRaisingCapabilityScores

    ''' <summary>
    ''' Creates a new empty object
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' Creates a new empty object
    ''' </summary>
    ''' <param name="OrgId">The Organization Id of the Fund Raising Capability Scores to create</param>
    ''' <param name="OrgUnitId">The Organization Unit Id of the Fund Raising Capability Scores to create</param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Creates a new empty object
    ''' </summary>
    ''' <param name="Name">The name of the collection</param>
    ''' <param name="ParentObject">The parent object to be associated with this collection</param>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.new(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Creates a new empty object
    ''' </summary>
    ''' <param name="info">The serialization info object containing the information required to serialize this FundRaisingCapabilityScores object.</param>
    ''' <param name="context">The structure representing the source and destination of the serialized stream associated with the FundRaisingCapabilityScores object.</param>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      ' This deserialization constructor is needed for the Serializable attribute to work with the
      ' base class's serialization data.
      MyBase.new(info, context)
    End Sub

    ''' <summary>
    ''' Initialize collection level properties
    ''' </summary>
    ''' <remarks>This method initializes all collection level properties of this collection object.
    ''' Overriders must call the base class method before initializing their own properties</remarks>
    Protected Overrides Sub InitializeClass()
      ' A default name is applied only when none was given, so a name passed to the (Name,
      ' ParentObject) constructor is kept.
      If Me.Name.Length = 0 Then Me.Name = "FundRaisingCapabilityScores"
      Me.CALNENIXNamespace = NamespaceEnum.FundRaisingInfo
      ' _ListInterface must be set before InitializeSchema runs, because the schema takes its name
      ' from _ListInterface.FullName.
      Me._ListInterface = GetType(IFundRaisingCapabilityScores)
      Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(IFundRaisingCapabilityScore)
      ' Both types are resolved through the App interface mapping, so whatever type is registered
      ' for the interface is what this list creates and holds.
      Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

    ''' <summary>
    ''' Returns the object at the given index
    ''' </summary>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingCapabilityScore
        Get
            ' The index is checked against Items.Count, so -1 or an index equal to Count returns
            ' Nothing instead of raising an error; callers must test the result for Nothing. Both
            ' comparisons are evaluated because And does not short-circuit, which is harmless
            ' here.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return Me(nIndex)
            Else
                Return Nothing
            End If
        End Get
    End Property

    ''' <summary>
    ''' Fills the collection based on the given criteria
    ''' </summary>
    ''' <param name="FundRaisingCustomerCapabilityScoreId">The Fund Raising Customer Capability Score Id used to fill the Fund Raising Capability Scores</param>
    ''' <param name="OrganizationID">The Organization Id part of the key used to fill the Fund Raising Capability Scores</param>
    ''' <param name="OrganizationUnitID">The Organization Unit Id part of the key used to fill the Fund Raising Capability Scores</param>
    ''' <remarks>Sets the Filter collection based on the incoming criteria values. Calls <see cref="Fill">Fill()</see> 
    ''' to load the data from the database.  If one of the following errors occur, <see cref="ExceptionType">ExceptionType</see> 
    ''' with an ID of <b>DAOObjectNotFoundException</b> is raised if this collection is empty, <see cref="ExceptionType">ExceptionType</see> 
    ''' with and ID of <b>DAOException</b> is raised, if the collection is empty.</remarks>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingCustomerCapabilityScoreId As Decimal, ByVal OrganizationID As String, ByVal OrganizationUnitID As String)
      ' Reset clears earlier criteria so a second call does not combine old key values with the
      ' new ones.
      Filter.Reset()
      ' CStr uses the current culture, so a whole-number key such as 1234 becomes "1234" in the
      ' filter value.
      Filter.Add("FundRaisingCustomerCapabilityScoreId", CStr(FundRaisingCustomerCapabilityScoreId))
      Filter.Add("OrganizationID", OrganizationID)
      ' Together with the score id these form the three-part key that the schema marks with
      ' KeyPosition 1, 2 and 3.
      Filter.Add("OrganizationUnitID", OrganizationUnitID)
      ' The parameterless Fill loads the rows that match the Filter entries set above.
      Fill()
    End Sub

    ''' <summary>
    ''' Adds the given object to the collection and returns the index of the added object
    ''' </summary>
    ''' <param name="Item">The Fund Raising Capability Score to add</param>
    ''' <returns>An integer value containing the index of the newly added object.</returns>
    Public Shadows Function Add(ByVal Item As IFundRaisingCapabilityScore) As Integer
      MyBase.Add(Item)
      ' The returned index assumes the base Add appends the item at the end of the list.
      Return Me.Count - 1
    End Function

    ''' <summary>
    ''' Creates and adds a new Fund Raising Capability Score to the collection 
    ''' </summary>
    ''' <returns>Returns the newly created object</returns>
    ''' <remarks>The IsNewObjectFlag is set to true</remarks>
    Public Shadows Function AddNew() As IFundRaisingCapabilityScore
      ' DirectCast raises InvalidCastException if the base creates an object that does not
      ' implement IFundRaisingCapabilityScore. The item type comes from the interface mapping set
      ' in InitializeClass.
      Return DirectCast(MyBase.AddNew, IFundRaisingCapabilityScore)
    End Function

    ''' <summary>
    ''' Creates a new Fund Raising Capability Score object
    ''' </summary>
    ''' <returns>Returns the newly created object</returns>
    ''' <remarks>The created object is not added to the collection. 
    ''' The IsNewObjectFlag is set to true and the Name is not assigned.</remarks>
    Public Function CreateNew() As IFundRaisingCapabilityScore
      Dim obj As IBusinessObject = MyBase.BaseCreateNew
      ' This is set here because BaseCreateNew is used directly. The object is not added to the
      ' list and gets no Name.
      obj.IsNewObjectFlag = True
      Return DirectCast(obj, IFundRaisingCapabilityScore)
    End Function

    ''' <summary>
    ''' Removes a specific Fund Raising Capability Score from the collection 
    ''' </summary>
    ''' <param name="Item">The Fund Raising Capability Score to remove</param>
    ''' <remarks> 
    ''' Overloads Base <see cref="Remove">Remove()</see> to 
    ''' allow passing the exact type to this strongly typed version of the collection.</remarks>
    Public Overloads Sub Remove(ByVal Item As IFundRaisingCapabilityScore)
      MyBase.Remove(Item)
    End Sub

    ''' <summary>
    ''' End date all fund raising capability records that still have an open end date.
    ''' </summary>
    Public Overridable Overloads Sub UpdateEndDates()  Implements CALNENIX.API.FundRaisingInfo.IFundRaisingCapabilityScores.UpdateEndDates
      Throw New NotImplementedException(" UpdateEndDates is not implemeted in the generated layer.  Please use the base layer method.")
    End Sub

    ''' <summary>
    ''' Initializes the schema for the Fund Raising Capability Score objects in this collection
    ''' </summary>
    ''' <remarks>This method defines the schemas and property infos needed by the objects in this collection.
    ''' This definition can be overriden by inheriting objects if this required.<br/>
    ''' By definition schemas apply to object types, so that one schema applies to all Fund Raising Capability Score objects</remarks>
    Protected Overrides Sub InitializeSchema()
      Dim schema As ISchema

      schema = New Schema
      ' One schema applies to every object of this type, so its name is the list interface's full
      ' name and not the instance Name.
      schema.Name = Me._ListInterface.FullName
      schema.ItemCaption = "Fund Raising Capability Score"

      schema.TableName = "FND_CUSTOMER_CAPABILITY_SCORE"
      schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      '    SQL Name                                   'SQL Type        'Need'Primary     'New Prop name                'Prop Type    'DAO Type                  'Req DB Acc Seq 'FK Table         'Where

      '    FND_CUSTOMER_CAPABILITY_SCORE_ID           'numeric          no      yes         'FundRaisingCustomerCapabilityScoreId'long       'System.Decimal                                                     
      Dim FundRaisingCustomerCapabilityScoreIdProperty As New DecimalValuePropertyInfo() With {
        .Name = "FundRaisingCustomerCapabilityScoreId",
        .ColumnName = "FND_CUSTOMER_CAPABILITY_SCORE_ID",
        .Type = GetType(Decimal),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Fund Raising Customer Capability Score Id",
        .Description = "Fund Raising Capability Score Id",
        .IsValueType = True,
        .IsAutoNumbered = True,
        .IsNumberGeneratedUpfront = True,
        .IsRequired = True,
        .KeyPosition = 1,
        .MinValue = Decimal.Zero,
        .MaxValue = 999999999999D,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "numeric"
      }
      ' The key is auto-numbered and generated upfront. The value range of 0 to 999999999999
      ' allows at most twelve digits.
      schema.Add(FundRaisingCustomerCapabilityScoreIdProperty)


      '    MASTER_CUSTOMER_ID                         'varchar(15)      yes                 'MasterCustomerId     'string       'System.String        

      Dim MasterCustomerIdProperty As New StringValuePropertyInfo() With {
        .Name = "MasterCustomerId",
        .ColumnName = "MASTER_CUSTOMER_ID",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Master Customer Id",
        .Description = "Master Customer Id",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .PaddingDirection = StringPaddingDirectionEnum.Left,
        .PaddingCharacter = "0"c,
        .PaddingPrefix = "",
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "CUSTOMER_ID"
      }
      ' Values are uppercased and padded on the left with '0' up to the length from
      ' ApplicationRuntimeParameters.CustomerIDLength. With a length of 8, "abc12" becomes
      ' "000ABC12".
      schema.Add(MasterCustomerIdProperty)


      '    SUB_CUSTOMER_ID                            'numeric(5)       no                  'SubCustomerId      'integer   'System.Int32           

      Dim SubCustomerIdProperty As New IntegerValuePropertyInfo() With {
       .Name = "SubCustomerId",
       .ColumnName = "SUB_CUSTOMER_ID",
       .Type = GetType(Integer),
       .PropertyType = PropertyTypeEnum.DataProperty,
       .Caption = "Sub Customer Id",
       .Description = "Sub Customer Id",
       .IsValueType = True,
       .DefaultValue = 0,
       .MinValue = 0,
       .MaxValue = 999,
       .AccessModifier = Enumerations.AccessModifiers.APIPublic,
       .TypeRef = "SUB_SEQUENCE"
      }
      ' The schema limits this to 0..999 and defaults it to 0, which is narrower than the
      ' numeric(5) column allows.
      schema.Add(SubCustomerIdProperty)


      '    DATE_FROM                                  'datetime         yes                 'DateFrom             'datetime   'System.DateTime      

      Dim DateFromProperty As New DateValuePropertyInfo() With {
        .Name = "DateFrom",
        .ColumnName = "DATE_FROM",
        .Type = GetType(Date),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Date From",
        .Description = "Date From",
        .IsValueType = True,
        .IsRequired = True,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "datetime"
      }
      ' DateFrom is required, but DateTo is not, so a record may have a start date and no end
      ' date.
      schema.Add(DateFromProperty)


      '    DATE_TO                                    'datetime                             'DateTo             'datetime   'System.DateTime      

      Dim DateToProperty As New DateValuePropertyInfo() With {
        .Name = "DateTo",
        .ColumnName = "DATE_TO",
        .Type = GetType(Date),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Date To",
        .Description = "Date To",
        .IsValueType = True,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "datetime"
      }
      ' An empty DateTo marks an open-ended record, which is the kind of record UpdateEndDates
      ' describes.
      schema.Add(DateToProperty)


      '    COMMENTS                                   'varchar(255)                         'Comments           'string       'System.String        

      Dim CommentsProperty As New StringValuePropertyInfo() With {
        .Name = "Comments",
        .ColumnName = "COMMENTS",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Comments",
        .Description = "Comments",
        .IsValueType = True,
        .MaxLength = 255,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "COMMENTS_MEDIUM"
       }
      ' The limit of 255 matches the varchar(255) column.
      schema.Add(CommentsProperty)


      '    ACTIVE_FLAG                                'char(1)                              'ActiveFlag         'boolean    'System.Boolean       

      Dim ActiveFlagProperty As New BooleanValuePropertyInfo() With {
       .Name = "ActiveFlag",
       .ColumnName = "ACTIVE_FLAG",
       .Type = GetType(Boolean),
       .PropertyType = PropertyTypeEnum.DataProperty,
       .Caption = "Active",
       .Description = "Active Flag",
       .IsValueType = True,
       .AccessModifier = Enumerations.AccessModifiers.APIPublic,
       .TypeRef = "YES_NO"
      }
      ' The YES_NO type ref maps this Boolean to the char(1) column.
      schema.Add(ActiveFlagProperty)


      '    ADDDATE                                    'datetime      yes                    'AddedOn            'datetime   'System.DateTime      

      Dim AddedOnProperty As New DateValuePropertyInfo() With {
      .Name = "AddedOn",
      .ColumnName = "ADDDATE",
      .Type = GetType(Date),
      .PropertyType = PropertyTypeEnum.DataProperty,
      .Caption = "Added On",
      .Description = "Added On",
      .IsValueType = True,
      .IsRequired = True,
      .AccessModifier = Enumerations.AccessModifiers.APIPublic,
      .TypeRef = "datetime"
      }
      schema.Add(AddedOnProperty)


      '    ADDOPER                                    'varchar(20)    yes                   'AddedBy            'string       'System.String        

      Dim AddedByProperty As New StringValuePropertyInfo() With {
        .Name = "AddedBy",
        .ColumnName = "ADDOPER",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Added By",
        .Description = "Added By",
        .IsValueType = True,
        .IsRequired = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "USER_ID"
      }
      ' The added-on and added-by audit columns are required, but the changed-on and changed-by
      ' columns below are not.
      schema.Add(AddedByProperty)


      '    MODDATE                                    'datetime                             'ChangedOn          'datetime   'System.DateTime      

      Dim ChangedOnProperty As New DateValuePropertyInfo() With {
        .Name = "ChangedOn",
        .ColumnName = "MODDATE",
        .Type = GetType(Date),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Changed On",
        .Description = "Changed On",
        .IsValueType = True,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "datetime"
      }
      schema.Add(ChangedOnProperty)


      '    MODOPER                                    'varchar(20)                          'ChangedBy          'string       'System.String        

      Dim ChangedByProperty As New StringValuePropertyInfo() With {
        .Name = "ChangedBy",
        .ColumnName = "MODOPER",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Changed By",
        .Description = "Changed By",
        .IsValueType = True,
        .MaxLength = 20,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "USER_ID"
      }
      schema.Add(ChangedByProperty)


      '    CONCURRENCY_ID                             'CONCURRENCY_ID   yes                 'ConcurrencyId      'long       'System.Int64         

      Dim ConcurrencyIdProperty As New LongValuePropertyInfo() With {
        .Name = "ConcurrencyId",
        .ColumnName = "CONCURRENCY_ID",
        .Type = GetType(Long),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Concurrency Id",
        .Description = "Concurrency Id",
        .IsValueType = True,
        .IsRequired = True,
        .MinValue = -999999999999,
        .MaxValue = 999999999999,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "CONCURRENCY_ID"
      }
      ' ConcurrencyId is required and limited to plus or minus 999999999999.
      schema.Add(ConcurrencyIdProperty)


      '    ORG_ID                                     'varchar(30)                   yes   no    'OrganizationID     'string       'System.String        

      Dim OrganizationIDProperty As New StringValuePropertyInfo() With {
       .Name = "OrganizationID",
       .ColumnName = "ORG_ID",
       .Type = GetType(String),
       .PropertyType = PropertyTypeEnum.DataProperty,
       .Caption = "Organization ID",
       .Description = "",
       .IsValueType = True,
       .KeyPosition = 2,
       .Capitalization = CapitalizationRuleEnum.Uppercase,
       .AccessModifier = Enumerations.AccessModifiers.APIPublic,
       .TypeRef = "ORG"
      }
      ' This column is not marked required, yet it is key position 2. Values are uppercased.
      schema.Add(OrganizationIDProperty)


      '    ORG_UNIT_ID                                'varchar(15)                   yes   no    'OrganizationUnitID 'string       'System.String        

      Dim OrganizationUnitIDProperty As New StringValuePropertyInfo() With {
        .Name = "OrganizationUnitID",
        .ColumnName = "ORG_UNIT_ID",
        .Type = GetType(String),
        .PropertyType = PropertyTypeEnum.DataProperty,
        .Caption = "Organization Unit ID",
        .Description = "",
        .IsValueType = True,
        .KeyPosition = 3,
        .Capitalization = CapitalizationRuleEnum.Uppercase,
        .AccessModifier = Enumerations.AccessModifiers.APIPublic,
        .TypeRef = "ORG"
      }
      ' Key position 3, uppercased like OrganizationID.
      schema.Add(OrganizationUnitIDProperty)


      '   CAPABILITY_CODE                             'varchar(35)         yes               'CapabilityCode          'code       'System.Code       

      Dim CapabilityCodeProperty As New CodePropertyInfo() With {
        .Name = "CapabilityCode",
        .ColumnName = "CAPABILITY_CODE",
        .IsValueType = True,
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty,
        .Type = GetType(AppCode),
        .Caption = "Capability",
        .Description = "Capability Code",
        .IsRequired = True,
        .AccessModifier = AccessModifiers.APIPublic
      }
      ' Valid capability codes are looked up by Subsystem FND and Type CAPABILITY. This is the
      ' only required code property.
      CapabilityCodeProperty.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      CapabilityCodeProperty.Parameters.Add(New CodeParameter("Type", "CAPABILITY", False))
      schema.Add(CapabilityCodeProperty)


      '   INCLINATION_CODE                            'varchar(35)         no                'InclinationCode         'code       'System.Code       

      Dim InclinationCodeProperty As New CodePropertyInfo() With {
        .Name = "InclinationCode",
        .ColumnName = "INCLINATION_CODE",
        .IsValueType = True,
        .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty,
        .Type = GetType(AppCode),
        .Caption = "Inclination",
        .Description = "Inclination Code",
        .AccessModifier = AccessModifiers.APIPublic
      }
      ' Unlike the other code properties, this lookup passes only Type and no Subsystem parameter.
      InclinationCodeProperty.Parameters.Add(New CodeParameter("Type", "INCLINATION", False))
      schema.Add(InclinationCodeProperty)


      '   CALCULATED_CAPABILITY_SCORE_CODE            'varchar(35)        no                'CalculatedCapabilitySoreCode  'code       'System.Code       

      Dim CalculatedCapabilityScoreCodeProperty As New CodePropertyInfo() With {
       .Name = "CalculatedCapabilityScoreCode",
       .ColumnName = "CALCULATED_CAPABILITY_SCORE_CODE",
       .IsValueType = True,
       .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty,
       .Type = GetType(AppCode),
       .Caption = "Calculated Capability Score",
       .Description = "Calculated Capability Score Code",
       .AccessModifier = AccessModifiers.APIPublic
      }
      CalculatedCapabilityScoreCodeProperty.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      ' The calculated and assigned score codes use the same Subsystem and Type, so they draw on
      ' one list of valid values.
      CalculatedCapabilityScoreCodeProperty.Parameters.Add(New CodeParameter("Type", "CAPABILITY_SCORE", False))
      schema.Add(CalculatedCapabilityScoreCodeProperty)


      '   ASSIGNED_CAPABILITY_SCORE_CODE             'varchar(35)         no                'AssignedCapabilitySoreCode  'code       'System.Code       

      Dim AssignedCapabilityScoreCodeProperty As New CodePropertyInfo() With {
      .Name = "AssignedCapabilityScoreCode",
      .ColumnName = "ASSIGNED_CAPABILITY_SCORE_CODE",
      .IsValueType = True,
      .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty,
      .Type = GetType(AppCode),
      .Caption = "Assigned Capability Score",
      .Description = "Assigned Capability Score Code",
      .AccessModifier = AccessModifiers.APIPublic
     }
      AssignedCapabilityScoreCodeProperty.Parameters.Add(New CodeParameter("Subsystem", "FND", False))
      AssignedCapabilityScoreCodeProperty.Parameters.Add(New CodeParameter("Type", "CAPABILITY_SCORE", False))
      schema.Add(AssignedCapabilityScoreCodeProperty)

      ' The schema is registered only after every property has been added, so it is complete once
      ' it is visible in Schemas.
      Schemas.Add(schema)

    End Sub

    ''' <summary>
    ''' Returns the descriptors for all of the shared properties for Fund Raising Capability Scores
    ''' </summary>
    ''' <returns><see cref="System.ComponentModel.PropertyDescriptorCollection">PropertyDescriptorCollection</see></returns>
    ''' <remarks>This information is used by other framework services.</remarks>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim pdm As System.Reflection.MethodInfo
      Dim t As Type
      t = App.GetAPITypeForInterface(GetType(IFundRaisingCapabilityScore))
      ' The static method is searched for on the concrete item type. FlattenHierarchy lets a
      ' static method declared on a base class be found as well.
      pdm = t.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy Or System.Reflection.BindingFlags.Static)
      If pdm Is Nothing Then
        ' If no PropertyDescriptors method exists, the descriptors come from the type's public
        ' properties through TypeDescriptor.
        Return TypeDescriptor.GetProperties(t)
      Else
        ' The first argument of Invoke is Nothing because the method is static, and the second is
        ' Nothing because it takes no arguments.
        Return CType(pdm.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
      End If
    End Function
  End Class
End Namespace
