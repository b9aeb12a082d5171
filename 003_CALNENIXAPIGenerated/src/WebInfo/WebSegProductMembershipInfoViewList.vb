' Holds rows of the WEB_SEG_PRODUCT_MEMBERSHIP_INFO_VW database view as a bindable, serializable
' collection whose items are exposed through the IWebSegProductMembershipInfoView interface.
' InitializeClass resolves the runtime list and item types from their interfaces through
' Global.App. InitializeSchema then reads the list interface it stored and describes the view's
' columns, mapping each property name to a column with type, length, range, padding and
' capitalization settings. Loading by rank goes through Fill(Rank), which rebuilds the inherited
' Filter before calling the inherited Fill. The typed members cast between IBusinessObject and the
' item interface around the base collection's untyped members, and a shared function supplies the
' item type's property descriptors for data binding.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations
Imports CALNENIX.Shared.Interfaces

Namespace WebInfo
  ' WARNING ! DO NOT MODIFY anything in this file, this file is continuously overwritten by a modeling process !

  <Serializable(), _
  System.ComponentModel.ListBindable(True), _
  System.ComponentModel.Bindable(True), _
  System.ComponentModel.Description("A collection of Web Seg Product Membership Info View objects")> _
  Public Class WebSegProductMembershipInfoViewList
      Inherits BusinessObjectCollection
      Implements CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList


#Region "Class Parameters"

#End Region


#Region "Data Members"

#End Region


#Region "Constructors"


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="WebSegProductMembershipInfoViewList">WebSegProductMembershipInfoViewList</see> class
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New()
      ' All setup is left to the base constructor, and this class stores no fields of its own. The
      ' list name, list type and item type are assigned in InitializeClass rather than here.
      MyBase.New()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="WebSegProductMembershipInfoViewList">WebSegProductMembershipInfoViewList</see> class
    ''' </summary>
    ''' <param name="OrgId">The OrgId to be used for this collection</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
      ' Both OrgId and OrgUnitId pass unchanged to the base constructor. This class keeps no
      ' organization state of its own, so any use of these values happens in the base.
      MyBase.New(OrgId, OrgUnitId)
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a New instance of the <see cref="WebSegProductMembershipInfoViewList">WebSegProductMembershipInfoViewList</see> class
    ''' </summary>
    ''' <param name="Name">The name for this collection</param>
    ''' <param name="ParentObject">The Parent Object for this collection</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
      ' If the name given here ends up in Name, InitializeClass keeps it, because it only assigns
      ' the default name when Name has length zero.
      MyBase.New(Name, ParentObject)
    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initializes a new instance of the <see cref="WebSegProductMembershipInfoViewList">WebSegProductMembershipInfoViewList</see> class
    ''' </summary>
    ''' <param name="info">SerializationInfo</param>
    ''' <param name="context">StreamingContext</param>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
      ' This is the serialization constructor. The info and context go straight to the base, since
      ' this class declares no data members that would need restoring.
      MyBase.New(info, context)
    End Sub


#End Region

#Region "Initialization of Envirnment"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Determines name, CALNENIXNamespace, ListType and ItemType for this list
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitializeClass()

      ' The default name is applied only when Name is empty. A name that is already set keeps its
      ' value.
      If Me.Name.Length = 0 Then
        Me.Name = "WebSegProductMembershipInfoViewList"
      End If
      Me.CALNENIXNamespace = Enumerations.NamespaceEnum.WebInfo
      Me._ListInterface = GetType(CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList)
      ' The runtime list type is resolved from the interface assigned on the line above, so these
      ' two lines must stay in this order. InitializeSchema also reads _ListInterface.FullName, so
      ' this method has to run before the schema is built.
      Me._ListType = Global.App.GetAPITypeForInterface(Me._ListInterface)
      Me._ItemInterface = GetType(CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView)
      ' The item type is resolved the same way, after its interface is stored. The shared
      ' PropertyDescriptors function repeats this lookup on its own, because it has no instance
      ' fields to read.
      Me._ItemType = Global.App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub

#End Region


