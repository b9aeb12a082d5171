' Defines a collection type and an item type for records of the BPA_PARAGRAPH_10 table, both built
' on the framework's generic business-object base classes. The collection's InitializeClass
' records the list and item interfaces and resolves their concrete types through
' App.GetAPITypeForInterface, and InitializeSchema describes every column once for the framework.
' Fill loads rows by filtering on the same five columns that the schema marks as key positions 1
' to 5. Each item property reads and writes its value through Getter and Setter using a name
' string, so those strings, the schema's Name values and the filter keys must all agree. Both
' classes expose a shared PropertyDescriptors, and the collection's version forwards to the item
' type's version to get a sorted, bindable property list.
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Shared
Imports CALNENIX.API
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core

Namespace MiscellaneousInfo

  ''' <summary>
  ''' A collection of BPA Paragraph 10 objects
  ''' </summary>
  <Serializable(), _
 ListBindable(True), _
 Bindable(True), _
 Description("A collection of BPA Paragraph 10 objects")> _
  Public Class BPAParagraph10s
      Inherits BusinessObjectCollection
      Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s

      'Contained business object type
      Protected Overrides Sub InitializeClass()

          ' The default name is applied only when no name has been set yet, so a name already
          ' given to the collection, for example through a constructor that takes one, is kept.
          If Name.Length = 0 Then
              Name = "BPAParagraph10s"
          End If

          ' The collection records interfaces and looks up the concrete list and item types
          ' through App.GetAPITypeForInterface rather than naming BPAParagraph10s or
          ' BPAParagraph10 directly, so the types actually used depend on that mapping.
          CALNENIXNamespace = NamespaceEnum.MiscellaneousInfo
          _ListInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s)
          _ListType = App.GetAPITypeForInterface(_ListInterface)
          _ItemInterface = GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph10)
          _ItemType = App.GetAPITypeForInterface(_ItemInterface)

      End Sub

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

      ''' <summary>
      ''' Deserialization constructor required for the Serializable attribute; it passes the stream
      ''' data straight to the base collection.
      ''' </summary>
      Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
          MyBase.New(info, context)
      End Sub

#End Region

#Region " Public Methods "

      Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s.Item
          Get
              ' Indexes outside 0 to Items.Count - 1 give Nothing instead of an exception; with
              ' three items, index 3 or -1 returns Nothing. Both comparisons are always evaluated
              ' because And does not short-circuit, which is harmless here.
              If nIndex >= 0 And nIndex < Items.Count Then
                  Return MyBase.Item(nIndex)
              End If

              Return Nothing
          End Get
      End Property

    ''' <summary>
    ''' Loads the rows matching one full key. Each of the five values becomes an equality filter on
    ''' a key column defined in InitializeSchema, so at most the rows for that exact organization,
    ''' unit, publication and date pair are expected.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal OrganizationId As String, ByVal OrganizationUnitId As String, ByVal Publication As String, ByVal StatementDate As Date, ByVal IssueDate As Date) Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s.Fill

        ' The filter is cleared first so that conditions from an earlier Fill call do not pile up
        ' with the new ones.
        Filter.Reset()
        Filter.Add("OrganizationId", OrganizationId)
        Filter.Add("OrganizationUnitId", OrganizationUnitId)
        Filter.Add("Publication", Publication)
        ' CStr formats each Date with the current culture's date format and leaves out the time
        ' part when it is midnight, so the filter text depends on the culture the process runs
        ' under.
        Filter.Add("StatementDate", CStr(StatementDate))
        Filter.Add("IssueDate", CStr(IssueDate))
        ' The parameterless base Fill runs the query using the Filter that was just built.
        Fill()

    End Sub

    ''' <summary>
    ''' The reported index is Count - 1 after the base Add, which is the last position; with three
    ''' items beforehand the new item is reported at index 3.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10) As Integer Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s.Add

      MyBase.Add(Item)
      Return Count - 1

    End Function

    ''' <summary>
    ''' The base's new item is handed back typed as IBPAParagraph10, so whatever the base creates
    ''' has to implement that interface.
    ''' </summary>
    Public Overloads Function AddNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s.AddNew

      Return MyBase.AddNew()

    End Function

      ''' <summary>
      ''' Unlike AddNew, this method makes no Add call of its own. It only creates an object and
      ''' sets its new-object flag before returning it.
      ''' </summary>
      Public Overloads Function CreateNew() As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10 Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s.CreateNew

          Dim bo As IBusinessObject = MyBase.BaseCreateNew()
          bo.IsNewObjectFlag = True
          ' The IBusinessObject is converted to IBPAParagraph10 on return, so this call fails if
          ' the created object does not implement that interface.
          Return bo

      End Function

      ''' <summary>
      ''' Removal is passed straight to the base collection with the same item reference.
      ''' </summary>
      Overloads Sub Remove(ByVal Item As CALNENIX.API.MiscellaneousInfo.IBPAParagraph10) Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10s.Remove
          MyBase.Remove(Item)
      End Sub

#End Region

#Region " Shared Methods "
    ''' <summary>
    ''' Builds the single schema for this collection. Each property info maps a Name, which must
    ''' match the strings used by Getter, Setter and Fill, to a database column, with type, limits
    ''' and key order. The schema is registered in Schemas only after every property has been added.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim _schema As Schema = New Schema()

        ' The schema is named by the list interface's full name, and _ListInterface is set in
        ' InitializeClass. The schema code relies on _ListInterface already having a value when it
        ' runs.
        _schema.Name = _ListInterface.FullName
        _schema.ItemCaption = "BPA Paragraph 10"
        _schema.TableName = "BPA_PARAGRAPH_10"
        ' The rows come from a table rather than another kind of database object.
        _schema.DatabaseObjectType = DatabaseObjectTypeEnum.Table

        Dim organizationIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With organizationIdInfo
            .Name = "OrganizationId"
            .ColumnName = "ORG_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Organization"
            .Description = "This value property displays the organization ID."
            .IsValueType = True
            .IsRequired = True
            ' KeyPosition numbers 1 to 5 give the order of the composite key: organization, org
            ' unit, publication, statement date, issue date.
            .KeyPosition = 1
            ' Organization IDs are limited to eight characters and have an upper-case rule, and
            ' the same settings are repeated for the org unit below.
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "ORG"
        End With
        _schema.Add(organizationIdInfo)

        Dim organizationUnitIdInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With organizationUnitIdInfo
            .Name = "OrganizationUnitId"
            .ColumnName = "ORG_UNIT_ID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Org Unit"
            .Description = "This value property displays the Org Unit ID."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 2
            .MaxLength = 8
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "ORG"
        End With
        _schema.Add(organizationUnitIdInfo)

        Dim publicationInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With publicationInfo
            .Name = "Publication"
            .ColumnName = "PUBLICATION"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Publication"
            .Description = "This value property displays the publication."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 3
            ' Publication allows 24 characters and sets no capitalization rule, unlike the two
            ' organization columns.
            .MaxLength = 24
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "PRODUCT_CODE"
        End With
        _schema.Add(publicationInfo)

        Dim statementDateInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
        With statementDateInfo
            .Name = "StatementDate"
            .ColumnName = "STATEMENT_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Statement Date"
            .Description = "This value property displays the statement date."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 4
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            ' Both key dates use the datetime type reference, so a date that differs only in its
            ' time part is a different key value.
            .TypeRef = "datetime"
        End With
        _schema.Add(statementDateInfo)

        Dim issueDateInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
        With issueDateInfo
            .Name = "IssueDate"
            .ColumnName = "ISSUE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Issue Date"
            .Description = "This value property displays the issue date."
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 5
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "datetime"
        End With
        _schema.Add(issueDateInfo)

        Dim averageAnnualOrderPriceInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
        With averageAnnualOrderPriceInfo
            .Name = "AverageAnnualOrderPrice"
            .ColumnName = "AVERAGE_ANNUAL_ORDER_PRICE"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Average Annual Order Price"
            .Description = "This value property displays the average annual order price."
            .IsValueType = True
            .IsRequired = True
            ' The range allows at most ten integer digits and two decimal places, for example
            ' 9999999999.99, which is twelve digits in all.
            .MinValue = -9999999999.99D
            .MaxValue = 9999999999.99D
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "PRICE"
        End With
        _schema.Add(averageAnnualOrderPriceInfo)

        Dim issuesPerYearInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
        With issuesPerYearInfo
            .Name = "IssuesPerYear"
            .ColumnName = "ISSUES_PER_YEAR"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Issues Per Year"
            .Description = "This value property displays the issues received per year."
            .IsValueType = True
            .IsRequired = True
            ' The issue count and the renewal rate below set whole-number bounds of plus or minus
            ' 9999999999, with no decimal places written in their limits.
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "numeric"
        End With
        _schema.Add(issuesPerYearInfo)

        Dim renewalRatePaidSubscribersInfo As DecimalValuePropertyInfo = New DecimalValuePropertyInfo()
        With renewalRatePaidSubscribersInfo
            .Name = "RenewalRatePaidSubscribers"
            .ColumnName = "RENEWAL_RATE_PAID_SUBSCRIBERS"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Renewal Rate For Paid Subscribers"
            .Description = "This value property displays the renewal rate for paid subscribers."
            .IsValueType = True
            .IsRequired = True
            .MinValue = -9999999999D
            .MaxValue = 9999999999D
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "numeric"
        End With
        _schema.Add(renewalRatePaidSubscribersInfo)

        Dim jobIdInfo As LongValuePropertyInfo = New LongValuePropertyInfo()
        With jobIdInfo
            .Name = "JobId"
            .ColumnName = "JOB_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Job"
            .Description = "This value property displays the job ID."
            .IsValueType = True
            .IsRequired = True
            ' The job ID is bounded at twelve digits, well below the range of Long.
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "NUMERIC_ID"
        End With
        _schema.Add(jobIdInfo)

        Dim addedByInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With addedByInfo
            .Name = "AddedBy"
            .ColumnName = "ADDOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added by"
            .Description = "This value property displays the name of the person who added the record."
            .IsValueType = True
            ' AddedBy is required, but ChangedBy and ChangedOn below do not set IsRequired, so the
            ' modification fields are not marked required.
            .IsRequired = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "USER_ID"
        End With
        _schema.Add(addedByInfo)

        Dim addedOnInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
        With addedOnInfo
            .Name = "AddedOn"
            .ColumnName = "ADDDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Added on"
            .Description = "This value property displays the date the record was added."
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "datetime"
        End With
        _schema.Add(addedOnInfo)

        Dim changedByInfo As StringValuePropertyInfo = New StringValuePropertyInfo()
        With changedByInfo
            .Name = "ChangedBy"
            .ColumnName = "MODOPER"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified by"
            .Description = "This value property displays the name of the person who last modified the record."
            .IsValueType = True
            .MaxLength = 20
            .Capitalization = CapitalizationRuleEnum.Uppercase
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "USER_ID"
        End With
        _schema.Add(changedByInfo)

        Dim changedOnInfo As DateValuePropertyInfo = New DateValuePropertyInfo()
        With changedOnInfo
            .Name = "ChangedOn"
            .ColumnName = "MODDATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Modified on"
            .Description = "This value property displays the date the record was last modified."
            .IsValueType = True
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "datetime"
        End With
        _schema.Add(changedOnInfo)

        Dim concurrencyIdInfo As LongValuePropertyInfo = New LongValuePropertyInfo()
        With concurrencyIdInfo
            .Name = "ConcurrencyId"
            .ColumnName = "CONCURRENCY_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.DataProperty
            .Caption = "Concurrency ID"
            .Description = "This value property displays the concurrency ID."
            .IsValueType = True
            .IsRequired = True
            ' ConcurrencyId starts at 0 and is required. The item class exposes it only for
            ' reading.
            .DefaultValue = 0
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.PublicGetPublicSet
            .TypeRef = "CONCURRENCY_ID"
        End With
        _schema.Add(concurrencyIdInfo)

        ' Adding the schema last means it is registered with all fourteen property definitions
        ' already in place.
        Schemas.Add(_schema)

    End Sub

    ''' <summary>
    ''' Hides the base version and returns the item type's property descriptors rather than the
    ''' collection's. It looks for a public shared PropertyDescriptors on the mapped item type,
    ''' including inherited ones; when the mapped type is BPAParagraph10, that is the shared method
    ''' defined further down.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      Dim t1 As Type = App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph10))
      Dim s1 As String = "PropertyDescriptors"
      Dim methodInfo As System.Reflection.MethodInfo = t1.GetMethod(s1, Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.FlattenHierarchy)
      Dim pdc As System.ComponentModel.PropertyDescriptorCollection
      ' If the item type has no such method, the fallback returns all of the type's properties
      ' from TypeDescriptor without filtering or the custom order.
      If methodInfo Is Nothing Then
        pdc = System.ComponentModel.TypeDescriptor.GetProperties(t1)
      Else
        ' Invoke gets Nothing for both the target and the arguments because the method is shared
        ' and takes no parameters.
        pdc = CType(methodInfo.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If

      Return pdc

    End Function
    
#End Region

  End Class

  ''' <summary>
  ''' BPA Paragraph 10
  ''' </summary>
  <Serializable(), _
   Description("BPA Paragraph 10")> _
  Public Class BPAParagraph10
      Inherits BusinessObject
      Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10

#Region " Constructors "

    Public Sub New()
      MyBase.New()
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection)
      MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
      MyBase.New(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As ISchema)
      MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
      MyBase.New(info, context)
    End Sub

#End Region

#Region "Business Methods"

      'Container type
      Public Overrides ReadOnly Property ContainerType() As System.Type
          Get
              ' Points an item back to its collection type, BPAParagraph10s, which holds the
              ' schema used by Getter and Setter.
              Return GetType(BPAParagraph10s)
          End Get
      End Property


      <Bindable(True)>
      Public Overridable Property OrganizationId As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.OrganizationId
          Get
              ' Getter looks the value up by its name string, and the result is returned as
              ' String. A name that does not match the schema's "OrganizationId" entry would not
              ' reach this column.
              Return Getter("OrganizationId")
          End Get
          Set(ByVal Value As String)
              ' Setter stores the value under the same name string the getter uses, so both must
              ' stay spelled alike.
              Setter("OrganizationId", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property OrganizationUnitId As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.OrganizationUnitId
          Get
              Return Getter("OrganizationUnitId")
          End Get
          Set(ByVal Value As String)
              Setter("OrganizationUnitId", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property Publication As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.Publication
          Get
              Return Getter("Publication")
          End Get
          Set(ByVal Value As String)
              Setter("Publication", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property StatementDate As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.StatementDate
          Get
              ' The stored value comes back through the same name-based Getter and is returned as
              ' Date.
              Return Getter("StatementDate")
          End Get
          Set(ByVal Value As Date)
              Setter("StatementDate", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property IssueDate As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.IssueDate
          Get
              Return Getter("IssueDate")
          End Get
          Set(ByVal Value As Date)
              Setter("IssueDate", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property AverageAnnualOrderPrice As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.AverageAnnualOrderPrice
          Get
              ' The value is returned as Decimal, matching the DecimalValuePropertyInfo and range
              ' set for this name in the schema.
              Return Getter("AverageAnnualOrderPrice")
          End Get
          Set(ByVal Value As Decimal)
              Setter("AverageAnnualOrderPrice", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property IssuesPerYear As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.IssuesPerYear
          Get
              Return Getter("IssuesPerYear")
          End Get
          Set(ByVal Value As Decimal)
              Setter("IssuesPerYear", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property RenewalRatePaidSubscribers As Decimal Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.RenewalRatePaidSubscribers
          Get
              Return Getter("RenewalRatePaidSubscribers")
          End Get
          Set(ByVal Value As Decimal)
              Setter("RenewalRatePaidSubscribers", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable Property JobId As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.JobId
          Get
              ' The job ID is returned as Long, matching its LongValuePropertyInfo in the schema.
              Return Getter("JobId")
          End Get
          Set(ByVal Value As Long)
              Setter("JobId", Value)
          End Set
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property AddedBy As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.AddedBy
          Get
              ' The audit properties from here on have no setter in this class, so callers can
              ' read who added or changed a record but cannot assign it through these properties.
              Return Getter("AddedBy")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property AddedOn As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.AddedOn
          Get
              Return Getter("AddedOn")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property ChangedBy As String Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.ChangedBy
          Get
              Return Getter("ChangedBy")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property ChangedOn As Date Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.ChangedOn
          Get
              Return Getter("ChangedOn")
          End Get
      End Property

      <Bindable(True)>
      Public Overridable ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.MiscellaneousInfo.IBPAParagraph10.ConcurrencyId
          Get
              ' ConcurrencyId is read-only here as well, though the schema marks it public get and
              ' public set.
              Return Getter("ConcurrencyId")
          End Get
      End Property

#End Region


#Region " Shared Methods "

    ''' <summary>
    ''' Returns the descriptors used for data binding, keeping only properties marked Bindable(True)
    ''' and putting them in a fixed order. The collection's PropertyDescriptors reaches this method
    ''' through reflection.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection

      ' Gives the display order, and each entry must match a property name exactly to be placed in
      ' this position.
      Dim sl As String() = {
        "OrganizationId",
        "OrganizationUnitId",
        "Publication",
        "StatementDate",
        "IssueDate",
        "AverageAnnualOrderPrice",
        "IssuesPerYear",
        "RenewalRatePaidSubscribers",
        "JobId",
        "AddedBy",
        "AddedOn",
        "ChangedBy",
        "ChangedOn",
        "ConcurrencyId"
      }

    ' A one-element attribute array passed as a filter, so the request asks only for properties
    ' carrying BindableAttribute(True). Every property declared in this class has that attribute,
    ' including the read-only audit fields.
    Dim _a(0) As Attribute
      _a(0) = New BindableAttribute(True)

      ' The type is resolved through the same interface mapping the collection uses, so the
      ' descriptors describe the mapped concrete item type.
      Dim pdc As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.MiscellaneousInfo.IBPAParagraph10)), _a)

      ' Sort with a name array puts the listed properties first in that order, and any other
      ' returned properties follow in the collection's default order.
      Return pdc.Sort(sl)

    End Function

#End Region

  End Class

End Namespace
