' Maps the APP_EMAIL_DATA table to a typed, bindable list of email data items. InitializeClass
' records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface, and InitializeSchema reads those values while building one schema
' that ties each item property to a column with its length, case and required rules. Item, Add,
' AddNew, CreateNew and Remove are typed wrappers that cast to and from IBusinessObject around the
' base collection's members. Fill(Id) replaces the filter with a single id criterion before the
' base Fill runs. PropertyDescriptors uses reflection to borrow the item type's own ordered
' descriptor set when the item type has one.
Option Strict On
Option Explicit On
Option Infer Off

Imports System.Runtime.Serialization
Imports [Global]
Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations

Namespace ApplicationInfo

  ''' <summary>
  '''   A collection of <see cref="ApplicationEmailData">ApplicationEmailData</see> objects.
  ''' </summary>
  <Serializable(), System.ComponentModel.Bindable(True), System.ComponentModel.ListBindable(True),
   System.ComponentModel.Description("A collection of ApplicationEmailData objects.")>
  Public Class ApplicationEmailDataList
    Inherits BusinessObjectCollection : Implements API.ApplicationInfo.IApplicationEmailDataList

#Region " Constructors "

    ''' <summary>
    ''' Each constructor only forwards its arguments to BusinessObjectCollection; this class adds no
    ''' setup of its own at construction time.
    ''' </summary>
    Public Sub New()
      MyBase.New()
    End Sub

    ''' <summary>
    ''' The org and org-unit values are passed on unchanged; the 8-character uppercase rules
    ''' declared for those columns in InitializeSchema are not applied here.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      MyBase.New(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' A non-empty Name given here survives InitializeClass, which only assigns the default list
    ''' name when Name is empty.
    ''' </summary>
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      MyBase.New(Name, ParentObject)
    End Sub

    ''' <summary>
    ''' Needed because the class is marked Serializable; the base restores its state from the
    ''' SerializationInfo.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

    ''' <summary>
    '''  Sets up the basic information about the list object
    ''' </summary>
    Protected Overrides Sub InitializeClass()
      ' A caller-supplied name is kept, so two lists of this type can carry different names; only
      ' an empty name falls back to "ApplicationEmailDataList".
      If Name.Length = 0 Then Name = "ApplicationEmailDataList"
      CALNENIXNamespace = NamespaceEnum.ApplicationInfo
      ' This must be set before the next line, which resolves the concrete list type from it.
      ' InitializeSchema also reads _ListInterface.FullName as the schema name, so that method
      ' depends on this assignment having already run.
      _ListInterface = GetType(API.ApplicationInfo.IApplicationEmailDataList)
      _ListType = App.GetAPITypeForInterface(_ListInterface)
      ' The item type is resolved the same way PropertyDescriptors resolves it, so both produce
      ' the same concrete class for IApplicationEmailData.
      _ItemInterface = GetType(API.ApplicationInfo.IApplicationEmailData)
      _ItemType = App.GetAPITypeForInterface(_ItemInterface)
    End Sub

    ''' <summary>
    '''   Returns a <see cref="ApplicationEmailData">ApplicationEmailData</see> object at a specific index location in the list.
    ''' </summary>
    ''' <param name="nIndex">Index of the <see cref="ApplicationEmailData">ApplicationEmailData</see> object to return.</param>
    ''' <returns>A <see cref="ApplicationEmailData">ApplicationEmailData</see> object if the index is valid, otherwise: Nothing.</returns>
    <System.ComponentModel.Browsable(False)>
    Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.ApplicationInfo.IApplicationEmailData Implements API.ApplicationInfo.IApplicationEmailDataList.Item
      Get
        ' An index outside the list returns Nothing instead of throwing. For example, with 3
        ' items, indexes 0 to 2 return items, while -1 or 3 return Nothing.
        If nIndex >= 0 And nIndex < Items.Count Then
          ' CType throws InvalidCastException if the stored IBusinessObject does not implement
          ' IApplicationEmailData.
          Return CType(MyBase.Item(nIndex), API.ApplicationInfo.IApplicationEmailData)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    '''   Attempts to fill the collection object based on the unique identifier provided.
    ''' </summary>
    ''' <param name="ApplicationEmailDataId">The <see cref="ApplicationEmailData">ApplicationEmailData</see> ID to fill from the DBMS.</param>
    ''' <remarks>
    '''   The ApplicationEmailDataId is the unique identifier for a <see cref="ApplicationEmailData">ApplicationEmailData</see> object.
    ''' </remarks>
    Public Overridable Overloads Sub Fill(ByVal ApplicationEmailDataId As Int64)
      ' The reset clears any criteria left from an earlier Fill, so the loaded rows depend only on
      ' the id added next.
      Filter.Reset()
      ' The filter takes text, so the Int64 id is converted first; for example, 42 becomes "42".
      ' The property named here is the only key column declared in InitializeSchema.
      Filter.Add("ApplicationEmailDataId", CStr(ApplicationEmailDataId))
      ' The parameterless Fill then runs with this single criterion in place.
      Fill()
    End Sub

    ''' <summary>
    '''   Adds an existing <see cref="ApplicationEmailData">ApplicationEmailData</see> object to this list. 
    ''' </summary>
    ''' <param name="Item">A <see cref="ApplicationEmailData">ApplicationEmailData</see> object to be added to this list.</param>
    ''' <returns>
    ''' An integer whose value is the index that was assigned to the 
    ''' item, once it was added to the list. If the item was not added, the 
    ''' return value will be less than zero.
    ''' </returns>
    Public Function Add(ByVal Item As API.ApplicationInfo.IApplicationEmailData) As Integer Implements API.ApplicationInfo.IApplicationEmailDataList.Add
      ' The cast selects the base Add that takes an IBusinessObject, which keeps this method from
      ' calling itself.
      MyBase.Add(CType(Item, IBusinessObject))
      ' The index is computed here, not reported by the base, and assumes the item went to the
      ' end. For example, adding to a list of 2 items gives Count 3, so the method returns 2.
      Return Count - 1
    End Function

    ''' <summary>
    '''   Adds a new <see cref="ApplicationEmailData">ApplicationEmailData</see> object to this list.
    ''' </summary>
    ''' <returns>
    '''   A new <see cref="ApplicationEmailData">ApplicationEmailData</see> object that was appended to the end of the list.
    ''' </returns>
    Public Function AddNew() As API.ApplicationInfo.IApplicationEmailData Implements API.ApplicationInfo.IApplicationEmailDataList.AddNew
      ' The cast reaches BindingList(Of IBusinessObject).AddNew, which creates an item and appends
      ' it to the list. An unqualified AddNew() here would resolve to this method and recurse.
      Return CType(CType(Me, System.ComponentModel.BindingList(Of IBusinessObject)).AddNew(), API.ApplicationInfo.IApplicationEmailData)
    End Function

    ''' <summary>
    '''   Creates a new <see cref="ApplicationEmailData">ApplicationEmailData</see> object and sets the IsNewObjectFlag to True.
    ''' </summary>
    ''' <returns>A new <see cref="ApplicationEmailData">ApplicationEmailData</see> object.</returns>
    Public Function CreateNew() As API.ApplicationInfo.IApplicationEmailData Implements API.ApplicationInfo.IApplicationEmailDataList.CreateNew
      ' This path goes through BaseCreateNew rather than BindingList.AddNew. The flag is set on
      ' the result afterwards, so any object returned by this method reports IsNewObjectFlag as
      ' True.
      Dim tNewObject As IBusinessObject = BaseCreateNew()
      tNewObject.IsNewObjectFlag = True
      Return CType(tNewObject, API.ApplicationInfo.IApplicationEmailData)
    End Function

    ''' <summary>
    '''   Removes an existing <see cref="ApplicationEmailData">ApplicationEmailData</see> object from the list.
    ''' </summary>
    ''' <param name="Item">The <see cref="ApplicationEmailData">ApplicationEmailData</see> object to be removed.</param>
    Public Sub Remove(ByVal Item As API.ApplicationInfo.IApplicationEmailData) Implements API.ApplicationInfo.IApplicationEmailDataList.Remove
      ' The cast selects the base Remove that takes an IBusinessObject, which keeps this method
      ' from calling itself.
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub

    ''' <summary>
    '''   Initializes the schema for this list.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      Dim tAddedBy As StringValuePropertyInfo
      Dim tAddedOn As DateValuePropertyInfo
      Dim tApplicationEmailDataId As LongValuePropertyInfo
      Dim tEmailBccAddress As StringValuePropertyInfo
      Dim tEmailBody As StringValuePropertyInfo
      Dim tEmailCCAddress As StringValuePropertyInfo
      Dim tEmailFromAddress As StringValuePropertyInfo
      Dim tEmailSentDate As DateValuePropertyInfo
      Dim tEmailSubject As StringValuePropertyInfo
      Dim tEmailToAddress As StringValuePropertyInfo
      Dim tEventCode As CodePropertyInfo
      Dim tOrganizationId As StringValuePropertyInfo
      Dim tOrganizationUnitId As StringValuePropertyInfo
      Dim tSubsystem As StringValuePropertyInfo
      ' One schema describes the whole table. Each property-info below maps an item property name
      ' to a column and is appended to the schema, and the finished schema is registered with
      ' Schemas at the end.
      Dim tSchema As ISchema = New Core.Schema

      ' This reads _ListInterface, so InitializeClass must have run first; otherwise FullName is
      ' taken from Nothing and throws.
      tSchema.Name = _ListInterface.FullName
      tSchema.ItemCaption = "Application Email Data"
      tSchema.TableName = "APP_EMAIL_DATA"
      tSchema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

      '//================================================================================
      '// Email Identification ID
      '//================================================================================
      tApplicationEmailDataId = New LongValuePropertyInfo
      With tApplicationEmailDataId
        .Name = "ApplicationEmailDataId"
        .ColumnName = "APP_EMAIL_DATA_ID"
        .Type = GetType(Int64)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Email Identification ID"
        .Description = "This value property displays the email identification ID."
        .IsValueType = True
        .IsRequired = True
        ' This is the only property in the schema with a KeyPosition, so it alone forms the record
        ' key.
        .KeyPosition = 1
        .MinValue = 0
        ' The bounds allow up to twelve digits, from 0 to 999999999999, which lies well inside the
        ' Int64 range of the property.
        .MaxValue = 999999999999
        .AccessModifier = AccessModifiers.None
        .TypeRef = "NUMERIC_ID"
      End With
      CType(tSchema, IPropertyInfoList).Add(tApplicationEmailDataId)
      '//================================================================================


      '//================================================================================
      '// Organization
      '//================================================================================
      tOrganizationId = New StringValuePropertyInfo
      With tOrganizationId
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Organization"
        .Description = "This value property displays the organization ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        ' Org and org-unit both use TypeRef "ORG", and both require an uppercase value of at most
        ' 8 characters.
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.None
        .TypeRef = "ORG"
      End With
      CType(tSchema, IPropertyInfoList).Add(tOrganizationId)
      '//================================================================================


      '//================================================================================
      '// Org Unit
      '//================================================================================
      tOrganizationUnitId = New StringValuePropertyInfo
      With tOrganizationUnitId
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Org Unit"
        .Description = "This value property displays the Org Unit ID."
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.None
        .TypeRef = "ORG"
      End With
      CType(tSchema, IPropertyInfoList).Add(tOrganizationUnitId)
      '//================================================================================


      '//================================================================================
      '// Subsystem
      '//================================================================================
      tSubsystem = New StringValuePropertyInfo
      With tSubsystem
        .Name = "Subsystem"
        .ColumnName = "SUBSYSTEM"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Subsystem"
        .Description = "This value property displays the subsystem."
        .IsValueType = True
        .IsRequired = True
        ' The subsystem is limited to 4 uppercase characters. This value is independent of the
        ' fixed "APP" subsystem used to look up EventCode.
        .MaxLength = 4
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.None
        .TypeRef = "SUBSYSTEM_CODE"
      End With
      CType(tSchema, IPropertyInfoList).Add(tSubsystem)
      '//================================================================================


      '//================================================================================
      '// Email Address - From
      '//================================================================================
      tEmailFromAddress = New StringValuePropertyInfo
      With tEmailFromAddress
        .Name = "EmailFromAddress"
        .ColumnName = "EMAIL_FROM_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "From"
        .Description = "This value property displays the address the email came from."
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.None
        .TypeRef = "EMAIL_ADDRESS"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailFromAddress)
      '//================================================================================


      '//================================================================================
      '// Email Address - To
      '//================================================================================
      tEmailToAddress = New StringValuePropertyInfo
      With tEmailToAddress
        .Name = "EmailToAddress"
        .ColumnName = "EMAIL_TO_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "To"
        .Description = "This value property displays the address the email is going to."
        .IsValueType = True
        ' Unlike From, the To, Cc and Bcc columns have no ValidationExpression and allow 400
        ' characters instead of 100.
        .MaxLength = 400
        .AccessModifier = AccessModifiers.None
        .TypeRef = "varchar"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailToAddress)
      '//================================================================================


      '//================================================================================
      '// Cc Email Address
      '//================================================================================
      tEmailCCAddress = New StringValuePropertyInfo
      With tEmailCCAddress
        .Name = "EmailCCAddress"
        .ColumnName = "EMAIL_CC_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Cc"
        .Description = "This value property displays the CC email address."
        .IsValueType = True
        .MaxLength = 400
        .AccessModifier = AccessModifiers.None
        .TypeRef = "varchar"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailCCAddress)
      '//================================================================================


      '//================================================================================
      '// Bcc Email Address
      '//================================================================================
      tEmailBccAddress = New StringValuePropertyInfo
      With tEmailBccAddress
        .Name = "EmailBccAddress"
        .ColumnName = "EMAIL_BCC_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Bcc"
        .Description = "This value property displays the BCC email address."
        .IsValueType = True
        .MaxLength = 400
        .AccessModifier = AccessModifiers.None
        .TypeRef = "varchar"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailBccAddress)
      '//================================================================================


      '//================================================================================
      '// Email Subject
      '//================================================================================
      tEmailSubject = New StringValuePropertyInfo
      With tEmailSubject
        .Name = "EmailSubject"
        .ColumnName = "EMAIL_SUBJECT"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Subject"
        .Description = "This value property displays the subject of the email."
        .IsValueType = True
        .MaxLength = 200
        .AccessModifier = AccessModifiers.None
        .TypeRef = "EMAIL_SUBJECT"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailSubject)
      '//================================================================================


      '//================================================================================
      '// Email Body
      '//================================================================================
      tEmailBody = New StringValuePropertyInfo
      With tEmailBody
        .Name = "EmailBody"
        .ColumnName = "EMAIL_BODY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Body"
        .Description = "This value property displays the body of the email."
        .IsValueType = True
        ' The body is the longest text column at 2000 characters; the subject allows 200.
        .MaxLength = 2000
        .AccessModifier = AccessModifiers.None
        .TypeRef = "COMMENTS_LONG"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailBody)
      '//================================================================================


      '//================================================================================
      '// Sent On
      '//================================================================================
      tEmailSentDate = New DateValuePropertyInfo
      ' Date columns set no MaxLength or range, unlike the string and numeric entries.
      With tEmailSentDate
        .Name = "EmailSentDate"
        .ColumnName = "EMAIL_SENT_DATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Sent Data"
        .Description = "This value property displays the date the email was sent."
        .IsValueType = True
        .AccessModifier = AccessModifiers.None
        .TypeRef = "datetime"
      End With
      CType(tSchema, IPropertyInfoList).Add(tEmailSentDate)
      '//================================================================================


      '//================================================================================
      '// Added by
      '//================================================================================
      tAddedBy = New StringValuePropertyInfo
      With tAddedBy
        .Name = "AddedBy"
        .ColumnName = "ADDOPER"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added by"
        .Description = "This value property displays the name of the person who added the record."
        .IsValueType = True
        ' AddedBy is required, and the item class exposes it only through a read-only property, as
        ' it does AddedOn.
        .IsRequired = True
        .MaxLength = 20
        .Capitalization = CapitalizationRuleEnum.Uppercase
        .AccessModifier = AccessModifiers.None
        .TypeRef = "USER_ID"
      End With
      CType(tSchema, IPropertyInfoList).Add(tAddedBy)
      '//================================================================================


      '//================================================================================
      '// Added on
      '//================================================================================
      tAddedOn = New DateValuePropertyInfo
      ' Unlike AddedBy, AddedOn is not marked IsRequired.
      With tAddedOn
        .Name = "AddedOn"
        .ColumnName = "ADDDATE"
        .Type = GetType(System.DateTime)
        .PropertyType = PropertyTypeEnum.DataValue
        .Caption = "Added on"
        .Description = "This value property displays the date the record was added."
        .IsValueType = True
        .AccessModifier = AccessModifiers.None
        .TypeRef = "datetime"
      End With
      CType(tSchema, IPropertyInfoList).Add(tAddedOn)
      '//================================================================================


      '//================================================================================
      '// Event
      '//================================================================================
      tEventCode = New CodePropertyInfo
      ' EventCode is appended last here, but the display order comes from the sorted list in the
      ' item's PropertyDescriptors, which places it fifth, so schema order does not affect binding
      ' order.
      With tEventCode
        .Name = "EventCode"
        .ColumnName = "EVENT_CODE"
        .IsValueType = True
        ' This is the only CodeValue property. Its values are AppCode objects rather than strings,
        ' which is why the item offers EventCodeString for text access.
        .PropertyType = PropertyTypeEnum.CodeValue
        .Type = GetType(API.Core.AppCode)
        .Caption = "Event"
        .Description = "This code property displays the Event code."
        .IsRequired = True
        .AccessModifier = AccessModifiers.None
        ' These two parameters restrict the code lookup to subsystem "APP" and type "EVENT",
        ' whatever the record's own Subsystem column holds.
        .Parameters.Add(New CodeParameter("Subsystem", "APP", False))
        .Parameters.Add(New CodeParameter("Type", "EVENT", False))
      End With
      CType(tSchema, IPropertyInfoList).Add(tEventCode)
      '//================================================================================

      Schemas.Add(tSchema)
    End Sub

    ''' <summary>
    '''   Returns a collection of propertydescriptors for this Application Email Data list.
    ''' </summary>
    ''' <returns>Returns a collection of propertydescriptors for binding to another object's property.</returns>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      ' The concrete item type is resolved at run time, so a different class mapped to
      ' IApplicationEmailData is also used here.
      Dim tMethod As System.Reflection.MethodInfo
      Dim tItemType As System.Type = App.GetAPITypeForInterface(GetType(API.ApplicationInfo.IApplicationEmailData))
      ' FlattenHierarchy also lets a public static PropertyDescriptors inherited from a base class
      ' be found on the item type.
      tMethod = tItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.FlattenHierarchy)
      ' When the item type has no such method, the fallback returns all of its properties, neither
      ' filtered by Bindable nor sorted into display order.
      If tMethod Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(tItemType)
      End If
      ' The method is static and takes no parameters, so it is invoked with no target and no
      ' arguments. For ApplicationEmailData this yields its 14 bindable properties in its fixed
      ' order.
      Return CType(tMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
    End Function

  End Class

End Namespace
