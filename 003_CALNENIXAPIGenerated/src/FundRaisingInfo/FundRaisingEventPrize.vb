' Defines a fund-raising event prize business object and a collection of fund-raising event
' product components, both built on the CALNENIX Core base classes. The prize exposes each field
' as a typed property that reads and writes through the base class's Getter and Setter, keyed by a
' string equal to the property name, and converts the returned object with CType. The component
' collection declares its table, columns, code lookup and parent relationship in InitializeSchema,
' and adds typed Add, AddNew, CreateNew, Remove, an indexer and an id-filtered Fill over the base
' collection. Both types publish bindable property descriptors for data binding.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.Data
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

''' <summary>
''' Serializable, so instances can be serialized; the deserialization constructor below hands the
''' stored state to the base class.
''' </summary>
<Serializable(), _
Global.System.ComponentModel.Description("Fund Raising Event Prize")> _
Public Class FundRaisingEventPrize
	Inherits Core.BusinessObject
	Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize


	''' <summary>
	''' Each constructor only forwards to the matching base constructor; none of them sets a
	''' property value itself.
	''' </summary>
	Public Sub New()
		MyBase.New()
	End Sub

    ''' <summary>
    ''' Passes Nothing for the row, unlike the overload below that hands the base an existing
    ''' DataRow.
    ''' </summary>
    Public Sub New(ByVal Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
		MyBase.New(Container, Row)
	End Sub

	'''<summary>
	'''Initializes a new FundRaisingEventPrize business object from a schema.
	'''</summary>
	Public Sub New(ByVal Schema As Core.ISchema)
		MyBase.New(Schema)
	End Sub

    ''' <summary>
    ''' Deserialization constructor used with the Serializable attribute; info and context pass
    ''' unchanged to the base.
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Reports the collection type that holds prize objects; it returns a Type, not an instance.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(FundRaisingEventPrizes)
        End Get
    End Property


    ''' <summary>
    ''' The key passed to Getter and Setter is the same text as the property name, so renaming a
    ''' property without its key string leaves it bound to the old name. If Getter returns Nothing,
    ''' CType to Long yields 0 rather than failing.
    ''' </summary>
    Public Overridable Property FundRaisingEventPrizeId() As Long Implements API.FundRaisingInfo.IFundRaisingEventPrize.FundRaisingEventPrizeId
        Get
            Return CType(Getter("FundRaisingEventPrizeId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingEventPrizeId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationId() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.OrganizationId
        Get
            Return CType(Getter("OrganizationId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Property OrganizationUnitId() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.OrganizationUnitId
        Get
            Return CType(Getter("OrganizationUnitId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Property PrizeDescription() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.PrizeDescription
        Get
            Return CType(Getter("PrizeDescription"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PrizeDescription", Value)
        End Set
    End Property

    ''' <summary>
    ''' CType of Nothing to Boolean gives False, so an unset flag reads as False.
    ''' </summary>
    Public Overridable Property AmountRequiredFlag() As Boolean Implements API.FundRaisingInfo.IFundRaisingEventPrize.AmountRequiredFlag
        Get
            Return CType(Getter("AmountRequiredFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("AmountRequiredFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' An unset value reads as 0 through CType; the setter passes the Decimal on without range
    ''' checks of its own.
    ''' </summary>
    Public Overridable Property PrizeLevelAmount() As Decimal Implements API.FundRaisingInfo.IFundRaisingEventPrize.PrizeLevelAmount
        Get
            Return CType(Getter("PrizeLevelAmount"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("PrizeLevelAmount", Value)
        End Set
    End Property

    ''' <summary>
    ''' Read and written by name through the base class like the other value properties; no scaling
    ''' or bounds are applied here.
    ''' </summary>
    Public Overridable Property NotificationPercent() As Decimal Implements API.FundRaisingInfo.IFundRaisingEventPrize.NotificationPercent
        Get
            Return CType(Getter("NotificationPercent"), Decimal)
        End Get
        Set(ByVal Value As Decimal)
            Setter("NotificationPercent", Value)
        End Set
    End Property

    Public Overridable Property PrizeVendorMasterCustomerId() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.PrizeVendorMasterCustomerId
        Get
            Return CType(Getter("PrizeVendorMasterCustomerId"), String)
        End Get
        Set(ByVal Value As String)
            Setter("PrizeVendorMasterCustomerId", Value)
        End Set
    End Property

    ''' <summary>
    ''' Integer, unlike the Long ids, so CType narrows whatever Getter returns to the Integer range.
    ''' </summary>
    Public Overridable Property PrizeVendorSubCustomerId() As Integer Implements API.FundRaisingInfo.IFundRaisingEventPrize.PrizeVendorSubCustomerId
        Get
            Return CType(Getter("PrizeVendorSubCustomerId"), Integer)
        End Get
        Set(ByVal Value As Integer)
            Setter("PrizeVendorSubCustomerId", Value)
        End Set
    End Property

    Public Overridable Property FundRaisingEventDetailId() As Long Implements API.FundRaisingInfo.IFundRaisingEventPrize.FundRaisingEventDetailId
        Get
            Return CType(Getter("FundRaisingEventDetailId"), Long)
        End Get
        Set(ByVal Value As Long)
            Setter("FundRaisingEventDetailId", Value)
        End Set
    End Property

    ''' <summary>
    ''' An unset value converts to the default Date value through CType rather than to a null.
    ''' </summary>
    Public Overridable Property ValidToDate() As Date Implements API.FundRaisingInfo.IFundRaisingEventPrize.ValidToDate
        Get
            Return CType(Getter("ValidToDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("ValidToDate", Value)
        End Set
    End Property

    Public Overridable Property Comments() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.Comments
        Get
            Return CType(Getter("Comments"), String)
        End Get
        Set(ByVal Value As String)
            Setter("Comments", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit properties AddedBy, AddedOn, ChangedBy and ChangedOn have no setter, so through
    ''' this type they can only be read.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.AddedBy
        Get
            Return CType(Getter("AddedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn() As Date Implements API.FundRaisingInfo.IFundRaisingEventPrize.AddedOn
        Get
            Return CType(Getter("AddedOn"), Date)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy() As String Implements API.FundRaisingInfo.IFundRaisingEventPrize.ChangedBy
        Get
            Return CType(Getter("ChangedBy"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn() As Date Implements API.FundRaisingInfo.IFundRaisingEventPrize.ChangedOn
        Get
            Return CType(Getter("ChangedOn"), Date)
        End Get
    End Property

    ''' <summary>
    ''' Read-only here; callers cannot set the concurrency value through this property.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements API.FundRaisingInfo.IFundRaisingEventPrize.ConcurrencyId
        Get
            Return CType(Getter("ConcurrencyId"), Long)
        End Get
    End Property

    ''' <summary>
    ''' Read-only related object: Getter is asked for "PrizeVendor" and the result is cast to
    ''' ICustomer, so whatever the base stores under that name must implement that interface.
    ''' </summary>
    Public Overridable ReadOnly Property PrizeVendor() As CALNENIX.API.CustomerInfo.ICustomer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize.PrizeVendor
        Get
            Return CType(Getter("PrizeVendor"), CALNENIX.API.CustomerInfo.ICustomer)
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as PrizeVendor, cast to the event detail interface.
    ''' </summary>
    Public Overridable ReadOnly Property EventDetail() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize.EventDetail
        Get
            Return CType(Getter("EventDetail"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
        End Get
    End Property

    ''' <summary>
    ''' Returns a collection interface rather than a single object; there is no setter, so the
    ''' collection itself cannot be replaced through this property.
    ''' </summary>
    Public Overridable ReadOnly Property PrizeOptions() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeOptions Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize.PrizeOptions
        Get
            Return CType(Getter("PrizeOptions"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrizeOptions)
        End Get
    End Property

    ''' <summary>
    ''' Declared after the related-object properties, but the descriptor order below still lists it
    ''' next to ActiveFlag.
    ''' </summary>
    Public Overridable Property ValidFromDate() As Date Implements API.FundRaisingInfo.IFundRaisingEventPrize.ValidFromDate
        Get
            Return CType(Getter("ValidFromDate"), Date)
        End Get
        Set(ByVal Value As Date)
            Setter("ValidFromDate", Value)
        End Set
    End Property

    Public Overridable Property ActiveFlag() As Boolean Implements API.FundRaisingInfo.IFundRaisingEventPrize.ActiveFlag
        Get
            Return CType(Getter("ActiveFlag"), Boolean)
        End Get
        Set(ByVal Value As Boolean)
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' Builds the bindable descriptors for the prize in a fixed display order. Descriptors come
    ''' from the type cache for the concrete type resolved from the prize interface, filtered to
    ''' those marked Bindable(True).
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        ' The order for sorting; PrizeVendor, EventDetail and PrizeOptions are not listed, so if
        ' the filter includes them they follow the named ones in the default order.
        Dim properties() As String = _
        New String() {"FundRaisingEventPrizeId", "OrganizationId", "OrganizationUnitId", "PrizeDescription", _
                      "AmountRequiredFlag", "PrizeLevelAmount", "NotificationPercent", "PrizeVendorMasterCustomerId", _
                      "PrizeVendorSubCustomerId", "FundRaisingEventDetailId", "ValidToDate", "Comments", "AddedBy", "AddedOn", _
                      "ChangedBy", "ChangedOn", "ConcurrencyId", "ValidFromDate", "ActiveFlag"}
        Dim attributes() As System.Attribute = { _
                                                 New BindableAttribute(True)}
        Dim Columns As PropertyDescriptorCollection = _
            app.TypeCache.GetProperties(app.GetApiTypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventPrize)), attributes)
        ' PropertyDescriptorCollection.Sort puts the names given in this order first and the rest
        ' after in the default alphabetical order, returning a new collection.
        Return Columns.Sort(properties)
    End Function
End Class

''*************************************************************************************************
''*************************************************************************************************

<Serializable(), Bindable(True), _
Global.System.ComponentModel.Description("A collection of Fund Raising Event Product Component objects"), _
Global.System.ComponentModel.ListBindable(True)> _
Public Class FundRaisingEventProductComponents
    Inherits Core.BusinessObjectCollection
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents


    ''' <summary>
    ''' The constructors only forward to the base collection; the named overload ties the collection
    ''' to a parent object.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Passes organization and organization unit ids to the base.
    ''' </summary>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Sets the collection's name, namespace and interface/type pairs. InitializeSchema reads
    ''' _ListInterface.FullName, so the schema name depends on the value assigned here.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        ' Only a blank name is replaced; a name given through the Name/ParentObject constructor is
        ' kept.
        If Me.Name.Length = 0 Then Name = "FundRaisingEventProductComponents"
        MyBase.CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.FundRaisingInfo
        MyBase._ListInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents)
        ' Must follow the assignment to _ListInterface because it reads that field to resolve the
        ' concrete list type; the item pair below follows the same order.
        MyBase._ListType = app.GetApiTypeForInterface(_ListInterface)
        MyBase._ItemInterface = GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent)
        MyBase._ItemType = app.GetApiTypeForInterface(_ItemInterface)
    End Sub


    ''' <summary>
    ''' Typed indexer that returns Nothing instead of throwing when the index is out of range.
    ''' </summary>
    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent
        Get
            ' With three items, indexes 0 to 2 return an item, while -1 or 3 return Nothing. And
            ' evaluates both sides, which is harmless here.
            If nIndex >= 0 And nIndex < Items.Count Then
                Return CType(Items(nIndex), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent)
            Else
                Return Nothing
            End If
        End Get
    End Property


    ''' <summary>
    ''' Loads the collection filtered to a single component id.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal FundRaisingEventProductComponentId As Long)
        ' Clears earlier criteria first, so a previous filter does not combine with the new id;
        ' the id goes in as text, e.g. 42 becomes "42".
        MyBase.Filter.Reset()
        MyBase.Filter.Add("FundRaisingEventProductComponentId", CStr(FundRaisingEventProductComponentId))
        MyBase.Fill()
    End Sub
    ''' <summary>
    ''' Returns Count - 1 after the base Add, which is the new item's index when the item is
    ''' appended last; on an empty collection the first Add returns 0.
    ''' </summary>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent) As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents.Add
        MyBase.Add(CType(Item, Core.IBusinessObject))
        Return Count - 1
    End Function
    ''' <summary>
    ''' Wraps the base AddNew and casts its result to the component interface.
    ''' </summary>
    Public Shadows Function AddNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents.AddNew
        Return CType(MyBase.AddNew, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent)
    End Function
    ''' <summary>
    ''' Unlike AddNew, this path goes through BaseCreateNew and then marks the object as new
    ''' explicitly.
    ''' </summary>
    Public Shadows Function CreateNew() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent
        Dim o As Core.IBusinessObject = MyBase.BaseCreateNew
        ' Set before returning so the caller receives an object already flagged as new.
        o.IsNewObjectFlag = True
        Return CType(o, CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent)
    End Function
    ''' <summary>
    ''' Casts to the base business object interface and delegates removal to the base collection.
    ''' </summary>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponent) Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductComponents.Remove
        MyBase.Remove(CType(Item, Core.IBusinessObject))
    End Sub

    ''' <summary>
    ''' Describes the FND_EVENT_PRODUCT_COMPONENT table, one property info per column plus a code
    ''' lookup and a relationship, then registers the schema. The variable numbers do not follow the
    ''' order of the Add calls: col2 and col12 are added last.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As ISchema

        oSchema = New Schema
        ' The schema is named after the list interface's full name, which InitializeClass sets.
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Fund Raising Event Product Component"
        oSchema.TableName = "FND_EVENT_PRODUCT_COMPONENT"
        oSchema.DatabaseObjectType = Core.DatabaseObjectTypeEnum.Table

        ' The single key column (KeyPosition 1). It is auto-numbered with the number generated up
        ' front, and it accepts 0 through 999999999999, twelve nines.
        Dim col1 As New Core.LongValuePropertyInfo With { _
            .Name = "FundRaisingEventProductComponentId", _
            .ColumnName = "FND_EVENT_PRODUCT_COMPONENT_ID", _
            .Type = GetType(Long), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Fund Raising Event Product Component Id", _
            .Description = "Fund Raising Event Product Component Id", _
            .IsValueType = True, _
            .IsAutoNumbered = True, _
            .IsNumberGeneratedUpfront = True, _
            .IsRequired = True, _
            .KeyPosition = 1, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "BIGINT" _
            }
        oSchema.Add(col1)

        ' Required id of the parent product; it links to the relationship defined in col12, which
        ' matches on this name.
        Dim col3 As New Core.LongValuePropertyInfo With { _
            .Name = "FundRaisingEventProductId", _
            .ColumnName = "FND_EVENT_PRODUCT_ID", _
            .Type = GetType(Long), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Fund Raising Event Product Id", _
            .Description = "Fund Raising Event Product Id", _
            .IsValueType = True, _
             .IsRequired = True, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "BIGINT" _
             }
        oSchema.Add(col3)

        ' Required text of at most 8000 characters.
        Dim col4 As New Core.StringValuePropertyInfo With { _
            .Name = "ComponentName", _
            .ColumnName = "COMPONENT_NAME", _
            .Type = GetType(String), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Component Name", _
            .Description = "Component Name", _
            .IsValueType = True, _
            .IsRequired = True, _
            .MaxLength = 8000, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "varchar" _
            }
        oSchema.Add(col4)

        ' Optional; bounded from 0 to 9999999999, ten nines, a narrower ceiling than the id
        ' columns.
        Dim col5 As New Core.LongValuePropertyInfo With { _
            .Name = "Quantity", _
            .ColumnName = "QUANTITY", _
            .Type = GetType(Long), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Quantity", _
            .Description = "Quantity", _
            .IsValueType = True, _
            .MinValue = 0, _
            .MaxValue = 9999999999, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "QUANTITY" _
            }
        oSchema.Add(col5)

        ' Optional amount from 0 up to 9999999999999.99, two decimal places.
        Dim col6 As New Core.DecimalValuePropertyInfo With { _
            .Name = "UnitFairMarketValueAmount", _
            .ColumnName = "UNIT_FAIR_MARKET_VALUE_AMOUNT", _
            .Type = GetType(Decimal), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Unit Fair Market Value Amount", _
            .Description = "Unit Fair Market Value Amount", _
            .IsValueType = True, _
            .MinValue = 0, _
            .MaxValue = 9999999999999.99D, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "AMOUNT" _
            }
        oSchema.Add(col6)

        ' Stored in ADDOPER, capitalized as upper case and limited to 20 characters; required,
        ' while the matching ChangedBy column is not.
        Dim col7 As New Core.StringValuePropertyInfo With { _
            .Name = "AddedBy", _
            .ColumnName = "ADDOPER", _
            .Type = GetType(String), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Added By", _
            .Description = "Added By", _
            .IsValueType = True, _
            .IsRequired = True, _
            .MaxLength = 20, _
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "USER_ID" _
            }
        oSchema.Add(col7)

        ' Date.Today is read when the schema is built, so the default is the date at schema
        ' initialization, not at the time a row is saved.
        Dim col8 As New Core.DateValuePropertyInfo With { _
            .Name = "AddedOn", _
            .ColumnName = "ADDDATE", _
            .Type = GetType(Date), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Added On", _
            .Description = "Added On", _
            .IsValueType = True, _
            .IsRequired = True, _
            .DefaultValue = Date.Today.Date, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "datetime" _
            }
        oSchema.Add(col8)

        ' Mirrors AddedBy, but it is not required, so new rows may leave it empty.
        Dim col9 As New Core.StringValuePropertyInfo With { _
            .Name = "ChangedBy", _
            .ColumnName = "MODOPER", _
            .Type = GetType(String), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Changed By", _
            .Description = "Changed By", _
            .IsValueType = True, _
            .MaxLength = 20, _
            .Capitalization = Enumerations.CapitalizationRuleEnum.UpperCase, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "USER_ID" _
            }
        oSchema.Add(col9)

        ' Not required and has no default, unlike AddedOn.
        Dim col10 As New Core.DateValuePropertyInfo With { _
            .Name = "ChangedOn", _
            .ColumnName = "MODDATE", _
            .Type = GetType(Date), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Changed On", _
            .Description = "Changed On", _
            .IsValueType = True, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "datetime" _
            }
        oSchema.Add(col10)

        ' Required, with default 0 and range 0 through 999999999999.
        Dim col11 As New Core.LongValuePropertyInfo With { _
            .Name = "ConcurrencyId", _
            .ColumnName = "CONCURRENCY_ID", _
            .Type = GetType(Long), _
            .PropertyType = Enumerations.PropertyTypeEnum.ValueProperty, _
            .Caption = "Concurrency Id", _
            .Description = "Concurrency Id", _
            .IsValueType = True, _
            .IsRequired = True, _
            .DefaultValue = 0, _
            .MinValue = 0, _
            .MaxValue = 999999999999, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET, _
            .TypeRef = "CONCURRENCY_ID" _
            }
        oSchema.Add(col11)

        ' Code property typed as Core.AppCode rather than a plain value. Its allowed codes are
        ' selected by the parameters added below.
        Dim col2 As New Core.CodePropertyInfo With { _
            .Name = "ComponentTypeCode", _
            .ColumnName = "COMPONENT_TYPE_CODE", _
            .IsValueType = True, _
            .PropertyType = Enumerations.PropertyTypeEnum.CodeProperty, _
            .Type = GetType(Core.AppCode), _
            .Caption = "Component Type", _
            .Description = "Component Type", _
            .IsRequired = True, _
            .AccessModifier = Enumerations.AccessModifiers.Private_SET}
        ' Lookup parameters: type COMPONENT_TYPE within subsystem FND; the third argument is False
        ' for both.
        col2.Parameters.Add(New Core.CodeParameter("Type", "COMPONENT_TYPE", False))
        col2.Parameters.Add(New Core.CodeParameter("Subsystem", "FND", False))
        oSchema.Add(col2)

        ' Object-list property that reaches the owning product through the products collection
        ' interface.
        Dim col12 As New Core.ListPropertyInfo With { _
            .Name = "FundRaisingEventProductInfo", _
            .Type = GetType(API.FundRaisingInfo.IFundRaisingEventProduct), _
            .PropertyType = CALNENIX.Enumerations.PropertyTypeEnum.ObjectList, _
            .Caption = "FundRaising Event Product Info", _
            .Description = "FundRaising Event Product Info", _
            .IsValueType = False _
                }
        col12.Relationship.TargetCollectionInterface = GetType(API.FundRaisingInfo.IFundRaisingEventProducts)
        ' At most one related product, and none is allowed (MinOccurs 0).
        col12.Relationship.MinOccurs = 0
        col12.Relationship.MaxOccurs = 1
        ' Pairs FundRaisingEventProductId on both sides and propagates with UpdateTargetValues;
        ' the relationship is marked as composition.
        col12.Relationship.Add(New RelationshipPair("FundRaisingEventProductId", _
                                                    "FundRaisingEventProductId", True, _
                                                    Enumerations.ValuePropogationFlags.UpdateTargetValues))
        col12.Relationship.RelationshipType = Enumerations.RelationshipTypeEnum.Composition
        col12.AccessModifier = Enumerations.AccessModifiers.Private_SET
        oSchema.Add(col12)

        ' Nothing is registered until every column and the relationship are in place.
        Me.Schemas.Add(oSchema)
    End Sub
    ''' <summary>
    ''' Returns the item's descriptors by delegating to the item type's own shared
    ''' PropertyDescriptors method when one exists, such as the one on the prize class above.
    ''' </summary>
    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim objtype As System.Type = app.GetApiTypeForInterface(GetType(API.FundRaisingInfo.IFundRaisingEventProductComponent))
        ' The flags find a public static method, including one inherited through the type
        ' hierarchy, on the concrete type resolved for the item interface.
        Dim info As System.Reflection.MethodInfo = objtype.GetMethod("PropertyDescriptors", (Reflection.BindingFlags.FlattenHierarchy Or (Reflection.BindingFlags.Static Or Reflection.BindingFlags.Public)))
        ' Without such a method, falls back to TypeDescriptor.GetProperties, which returns every
        ' property unfiltered and in default order.
        If info Is Nothing Then
            Return TypeDescriptor.GetProperties(objtype)
        Else
            ' Invoked with no target and no arguments, which fits a parameterless shared method;
            ' the result is cast to a descriptor collection.
            Return CType(info.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
