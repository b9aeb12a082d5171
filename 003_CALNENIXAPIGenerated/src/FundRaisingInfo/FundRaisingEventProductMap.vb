' Wraps one fund-raising event-to-product mapping record as a business object, with each stored
' field read and written through the base Getter and Setter by field name. Code-valued fields come
' in pairs. The ICode property holds the code object, and its String companion reads the same
' field with an extra True argument and writes by looking the text up in the current code's list.
' Related collections and objects are exposed read-only through Getter and cast to their API
' interfaces. The code lists and the event name come from Friend fields that other code in the
' assembly must fill. PropertyDescriptors gives data binding a fixed order for the stored fields.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core

Namespace FundRaisingInfo

    ''' <summary>
    ''' Serializable, with a matching serialization constructor, so instances can be rebuilt from
    ''' SerializationInfo. ContainerType ties each instance to the FundRaisingEventProductMaps
    ''' collection type.
    ''' </summary>
    <Serializable()> <System.ComponentModel.Description("Fund Raising Event Product Map")> Public Class FundRaisingEventProductMap
        Inherits BusinessObject
        Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap
        ''' <summary>
        ''' Nothing in this class assigns this field, so MapCategoryCodeList returns Nothing until
        ''' code elsewhere in the assembly sets it.
        ''' </summary>
        Friend _MapCategoryCodeList As ICodeList
        ''' <summary>
        ''' Backs MapTypeCodeList, which stays Nothing until this field is assigned from outside the
        ''' class.
        ''' </summary>
        Friend _MapTypeCodeList As ICodeList

        Public Sub New()
            ' do nothing
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the object starts attached to a container but without a
        ''' DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
            ' do nothing
        End Sub

        ''' <summary>
        ''' Binds the object to an existing DataRow inside its container. Getter and Setter then
        ''' work against the data the base keeps for that row.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
            ' do nothing
        End Sub

        Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
            MyBase.New(Schema)
            ' do nothing
        End Sub

        ''' <summary>
        ''' Deserialization path: hands info and context to the base unchanged and adds no state of
        ''' its own.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
            ' do nothing
        End Sub

        Public Overrides ReadOnly Property ContainerType() As System.Type

            Get
                ' Reports the collection type that holds these objects rather than the type of
                ' this object.
                Return GetType(FundRaisingEventProductMaps)
            End Get
        End Property

        Public Overridable Property FundRaisingEventDetailId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.FundRaisingEventDetailId
            Get
                ' CLng turns Nothing into 0 but throws InvalidCastException on DBNull. The result
                ' therefore depends on what Getter returns for an unset field.
                Return CLng(Getter("FundRaisingEventDetailId"))
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventDetailId", Value)
            End Set
        End Property

        Public Overridable Property ProductId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.ProductId
            Get
                Return CLng(Getter("ProductId"))
            End Get
            Set(ByVal Value As Long)
                Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property MapDescription() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapDescription
            Get
                Return CStr(Getter("MapDescription"))
            End Get
            Set(ByVal Value As String)
                Setter("MapDescription", Value)
            End Set
        End Property

        ''' <summary>
        ''' The audit fields have no setter, so callers can only read them. Their values come only
        ''' from whatever the base stores for these names.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.AddedBy
            Get
                Return CStr(Getter("AddedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.AddedOn
            Get
                Return CDate(Getter("AddedOn"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.ChangedBy
            Get
                Return CStr(Getter("ChangedBy"))
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.ChangedOn
            Get
                Return CDate(Getter("ChangedOn"))
            End Get
        End Property

        ''' <summary>
        ''' ConcurrencyId is read-only here. Any change to it happens below the property layer.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.ConcurrencyId
            Get
                Return CLng(Getter("ConcurrencyId"))
            End Get
        End Property

        Public Overridable ReadOnly Property AuctionItems() As CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.AuctionItems
            Get
                ' CType throws InvalidCastException if Getter returns an object that does not
                ' implement IFundRaisingAuctionItems. A Nothing result passes through as Nothing.
                Return CType(Getter("AuctionItems"), CALNENIX.API.FundRaisingInfo.IFundRaisingAuctionItems)
            End Get
        End Property

        Public Overridable ReadOnly Property MappedProduct() As CALNENIX.API.ProductInfo.IProduct Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MappedProduct
            Get
                Return CType(Getter("MappedProduct"), CALNENIX.API.ProductInfo.IProduct)
            End Get
        End Property

        Public Overridable Property MapCategoryCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapCategoryCode
            Get
                Return CType(Getter("MapCategoryCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("MapCategoryCode", Value)
            End Set
        End Property

        Public Property MapCategoryCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapCategoryCodeString
            Get
                ' Reads the same field as MapCategoryCode but passes True to Getter and converts
                ' the result to String instead of casting to ICode.
                Return CStr(Getter("MapCategoryCode", True))
            End Get
            Set(ByVal Value As String)
                ' Reaches the list through the current MapCategoryCode, so that property must
                ' already be non-Nothing. The text is looked up in that list, turned into a code
                ' object, and stored through the MapCategoryCode setter.
                MapCategoryCode = MapCategoryCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property MapTypeCode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapTypeCode
            Get
                Return CType(Getter("MapTypeCode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("MapTypeCode", Value)
            End Set
        End Property

        Public Property MapTypeCodeString() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapTypeCodeString
            Get
                Return CStr(Getter("MapTypeCode", True))
            End Get
            Set(ByVal Value As String)
                ' Same lookup as MapCategoryCodeString: it needs a current MapTypeCode to reach
                ' the list and stores the result through the MapTypeCode setter.
                MapTypeCode = MapTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable ReadOnly Property EventDetailInfo() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.EventDetailInfo
            Get
                Return CType(Getter("EventDetailInfo"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventDetail)
            End Get
        End Property

        Public Overridable ReadOnly Property MapCategoryCodeList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapCategoryCodeList
            Get
                ' Returns the Friend field directly and does not go through Getter.
                Return _MapCategoryCodeList
            End Get
        End Property

        Public Overridable ReadOnly Property BudgetDetails() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.BudgetDetails
            Get
                Return CType(Getter("BudgetDetails"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventBudgetDetails)
            End Get
        End Property

        Public Overridable ReadOnly Property MapTypeCodeList() As CALNENIX.API.Core.ICodeList Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapTypeCodeList
            Get
                Return _MapTypeCodeList
            End Get
        End Property

        ''' <summary>
        ''' Starts as String.Empty, so EventName returns "" rather than Nothing until assigned. It
        ''' is not read through Getter and is not listed in PropertyDescriptors.
        ''' </summary>
        Friend _EventName As String = String.Empty
        Public Overridable ReadOnly Property EventName() As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.EventName
            Get
                Return _EventName
            End Get
        End Property

        Public Overridable Property FundRaisingEventProductMapId() As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.FundRaisingEventProductMapId
            Get
                Return CLng(Getter("FundRaisingEventProductMapId"))
            End Get
            Set(ByVal Value As Long)
                Setter("FundRaisingEventProductMapId", Value)
            End Set
        End Property

        Public Overridable ReadOnly Property EventProducts() As CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.EventProducts
            Get
                Return CType(Getter("EventProducts"), CALNENIX.API.FundRaisingInfo.IFundRaisingEventProducts)
            End Get
        End Property

        Public Overridable Property WebDefaultDonationFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.WebDefaultDonationFlag
            Get
                ' CBool yields False for Nothing, but a DBNull from Getter makes the conversion
                ' throw.
                Return CBool(Getter("WebDefaultDonationFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WebDefaultDonationFlag", Value)
            End Set
        End Property

        Public Overridable Property WebEnabledFlag() As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.WebEnabledFlag
            Get
                Return CBool(Getter("WebEnabledFlag"))
            End Get
            Set(ByVal Value As Boolean)
                Setter("WebEnabledFlag", Value)
            End Set
        End Property

        Public Overridable Property MapCategorySubcode() As CALNENIX.API.Core.ICode Implements CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap.MapCategorySubcode
            Get
                Return CType(Getter("MapCategorySubcode"), CALNENIX.API.Core.ICode)
            End Get
            Set(ByVal Value As CALNENIX.API.Core.ICode)
                Setter("MapCategorySubcode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other String companions, this one implements no interface member. It can only
        ''' be reached through the class type.
        ''' </summary>
        Public Property MapCategorySubcodeString() As String
            Get
                Return CStr(Getter("MapCategorySubcode", True))
            End Get
            Set(ByVal Value As String)
                ' Needs MapCategorySubcode to be non-Nothing, because its List supplies the lookup
                ' for Value.
                MapCategorySubcode = MapCategorySubcode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Shared Shadows hides the base member of the same name. A call made through the base type
        ''' gets the base version instead of this ordering.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As ComponentModel.PropertyDescriptorCollection
            ' The VB upper bound 13 gives 14 slots, one for each name below. The names must match
            ' property names exactly, and only the ICode forms of the code fields are listed, not
            ' their String companions.
            Dim sortOrder(13) As String
            Dim attributes(0) As Attribute
            sortOrder(0) = "FundRaisingEventDetailId"
            sortOrder(1) = "ProductId"
            sortOrder(2) = "MapDescription"
            sortOrder(3) = "AddedBy"
            sortOrder(4) = "AddedOn"
            sortOrder(5) = "ChangedBy"
            sortOrder(6) = "ChangedOn"
            sortOrder(7) = "ConcurrencyId"
            sortOrder(8) = "MapCategoryCode"
            sortOrder(9) = "MapTypeCode"
            sortOrder(10) = "FundRaisingEventProductMapId"
            sortOrder(11) = "WebDefaultDonationFlag"
            sortOrder(12) = "WebEnabledFlag"
            sortOrder(13) = "MapCategorySubcode"
            ' Only properties marked Bindable(True) are returned by the lookup below.
            attributes(0) = New System.ComponentModel.BindableAttribute(True)
            ' Resolves the concrete API type registered for IFundRaisingEventProductMap and reads
            ' its bindable properties. The result therefore reflects that type, which may not be
            ' this class.
            Dim moreProperties As ComponentModel.PropertyDescriptorCollection = Global.App.TypeCache.GetProperties(Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingEventProductMap)), attributes)
            ' PropertyDescriptorCollection.Sort returns a new collection. It puts the named
            ' properties first in array order and sorts the remainder with the default, usually
            ' alphabetical, order.
            Return moreProperties.Sort(sortOrder)
        End Function

    End Class
End Namespace