#Region "Standard ListOf Functionality"

    ''' <summary>
    ''' Out-of-range indexes return Nothing instead of raising an error. With three items, indexes 0
    ''' to 2 return elements, while -1 or 3 return Nothing, so callers must check the result before
    ''' using it.
    ''' </summary>
    Public Default ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView Implements CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList.Item
      Get
        If nIndex >= 0 And nIndex < Me.Items.Count Then
          ' The element comes from the base indexer and is DirectCast to the item interface. That
          ' cast throws InvalidCastException if the stored object does not implement
          ' IWebSegProductMembershipInfoView.
          Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView)
        End If
        Return Nothing
      End Get
    End Property

    ''' <summary>
    ''' Loads the list restricted to a single Rank value. The filter key "Rank" matches the Name of
    ''' the schema property that is given KeyPosition 1 further down.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal Rank As String) Implements CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList.Fill
      ' Reset runs before Add so that criteria left from an earlier call do not combine with the
      ' new Rank. Only the Rank criterion added here is in Filter when the parameterless Fill
      ' runs.
      Me.Filter.Reset()
      Me.Filter.Add("Rank", Rank)
      Me.Fill()
    End Sub


    ''' <summary>
    ''' Returns the new item's position as Count - 1, read after the base Add. For example, a list
    ''' holding 2 items has Count 3 afterwards, so 2 is returned, which is the item's index when the
    ''' base appends at the end.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView) As Integer Implements CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList.Add
      ' The cast to IBusinessObject hands the item to the untyped base Add. An item object that
      ' does not implement IBusinessObject makes this CType throw InvalidCastException, while
      ' Nothing passes through as Nothing.
      MyBase.Add(CType(Item, IBusinessObject))
      Return Count - 1
    End Function

    ''' <summary>
    ''' Shadows hides the base AddNew only for references typed as this class or its interface. Code
    ''' holding a base-typed reference still reaches the base AddNew and gets an untyped object
    ''' back.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView Implements CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList.AddNew
      ' The base creates the object and this CType narrows it to the item interface. It throws
      ' InvalidCastException if the created object does not implement that interface.
      Dim Item As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView = CType(MyBase.AddNew(), CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView)
      Return Item
    End Function

    ''' <summary>
    ''' Builds an item through BaseCreateNew and sets IsNewObjectFlag on it before casting. Unlike
    ''' AddNew, it does not call MyBase.AddNew. It has no Implements clause, so it is not reached
    ''' through the list interface.
    ''' </summary>
    Public Function CreateNew() As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView
      Dim Item As IBusinessObject = MyBase.BaseCreateNew()
      Item.IsNewObjectFlag = True
      Return CType(Item, CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView)
    End Function


    ''' <summary>
    ''' Casts to IBusinessObject and defers to the base Remove. What happens for Nothing, or for an
    ''' item not in the list, is decided by the base.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView) Implements CALNENIX.API.WebInfo.IWebSegProductMembershipInfoViewList.Remove
      MyBase.Remove(CType(Item, IBusinessObject))
    End Sub


#End Region


