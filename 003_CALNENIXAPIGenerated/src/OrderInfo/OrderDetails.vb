Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.Shared
Imports System.Xml.Serialization
Imports System.Runtime.Serialization
Imports System.ComponentModel
Imports CALNENIX.Enumerations

Namespace OrderInfo

    <Serializable()>
    <ListBindable(True)>
    <Bindable(True)>
    <Description("A collection of OrderDetail objects.")>
    Partial Public Class OrderDetails
        Inherits BusinessObjectCollection
        Implements IOrderDetails


#Region "Constructors"
        ''' <summary>
        ''' Default constructor.  Calls the InitializeClass to set default values and a few internal fields.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Constructor that passes we need the orgName and unit Name.
        ''' </summary>
        ''' <param name="OrgId">Empower Org ID for the Org we want to load.</param>
        ''' <param name="OrgUnitId">Empower MasterID of the OrgUnit we want to load.</param>
        
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub
        ''' <summary>
        ''' Constructor that sets several default values.  Primarily used when not loading data from the database.
        ''' </summary>
        ''' <param name="Name">The name of this collection.</param>
        ''' <param name="ParentObject">The ParentObject of this collection.  This object helps initialize some unknown values (OrgId, OrgUnitId, MasterSiteId, MasterSiteName,
        ''' SiteId, SiteName, SiteType, SMRL, ProductCode, ProductDescription, ProductType).</param>

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        ''' <summary>
        ''' Constructor used during Remoting/Serialization or during application Cloning.
        ''' </summary>
        ''' <param name="info"></param>
        ''' <param name="context"></param>

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub
#End Region  ' Constructors

#Region "Protected Overrides Methods"

        Protected Overrides Sub InitializeClass()
            ' A name supplied by the caller is kept, and only an empty name gets the default.
            If Name.Length = 0 Then
                Name = "OrderDetails"
            End If
            CALNENIXNamespace = NamespaceEnum.OrderInfo
            _ListInterface = GetType(IOrderDetails)
            ' The concrete list and item types are looked up from the interfaces, so they follow
            ' whatever types the application maps to them.
            _ListType = App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(IOrderDetail)
            _ItemType = App.GetAPITypeForInterface(_ItemInterface)
        End Sub

#End Region ' Protected Overrides Methods

#Region "IList"
        ''' <summary>
        ''' Property for getting the object at the collections nIndex.
        ''' </summary>
        ''' <param name="nIndex">Integer - nIndex of the object.</param>
        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As IOrderDetail Implements IOrderDetails.Item
            Get
                ' An index outside 0 to Count - 1 returns Nothing instead of throwing, so callers
                ' must check the result before using it.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), IOrderDetail)
                Else
                    Return Nothing
                End If
            End Get
        End Property
#End Region ' IList

#Region "IOrderDetails"

        Public Overridable Overloads Sub Fill(ByVal OrderNumber As String, ByVal OrderLineNumber As Integer) Implements CALNENIX.API.OrderInfo.IOrderDetails.Fill
            ' Clearing the filter first stops criteria from an earlier fill from narrowing this
            ' load.
            Filter.Reset()
            Filter.Add("OrderNumber", OrderNumber)
            ' The filter takes string values, so a line number of 3 is passed as "3".
            Filter.Add("OrderLineNumber", CStr(OrderLineNumber))
            Fill()
        End Sub
        ''' <summary>
        ''' Adds the object to the collection.
        ''' </summary>
        ''' <param name="Item">The object to be added to the collection.</param>
        Public Function Add(ByVal Item As IOrderDetail) As Integer Implements IOrderDetails.Add
            MyBase.Add(Item)
            ' Count - 1 is the new item's index when the base Add appends at the end; with two
            ' items already present, the result is 2.
            Return Count - 1
        End Function
        ''' <summary>
        ''' Creates a new instance of the object and adds it to the collection.
        ''' </summary>
        Public Function AddNew() As IOrderDetail Implements IOrderDetails.AddNew
            Return DirectCast(MyBase.AddNew(), IOrderDetail)
        End Function

        ''' <summary>
        ''' Creates a new instance of the object and does NOT adds it to the colleciton.
        ''' </summary>
        Public Function CreateNew() As IOrderDetail Implements IOrderDetails.CreateNew
            Dim CreatedObject As IBusinessObject = BaseCreateNew()
            ' The object is flagged as new even though it is not in the collection, so it is
            ' treated as an unsaved record once it is added.
            CreatedObject.IsNewObjectFlag = True
            Return DirectCast(CreatedObject, IOrderDetail)
        End Function

        Public Sub Remove(ByVal item As IOrderDetail) Implements IOrderDetails.Remove
            MyBase.Remove(item)
        End Sub

        Public Overridable Function CopyCCorDDInfoOnOrderLines(ByVal SourceOrderLineNumber As Integer) As Boolean Implements IOrderDetails.CopyCCorDDInfoOnOrderLines
            ' This layer always throws, so a caller only gets a result from a higher-layer
            ' override of this method.
            Throw New System.NotImplementedException(" CopyCCorDDInfoOnOrderLines is not implemeted in the generated layer.  Please use the base layer method.")
        End Function
#End Region ' IOrderDetails

    End Class
End Namespace
