' Provides a typed collection of customer product relationship view items over the
' BusinessObjectCollection base. InitializeClass sets the default name and resolves the list and
' item types from their interfaces. The schema part of this partial class later reads those
' fields. The Fill overload loads rows by loading the shared Filter with the four key fields and
' then calling the base Fill. Item, Add, AddNew, CreateNew and Remove wrap the base members with
' interface-typed casts. PropertyDescriptors hands off to the item type's own static method when
' one exists.
Imports CALNENIX.API.Core
Imports System.Reflection
Imports System.Runtime.Serialization
Imports CALNENIX.API
Imports CALNENIX.API.Core.BusinessObject
Imports System.ComponentModel


Namespace CustomerInfo


    ''' <summary>A collection of Customer Product Relationships View objects</summary>
    <Serializable()> _
    <System.ComponentModel.ListBindable(True)> _
    <System.ComponentModel.Bindable(True)> _
    <System.ComponentModel.Description("A collection of Customer Product Relationships View objects")> _
    Partial Public Class CustomerProductRelationshipsViewList
        Inherits CALNENIX.API.Core.BusinessObjectCollection
        Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList

        Public Sub New()
            MyBase.New()
        End Sub


        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub




        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Protected Overrides Sub InitializeClass()
            ' A name supplied through the Name/ParentObject constructor is kept; only an empty
            ' name is replaced by the class name.
            If Name.Length = 0 Then
                Name = "CustomerProductRelationshipsViewList"
            End If

            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList)
            ' Each concrete type is resolved from its interface through App, so a type App maps to
            ' these interfaces is used in place of this class.
            _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView)
            _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

        End Sub

#Region "Method/Property Definitions"


        Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList.Item
            Get
                ' An out-of-range index returns Nothing instead of throwing; with 3 items, indexes
                ' -1 and 3 both yield Nothing.
                If nIndex >= 0 And _
                nIndex < Items.Count Then
                    Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView)
                Else

                    Return Nothing
                End If
            End Get
        End Property


        Public Overridable Overloads Sub Fill(ByVal MasterCustomerId As String, ByVal SubCustomerId As Integer, ByVal ProductId As Long, ByVal CusrelationCode As String) Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList.Fill

            ' Resetting first keeps criteria from an earlier Fill from narrowing this query. The
            ' four fields added next are the view's key positions 1 to 4.
            Filter.Reset()
            Filter.Add("ProductId", ProductId)
            Filter.Add("MasterCustomerId", MasterCustomerId)
            Filter.Add("SubCustomerId", SubCustomerId)
            Filter.Add("CusrelationCode", CusrelationCode)

            ' The parameterless base Fill runs with the filter just built.
            Fill()

        End Sub


        Public Function Add(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView) As Integer Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList.Add

            MyBase.Add((Item))
            ' Returns Count - 1, the last index after the add; adding to a list of 2 items returns
            ' 2.
            Return Count - 1
        End Function


        Public Function AddNew() As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList.AddNew
            Return DirectCast(MyBase.AddNew, CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView)

        End Function


        Public Function CreateNew() As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList.CreateNew

            ' CreateNew marks the object as new through IsNewObjectFlag, which AddNew does not set
            ' here.
            Dim oBo As IBusinessObject = MyBase.BaseCreateNew()
            oBo.IsNewObjectFlag = True
            Return DirectCast(oBo, CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView)
        End Function


        Public Sub Remove(ByVal Item As CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView) Implements CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsViewList.Remove

            MyBase.Remove(Item)
        End Sub

#End Region


        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim oMethod As MethodInfo
            Dim oType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerProductRelationshipsView))
            ' FlattenHierarchy lets a public static PropertyDescriptors inherited by the item type
            ' be found too.
            oMethod = oType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)
            If oMethod Is Nothing Then
                ' When no such method exists, the fallback is the standard TypeDescriptor property
                ' set for the item type.
                Return TypeDescriptor.GetProperties(oType)
            End If
            ' Invoke is called with Nothing as target and arguments because the method is static
            ' and takes no parameters.
            Return DirectCast(oMethod.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End Function


    End Class


End Namespace