#Region "Schema"
    ''' <summary>
    ''' Builds one Schema for the list and registers it in Schemas at the end. Each column is
    ''' described by a property-info object that is configured in a With block and then added in the
    ''' order written. The schema name is taken from _ListInterface.FullName, so InitializeClass
    ''' must already have run; if _ListInterface were Nothing, that read would throw
    ''' NullReferenceException.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
      ' One variable is reused for every value column. Each block assigns a fresh object before
      ' configuring it, so the object added just before is never altered by the next block.
      Dim PropertyInfo As ValuePropertyInfo
      ' Code columns are held in their own variable of type CodePropertyInfo and are configured
      ' with PropertyType Code instead of Simple.
      Dim CodeInfo As CodePropertyInfo
      Dim ListInterface As ISchema

      ListInterface = New Schema
      ListInterface.Name = Me._ListInterface.FullName


      ListInterface.ItemCaption = "Web Seg Product Membership Info View"

      ' TableName names the database view that supplies the rows, and DatabaseObjectType marks it
      ' as a View.
      ListInterface.TableName = "WEB_SEG_PRODUCT_MEMBERSHIP_INFO_VW"
      ListInterface.DatabaseObjectType = DatabaseObjectTypeEnum.View

      '
      ' MasterCustomerId
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "MasterCustomerId"
        .ColumnName = "MASTER_CUSTOMER_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Master Customer Id"

        .Description = "Master Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' MaxLength is not a constant here; it comes from the runtime CustomerIDLength parameter,
        ' so the allowed length follows the application's configuration.
        .MaxLength = Global.App.ApplicationRuntimeParameters.CustomerIDLength
        .Capitalization = CapitalizationRuleEnum.RequiredCapitalization
        ' The padding settings describe left-padding with "0" and an empty prefix. With a
        ' configured length of 8, a value of 123 would be described as 00000123.
        .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
        .PaddingCharacter = "0"c
        .PaddingPrefix = ""
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "CUSTOMER_ID"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' SubCustomerId
      '
      PropertyInfo = New IntegerValuePropertyInfo
      With CType(PropertyInfo, IntegerValuePropertyInfo)
        .Name = "SubCustomerId"
        .ColumnName = "SUB_CUSTOMER_ID"
        .Type = GetType(Integer)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Sub Customer Id"

        .Description = "Sub Customer Id"
        .IsValueType = True
        .IsRequired = True
        ' The range -999 to 999 allows at most three digits on either side of zero.
        .MinValue = -999
        .MaxValue = 999
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "SUB_SEQUENCE"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' OrganizationId
      '
      PropertyInfo = New StringValuePropertyInfo
      ' OrganizationId and OrganizationUnitId share the ORG TypeRef and the 8-character limit with
      ' required capitalization. Neither is marked IsRequired, unlike the customer id columns
      ' above.
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "OrganizationId"
        .ColumnName = "ORG_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Organization Id"

        .Description = "Organization Id"
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.RequiredCapitalization
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ORG"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' OrganizationUnitId
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "OrganizationUnitId"
        .ColumnName = "ORG_UNIT_ID"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Organization Unit Id"

        .Description = "Organization Unit Id"
        .IsValueType = True
        .MaxLength = 8
        .Capitalization = CapitalizationRuleEnum.RequiredCapitalization
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ORG"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' LabelName
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "LabelName"
        .ColumnName = "LABEL_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Label Name"

        .Description = "Label Name"
        .IsValueType = True
        .IsRequired = True
        ' Free-text columns with the varchar TypeRef in this schema are given a MaxLength of 8000,
        ' while typed name and address columns use shorter limits such as 80.
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "varchar"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' SearchName
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "SearchName"
        .ColumnName = "SEARCH_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Search Name"

        .Description = "Search Name"
        .IsValueType = True
        .IsRequired = True
        .MaxLength = 8000
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "varchar"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' PrimaryPhone
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "PrimaryPhone"
        .ColumnName = "PRIMARY_PHONE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Primary Phone"

        .Description = "Primary Phone"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "varchar"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' PrimaryFax
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "PrimaryFax"
        .ColumnName = "PRIMARY_FAX"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Primary Fax"

        .Description = "Primary Fax"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = ""
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "varchar"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' PrimaryEmailAddress
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "PrimaryEmailAddress"
        .ColumnName = "PRIMARY_EMAIL_ADDRESS"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Primary Email Address"

        .Description = "Primary Email Address"
        .IsValueType = True
        .MaxLength = 100
        .ValidationExpression = "^.+@[\w-]+\.\w+"
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "EMAIL_ADDRESS"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' PublishPrimaryEmailFlag
      '
      PropertyInfo = New BooleanValuePropertyInfo
      ' The two flags are exposed as Boolean under the YES_NO TypeRef and are not marked
      ' IsRequired.
      With CType(PropertyInfo, BooleanValuePropertyInfo)
        .Name = "PublishPrimaryEmailFlag"
        .ColumnName = "PUBLISH_PRIMARY_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Publish Primary Email Flag"

        .Description = "Publish Primary Email Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "YES_NO"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' AllowEmailFlag
      '
      PropertyInfo = New BooleanValuePropertyInfo
      With CType(PropertyInfo, BooleanValuePropertyInfo)
        .Name = "AllowEmailFlag"
        .ColumnName = "ALLOW_EMAIL_FLAG"
        .Type = GetType(Boolean)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Allow Email Flag"

        .Description = "Allow Email Flag"
        .IsValueType = True
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "YES_NO"
      End With

      ListInterface.Add(PropertyInfo)


      '
      ' CompanyName
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "CompanyName"
        .ColumnName = "COMPANY_NAME"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Company Name"

        .Description = "Company Name"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "FULL_NAME"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' Address1
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "Address1"
        .ColumnName = "ADDRESS_1"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Address 1"

        .Description = "Address 1"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ADDRESS_LINE"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' Address2
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "Address2"
        .ColumnName = "ADDRESS_2"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Address 2"

        .Description = "Address 2"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ADDRESS_LINE"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' Address3
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "Address3"
        .ColumnName = "ADDRESS_3"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Address 3"

        .Description = "Address 3"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ADDRESS_LINE"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' Address4
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "Address4"
        .ColumnName = "ADDRESS_4"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Address 4"

        .Description = "Address 4"
        .IsValueType = True
        .MaxLength = 80
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ADDRESS_LINE"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' City
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "City"
        .ColumnName = "CITY"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "City"

        .Description = "City"
        .IsValueType = True
        .MaxLength = 40
        ' City and State use the Capitalized rule, whereas the identifier columns above use
        ' RequiredCapitalization. Both City and State carry the ADDRESS_CITY TypeRef and a
        ' 40-character limit.
        .Capitalization = CapitalizationRuleEnum.Capitalized
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ADDRESS_CITY"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' State
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "State"
        .ColumnName = "STATE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "State"

        .Description = "State"
        .IsValueType = True
        .MaxLength = 40
        .Capitalization = CapitalizationRuleEnum.Capitalized
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "ADDRESS_CITY"
      End With

      ListInterface.Add(PropertyInfo)

      '
      ' PostalCode
      '
      PropertyInfo = New StringValuePropertyInfo
      With CType(PropertyInfo, StringValuePropertyInfo)
        .Name = "PostalCode"
        .ColumnName = "POSTAL_CODE"
        .Type = GetType(String)
        .PropertyType = PropertyTypeEnum.Simple
        .Caption = "Postal Code"

        .Description = "Postal Code"
        .IsValueType = True
        .MaxLength = 15
        .AccessModifier = AccessModifiers.NotMasked
        .TypeRef = "POSTAL_CODE"
      End With

      ListInterface.Add(PropertyInfo)

        '
        ' FormattedAddress
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "FormattedAddress"
            .ColumnName = "FORMATTED_ADDRESS"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Formatted Address"

            .Description = "Formatted Address"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "varchar"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' OrderDate
        '
        PropertyInfo = New DateValuePropertyInfo
        ' OrderDate is the only date column marked IsRequired. InitialBeginDate, CycleBeginDate,
        ' CycleEndDate and GraceDate leave it unset.
        With CType(PropertyInfo, DateValuePropertyInfo)
            .Name = "OrderDate"
            .ColumnName = "ORDER_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Order Date"

            .Description = "Order Date"
            .IsValueType = True
            .IsRequired = True
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "datetime"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' OrderNumber
        '
        PropertyInfo = New StringValuePropertyInfo
        ' Like MasterCustomerId, this column pads left with "0", but it has a fixed MaxLength of
        ' 10 instead of a runtime length, and it sets a PaddingPrefix of "1".
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "OrderNumber"
            .ColumnName = "ORDER_NO"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Order Number"

            .Description = "Order Number"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 10
            .PaddingDirection = Enumerations.StringPaddingDirectionEnum.PadLeft
            .PaddingCharacter = "0"c
            .PaddingPrefix = "1"
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "ORDER_NO"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' OrderLineNumber
        '
        PropertyInfo = New DecimalValuePropertyInfo
        ' Exposed as Decimal, yet limited to whole-number style bounds of -999 to 999. The integer
        ' literals are widened to Decimal on assignment.
        With CType(PropertyInfo, DecimalValuePropertyInfo)
            .Name = "OrderLineNumber"
            .ColumnName = "ORDER_LINE_NO"
            .Type = GetType(Decimal)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Order Line Number"

            .Description = "Order Line Number"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999
            .MaxValue = 999
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "numeric"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' InitialBeginDate
        '
        PropertyInfo = New DateValuePropertyInfo
        With CType(PropertyInfo, DateValuePropertyInfo)
            .Name = "InitialBeginDate"
            .ColumnName = "INITIAL_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Initial Begin Date"

            .Description = "Initial Begin Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "datetime"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' CycleBeginDate
        '
        PropertyInfo = New DateValuePropertyInfo
        With CType(PropertyInfo, DateValuePropertyInfo)
            .Name = "CycleBeginDate"
            .ColumnName = "CYCLE_BEGIN_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Cycle Begin Date"

            .Description = "Cycle Begin Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "datetime"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' CycleEndDate
        '
        PropertyInfo = New DateValuePropertyInfo
        With CType(PropertyInfo, DateValuePropertyInfo)
            .Name = "CycleEndDate"
            .ColumnName = "CYCLE_END_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Cycle End Date"

            .Description = "Cycle End Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "datetime"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' GraceDate
        '
        PropertyInfo = New DateValuePropertyInfo
        With CType(PropertyInfo, DateValuePropertyInfo)
            .Name = "GraceDate"
            .ColumnName = "GRACE_DATE"
            .Type = GetType(Date)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Grace Date"

            .Description = "Grace Date"
            .IsValueType = True
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "datetime"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' ShortName
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "ShortName"
            .ColumnName = "SHORT_NAME"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Short Name"

            .Description = "Short Name"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 50
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "MEDIUM_DESCRIPTION"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' ProductId
        '
        PropertyInfo = New LongValuePropertyInfo
        ' Long is needed because the bounds of plus or minus 999,999,999,999 exceed the Integer
        ' maximum of 2,147,483,647. The literals below are typed as Long by the compiler, because
        ' they do not fit in Integer.
        With CType(PropertyInfo, LongValuePropertyInfo)
            .Name = "ProductId"
            .ColumnName = "PRODUCT_ID"
            .Type = GetType(Long)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Product Id"

            .Description = "Product Id"
            .IsValueType = True
            .IsRequired = True
            .MinValue = -999999999999
            .MaxValue = 999999999999
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "NUMERIC_ID"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' Level1
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "Level1"
            .ColumnName = "LEVEL1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Level1"

            .Description = "Level1"
            .IsValueType = True
            .MaxLength = 12
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "MBR_LEVEL"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' SegmentRuleCode
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "SegmentRuleCode"
            .ColumnName = "SEGMENT_RULE_CODE"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Segment Rule Code"

            .Description = "Segment Rule Code"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "varchar"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' SegmentQualifier1
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "SegmentQualifier1"
            .ColumnName = "SEGMENT_QUALIFIER1"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Segment Qualifier1"

            .Description = "Segment Qualifier1"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "varchar"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' SegmentQualifier2
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "SegmentQualifier2"
            .ColumnName = "SEGMENT_QUALIFIER2"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Segment Qualifier2"

            .Description = "Segment Qualifier2"
            .IsValueType = True
            .IsRequired = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "varchar"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' SegmentDescription
        '
        PropertyInfo = New StringValuePropertyInfo
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "SegmentDescription"
            .ColumnName = "SEGMENT_DESCR"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Segment Description"

            .Description = "Segment Description"
            .IsValueType = True
            .MaxLength = 8000
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "varchar"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' CustomerID
        '
        PropertyInfo = New StringValuePropertyInfo
        ' This column maps to CUSTOMERID, separate from MASTER_CUSTOMER_ID. It is the only string
        ' column here with no MaxLength set.
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "CustomerID"
            .ColumnName = "CUSTOMERID"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Customer Id"

            .Description = "Customer Id Key"
            .IsValueType = True
            .Capitalization = CapitalizationRuleEnum.RequiredCapitalization
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "CODE_CODE"
        End With

        ListInterface.Add(PropertyInfo)


        '
        ' Rank
        '
        PropertyInfo = New StringValuePropertyInfo
        ' Rank is the only property given a KeyPosition. Its ColumnName keeps the mixed-case
        ' "Rank" exactly, unlike the upper-case column names elsewhere. Fill(Rank) filters on this
        ' same name.
        With CType(PropertyInfo, StringValuePropertyInfo)
            .Name = "Rank"
            .ColumnName = "Rank"
            .Type = GetType(String)
            .PropertyType = PropertyTypeEnum.Simple
            .Caption = "Rank"

            .Description = ""
            .IsValueType = True
            .IsRequired = True
            .KeyPosition = 1
            .AccessModifier = AccessModifiers.NotMasked
            .TypeRef = "varchar"
        End With

        ListInterface.Add(PropertyInfo)

        '
        ' FulfillStatusCode
        '
        CodeInfo = New CodePropertyInfo
        ' Typed as Core.AppCode and narrowed by a "Type" parameter with the value FULFILL_STATUS.
        ' It is marked IsRequired, unlike CountryCode.
        With CType(CodeInfo, CodePropertyInfo)
            .Name = "FulfillStatusCode"
            .ColumnName = "FULFILL_STATUS_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(Core.AppCode)

            .Caption = "Fulfill Status Code"
            .Description = "Fulfill Status Code"
            .IsRequired = True
            .AccessModifier = AccessModifiers.NotMasked
            .Parameters.Add(New Core.CodeParameter("Type", "FULFILL_STATUS", False))
        End With

        ListInterface.Add(CodeInfo)

        '
        ' CountryCode
        '
        CodeInfo = New CodePropertyInfo
        ' Typed as Core.CountryCode with no code parameters and no IsRequired setting.
        With CType(CodeInfo, CodePropertyInfo)
            .Name = "CountryCode"
            .ColumnName = "COUNTRY_CODE"
            .IsValueType = True
            .PropertyType = PropertyTypeEnum.Code
            .Type = GetType(Core.CountryCode)

            .Caption = "Country"
            .Description = "Country"
            .AccessModifier = AccessModifiers.NotMasked
        End With

        ListInterface.Add(CodeInfo)

        ' The schema is registered only after its last column is added. An exception while
        ' building the columns leaves Schemas without this schema.
        Schemas.Add(ListInterface)

    End Sub
