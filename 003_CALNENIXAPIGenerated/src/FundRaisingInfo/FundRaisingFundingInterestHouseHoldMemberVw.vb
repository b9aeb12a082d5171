' Defines a read-only, bindable list and its row type for a database view that links household
' members to a fund-raising customer interest. The list class resolves its item and list types
' through App from the interfaces, builds a schema that maps each property name to a view column
' with its type and limits, and narrows loading to one interest id before handing off to the base
' Fill. The row class exposes every column as a read-only property that fetches its value by
' property name through the inherited Getter, and those names are the same ones the schema
' declares. Both classes offer a static PropertyDescriptors for data binding: the list's version
' finds the item type at run time and calls the item's version by reflection, which returns the
' properties in a fixed display order.
Option Strict On
Option Explicit On
Option Infer Off

Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.Core

Namespace FundRaisingInfo
    ''' <summary>
    ''' Strongly typed list over the base collection; Item, Add, AddNew, CreateNew and Remove are
    ''' declared Shadows, so callers holding this type get the item interface without casting, while
    ''' calls made through a base-typed reference still reach the base members.
    ''' </summary>
    <Global.System.Serializable(), _
    Global.System.ComponentModel.Bindable(True), _
    Global.System.ComponentModel.Description("A collection of Fund Raising Funding Interest Household Member View objects"), _
    Global.System.ComponentModel.ListBindable(True)> _
    Public Class FundRaisingFundingInterestHouseholdMemberViewList
        Inherits BusinessObjectCollection
        Implements IFundRaisingFundingInterestHouseholdMemberViewList

#Region "Methods"

#Region "Constructor"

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
        ''' Serialization constructor; when the list is deserialized, its state is restored entirely
        ''' by the base constructor.
        ''' </summary>
        Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Class Setup"

        ''' <summary>
        ''' Name gets a default only when it is empty, so a name passed to the named constructor is
        ''' kept. The list and item types are not named directly but looked up from their interfaces
        ''' through App.GetAPITypeForInterface.
        ''' </summary>
        Protected Overrides Sub InitializeClass()
            If Name.Length = 0 Then Name = "FundRaisingFundingInterestHouseholdMemberViewList"
            CALNENIXNamespace = Enumerations.NamespaceEnum.FundRaisingInfo
            ' InitializeSchema reads _ListInterface.FullName as the schema name, so this field
            ' must already be set when the schema is built.
            _ListInterface = GetType(IFundRaisingFundingInterestHouseholdMemberViewList)
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IFundRaisingFundingInterestHouseholdMemberView)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

        ''' <summary>
        ''' Out-of-range indexes return Nothing instead of throwing; with three items, index 3 or -1
        ''' yields Nothing and index 2 yields the last item.
        ''' </summary>
        Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As IFundRaisingFundingInterestHouseholdMemberView Implements IFundRaisingFundingInterestHouseholdMemberViewList.Item
            Get
                If nIndex >= 0 And nIndex < Me.Items.Count Then
                    Return CType(MyBase.Item(nIndex), IFundRaisingFundingInterestHouseholdMemberView)
                End If

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Loads only the rows for one customer interest: the filter is cleared, given one entry
        ''' keyed by property name with the id as text, then the parameterless Fill runs the load.
        ''' </summary>
        Public Overridable Overloads Sub Fill(FundRaisingCustomerInterestId As Long) Implements IFundRaisingFundingInterestHouseholdMemberViewList.Fill
            ' Without the reset, entries left from an earlier Fill would stay in the filter and
            ' further narrow this load.
            Filter.Reset()
            ' The key is the schema property name, not the column FND_CUSTOMER_INTEREST_ID; an id
            ' of 42 is passed as the string "42".
            Filter.Add("FundRaisingCustomerInterestId", CStr(FundRaisingCustomerInterestId))
            ' No parameterless Fill is declared here, so this resolves to the base overload, which
            ' performs the load using the filter just set.
            Fill()
       End Sub

        ''' <summary>
        ''' Reports the index of the added item as Count - 1, the last position; with two items
        ''' already present it returns 2.
        ''' </summary>
        Public Shadows Function Add(ByVal Item As IFundRaisingFundingInterestHouseholdMemberView) As Integer Implements IFundRaisingFundingInterestHouseholdMemberViewList.Add
            MyBase.Add(Item)
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As IFundRaisingFundingInterestHouseholdMemberView Implements IFundRaisingFundingInterestHouseholdMemberViewList.AddNew
            Return CType(MyBase.AddNew(), IFundRaisingFundingInterestHouseholdMemberView)
        End Function

        ''' <summary>
        ''' Sets IsNewObjectFlag on the object from BaseCreateNew before returning it as the item
        ''' interface.
        ''' </summary>
        Public Shadows Function CreateNew() As IFundRaisingFundingInterestHouseholdMemberView Implements IFundRaisingFundingInterestHouseholdMemberViewList.CreateNew
            Dim obj As IBusinessObject = Me.BaseCreateNew

            obj.IsNewObjectFlag = True
            Return CType(obj, IFundRaisingFundingInterestHouseholdMemberView)
        End Function

        Public Shadows Sub Remove(ByVal Item As IFundRaisingFundingInterestHouseholdMemberView) Implements IFundRaisingFundingInterestHouseholdMemberViewList.Remove
            MyBase.Remove(Item)
        End Sub

#End Region

#Region "Scheme"

        ''' <summary>
        ''' Builds the single schema describing the view FND_FUNDING_INTEREST_HH_MEMBER_VW; each
        ''' property info ties a property name to a column with its type, whether it is required and
        ''' its size limit, and the finished schema is added to Schemas at the end.
        ''' </summary>
        Protected Overrides Sub InitializeSchema()
            Dim p As ISchema

            p = New Schema
            p.Name = Me._ListInterface.FullName
            p.ItemCaption = "Fund Raising Funding Interest Household Member View"
            p.TableName = "FND_FUNDING_INTEREST_HH_MEMBER_VW"
            ' CBool("False") evaluates to False, so the primary search group is not used.
            p.UsePrimarySearchGroup = CBool("False")
            p.DatabaseObjectType = Core.DatabaseObjectTypeEnum.View

            ' Member id is a required Int64 capped at 999999999999, twelve digits.
            Dim pCustomerHouseholdMemberId As LongValuePropertyInfo
            pCustomerHouseholdMemberId = New LongValuePropertyInfo
            With pCustomerHouseholdMemberId
                .Name = "CustomerHouseholdMemberId"
                .ColumnName = "CUS_HH_MEMBER_ID"
                .Type = GetType(Global.System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Customer Household Member Id"
                .Description = "Customer Household Member Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = CType("999999999999", Long)
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            p.Add(pCustomerHouseholdMemberId)

            ' Household id is text whose maximum length comes from the runtime parameter
            ' CustomerIDLength rather than a fixed number, with prefix padding using the character
            ' 0.
            Dim pCustomerHouseholdId As StringValuePropertyInfo
            pCustomerHouseholdId = New StringValuePropertyInfo
            With pCustomerHouseholdId
                .Name = "CustomerHouseholdId"
                .ColumnName = "CUS_HOUSEHOLD_ID"
                .Type = GetType(Global.System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Customer Household Id"
                .Description = "Customer Household Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.None
                .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            p.Add(pCustomerHouseholdId)

            ' Optional name column, limited to 80 characters and not marked required.
            Dim pLastFirstName As StringValuePropertyInfo
            pLastFirstName = New StringValuePropertyInfo
            With pLastFirstName
                .Name = "LastFirstName"
                .ColumnName = "LAST_FIRST_NAME"
                .Type = GetType(Global.System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Last First Name"
                .Description = "Last First Name"
                .IsValueType = True
                .MaxLength = CType("80", Integer)
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "FULL_NAME"
            End With
            p.Add(pLastFirstName)

            ' The interest id is the only property given a KeyPosition, making it the first key
            ' field; it is also the value the filtered Fill selects on. Its cap of 999999999 is
            ' nine digits, three fewer than the member id.
            Dim pFundRaisingCustomerInterestId As LongValuePropertyInfo
            pFundRaisingCustomerInterestId = New LongValuePropertyInfo
            With pFundRaisingCustomerInterestId
                .Name = "FundRaisingCustomerInterestId"
                .ColumnName = "FND_CUSTOMER_INTEREST_ID"
                .Type = GetType(Global.System.Int64)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Fund Raising Customer Interest Id"
                .Description = "Fund Raising Customer Interest Id"
                .IsValueType = True
                .IsRequired = True
                .KeyPosition = CType("1", Integer)
                .MaxValue = CType("999999999", Long)
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "NUMERIC_ID"
            End With
            p.Add(pFundRaisingCustomerInterestId)

            ' Master customer id uses the same length and zero-prefix padding settings as the
            ' household id.
            Dim pMasterCustomerId As StringValuePropertyInfo
            pMasterCustomerId = New StringValuePropertyInfo
            With pMasterCustomerId
                .Name = "MasterCustomerId"
                .ColumnName = "MASTER_CUSTOMER_ID"
                .Type = GetType(Global.System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Master Customer Id"
                .Description = "Master Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxLength = CType(App.ApplicationRuntimeParameters.CustomerIDLength, Integer)
                .Capitalization = Global.CALNENIX.Enumerations.CapitalizationRuleEnum.None
                .PaddingDirection = Global.CALNENIX.Enumerations.StringPaddingDirectionEnum.Prefix
                .PaddingCharacter = "0"c
                .PaddingPrefix = ""
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "CUSTOMER_ID"
            End With
            p.Add(pMasterCustomerId)

            ' Sub customer id is a required Int32 capped at 999.
            Dim pSubCustomerId As IntegerValuePropertyInfo
            pSubCustomerId = New IntegerValuePropertyInfo
            With pSubCustomerId
                .Name = "SubCustomerId"
                .ColumnName = "SUB_CUSTOMER_ID"
                .Type = GetType(Global.System.Int32)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Sub Customer Id"
                .Description = "Sub Customer Id"
                .IsValueType = True
                .IsRequired = True
                .MaxValue = CType("999", Integer)
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "SUB_SEQUENCE"
            End With
            p.Add(pSubCustomerId)

            ' Optional comments, limited to 255 characters.
            Dim pComments As StringValuePropertyInfo
            pComments = New StringValuePropertyInfo
            With pComments
                .Name = "Comments"
                .ColumnName = "COMMENTS"
                .Type = GetType(Global.System.String)
                .PropertyType = Enumerations.PropertyTypeEnum.System
                .Caption = "Comments"
                .Description = "Comments"
                .IsValueType = True
                .MaxLength = CType("255", Integer)
                .AccessModifier = Enumerations.AccessModifiers.Public
                .TypeRef = "COMMENTS_MEDIUM"
            End With
            p.Add(pComments)

            ' The funding interest is a code property typed as AppCode rather than a plain value;
            ' its two CodeParameter entries, Type and SUBSYSTEM, each pass False as the third
            ' argument.
            Dim pFundingInterestCode As CodePropertyInfo
            pFundingInterestCode = New CodePropertyInfo
            With pFundingInterestCode
                .Name = "FundingInterestCode"
                .ColumnName = "FUNDING_INTEREST_CODE"
                .IsValueType = True
                .PropertyType = Enumerations.PropertyTypeEnum.Code
                .Type = GetType(Global.CALNENIX.API.Core.AppCode)
                .Caption = "Funding Interest"
                .Description = "Funding Interest"
                .IsRequired = True
                .AccessModifier = Enumerations.AccessModifiers.Public
                .Parameters.Add(New CodeParameter("Type", "FUNDING_INTEREST", False))
                .Parameters.Add(New CodeParameter("SUBSYSTEM", "FND", False))
            End With
            p.Add(pFundingInterestCode)

            ' Registered only after all eight property infos have been added to p.
            Schemas.Add(p)

        End Sub

        ''' <summary>
        ''' Finds the item implementation type, then looks for a public static PropertyDescriptors
        ''' method on it, including inherited ones through FlattenHierarchy.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
            Dim pi As Global.System.Reflection.MethodInfo
            Dim b As Global.System.Type

            b = CALNENIX.Global.App.GetAPITypeForInterface(GetType(IFundRaisingFundingInterestHouseholdMemberView))
            pi = b.GetMethod("PropertyDescriptors", Global.System.Reflection.BindingFlags.Public Or Global.System.Reflection.BindingFlags.Static Or Global.System.Reflection.BindingFlags.FlattenHierarchy)

            ' When the item type has no such method, the descriptors come from
            ' TypeDescriptor.GetProperties, unfiltered and unsorted.
            If pi Is Nothing Then
                Return Global.System.ComponentModel.TypeDescriptor.GetProperties(b)
            End If

            ' Invoked with no target because the method is static, and with no arguments.
            Return CType(pi.Invoke(Nothing, Nothing), Global.System.ComponentModel.PropertyDescriptorCollection)
        End Function

#End Region

#End Region

    End Class

    ''' <summary>
    ''' Row of the view; every column property is read-only and reads its value by name through
    ''' Getter, so none of them can change the row.
    ''' </summary>
    <Global.System.Serializable(), _
    Global.System.ComponentModel.Description("Fund Raising Funding Interest Household Member View")> _
    Public Class FundRaisingFundingInterestHouseholdMemberView
        Inherits BusinessObject
        Implements IFundRaisingFundingInterestHouseholdMemberView

#Region "Methods"

#Region "Constructors"

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Creates a row inside a container with no data row behind it.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        ''' <summary>
        ''' Creates a row whose values come from the given DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As Global.System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub

        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub

        Public Sub New(ByVal info As Global.System.Runtime.Serialization.SerializationInfo, ByVal context As Global.System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

        ''' <summary>
        ''' Ties each row to its list class, FundRaisingFundingInterestHouseholdMemberViewList.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Global.System.Type
            Get
                Return GetType(FundRaisingFundingInterestHouseholdMemberViewList)
            End Get
        End Property

#Region "Column Properties"

        ''' <summary>
        ''' Getter returns an object that is cast to the declared type; the names passed here match
        ''' the schema property names.
        ''' </summary>
        Public Overridable ReadOnly Property CustomerHouseholdMemberId() As Long Implements IFundRaisingFundingInterestHouseholdMemberView.CustomerHouseholdMemberId
            Get
                Return CType(Getter("CustomerHouseholdMemberId"), Global.System.Int64)
            End Get
        End Property

        Public Overridable ReadOnly Property CustomerHouseholdId() As String Implements IFundRaisingFundingInterestHouseholdMemberView.CustomerHouseholdId
            Get
                Return CType(Getter("CustomerHouseholdId"), Global.System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property LastFirstName() As String Implements IFundRaisingFundingInterestHouseholdMemberView.LastFirstName
            Get
                Return CType(Getter("LastFirstName"), Global.System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property FundRaisingCustomerInterestId() As Long Implements IFundRaisingFundingInterestHouseholdMemberView.FundRaisingCustomerInterestId
            Get
                Return CType(Getter("FundRaisingCustomerInterestId"), Global.System.Int64)
            End Get
        End Property

        Public Overridable ReadOnly Property MasterCustomerId() As String Implements IFundRaisingFundingInterestHouseholdMemberView.MasterCustomerId
            Get
                Return CType(Getter("MasterCustomerId"), Global.System.String)
            End Get
        End Property

        Public Overridable ReadOnly Property SubCustomerId() As Integer Implements IFundRaisingFundingInterestHouseholdMemberView.SubCustomerId
            Get
                Return CType(Getter("SubCustomerId"), Global.System.Int32)
            End Get
        End Property

        Public Overridable ReadOnly Property FundingInterestCode() As ICode Implements IFundRaisingFundingInterestHouseholdMemberView.FundingInterestCode
            Get
                Return CType(Getter("FundingInterestCode"), ICode)
            End Get
        End Property
        ''' <summary>
        ''' Reads the same FundingInterestCode property as the one above, but passes True as
        ''' Getter's second argument and casts the result to String instead of ICode. Unlike the
        ''' other properties it is not Overridable.
        ''' </summary>
        Public ReadOnly Property FundingInterestCodeString() As String Implements IFundRaisingFundingInterestHouseholdMemberView.FundingInterestCodeString
            Get
                Return CType(Getter("FundingInterestCode", True), String)
            End Get
        End Property

        Public Overridable ReadOnly Property Comments() As String Implements IFundRaisingFundingInterestHouseholdMemberView.Comments
            Get
                Return CType(Getter("Comments"), Global.System.String)
            End Get
        End Property

        ''' <summary>
        ''' Returns the bindable properties of the item implementation, ordered by the names array
        ''' below.
        ''' </summary>
        Public Overloads Shared Function PropertyDescriptors() As Global.System.ComponentModel.PropertyDescriptorCollection
            Dim a() As Attribute
            ' sort(7) allocates eight slots, indexes 0 through 7, one for each property name.
            Dim sort(7) As String

            sort(0) = "CustomerHouseholdMemberId"
            sort(1) = "CustomerHouseholdId"
            sort(2) = "LastFirstName"
            sort(3) = "FundRaisingCustomerInterestId"
            sort(4) = "MasterCustomerId"
            sort(5) = "SubCustomerId"
            ' In this display order FundingInterestCode comes before Comments, the reverse of
            ' their order in the schema.
            sort(6) = "FundingInterestCode"
            sort(7) = "Comments"

            ' A single BindableAttribute(True) is passed to GetProperties as the attribute filter.
            ReDim a(0)
            a(0) = New Global.System.ComponentModel.BindableAttribute(True)

            ' PropertyDescriptorCollection.Sort puts the listed names first in the given order and
            ' any others after them alphabetically.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingFundingInterestHouseholdMemberView)), a).Sort(sort)
        End Function

#End Region

#End Region

    End Class
End Namespace