#End Region

#Region "Property Descriptors"
    ''' <summary>
    ''' Shared, so it works without a list instance. It returns descriptors for the item type, not
    ''' the list. It prefers the item type's own public static PropertyDescriptors method and
    ''' otherwise falls back to reflection.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
      Dim m As System.Reflection.MethodInfo
      Dim targetType As Type

      ' The runtime item type is resolved from the item interface through App, the same lookup
      ' InitializeClass performs for _ItemType.
      targetType = App.GetAPITypeForInterface(GetType(CALNENIX.API.WebInfo.IWebSegProductMembershipInfoView))
      ' FlattenHierarchy combined with Static lets a public static method declared on a base of
      ' the item type be found as well. GetMethod by name alone throws AmbiguousMatchException if
      ' more than one matching overload exists.
      m = targetType.GetMethod("PropertyDescriptors", Reflection.BindingFlags.FlattenHierarchy Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)

      ' When the item type offers no such method, TypeDescriptor.GetProperties describes the
      ' type's properties instead.
      If m Is Nothing Then
        Return System.ComponentModel.TypeDescriptor.GetProperties(targetType)
      Else
        ' Invoke gets Nothing as the target because the method is static, and Nothing as
        ' arguments, so only a parameterless method succeeds; one with parameters makes Invoke
        ' throw TargetParameterCountException. A return value that is not a
        ' PropertyDescriptorCollection makes the CType throw InvalidCastException.
        Return CType(m.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
      End If
    End Function
#End Region

  End Class


End Namespace
