' Holds a bindable, serializable list of Calmedor web product views, layered over the shared
' business-object collection. InitializeClass records the list and item interfaces and resolves
' their concrete types through the application, which the base collection can use when creating
' items. Callers load items with Fill by product id, then read, add, create or remove entries
' typed as the view interface.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.WebInfo
Imports CALNENIX.Enumerations

Namespace WebInfo

<Serializable()> _
<Description("A collection of Calmedor Web Product View objects")> _
<ListBindable(True)> _
<Bindable(True)> _
Partial Public Class CalmedorWebProductViewList
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList

#Region "Constructors"

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub

    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region "Class Initialization"
    ''' <summary>
    ''' A name passed to a constructor is kept, and the default name is set only when the name is
    ''' still empty.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then
            Me.Name = "CalmedorWebProductViewList"
        End If
        CalnenixNamespace = NamespaceEnum.WebInfo
        _ListInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductViewList)
        ' The concrete list and item types come from Global.App mapping each interface to its API
        ' type, not from fixed classes.
        _ListType = Global.App.GetAPITypeForInterface(_ListInterface)
        _ItemInterface = GetType(CALNENIX.API.WebInfo.ICalmedorWebProductView)
        _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

    End Sub
#End Region

#Region "Collection Methods"

    Default Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.WebInfo.ICalmedorWebProductView
        Get
            ' An out-of-range index returns Nothing instead of throwing: with 3 items, index 3 or
            ' -1 gives Nothing.
            If (nIndex >= 0) And (nIndex < Me.Items.Count) Then
                Return CType(MyBase.Item(nIndex), CALNENIX.API.WebInfo.ICalmedorWebProductView)
            Else
                Return Nothing
            End If
        End Get

    End Property

    ''' <summary>
    ''' The filter is reset and given one ProductId criterion before the base Fill runs. The id is
    ''' passed as text, so 42 becomes "42".
    ''' </summary>
    Public Overridable Shadows Sub Fill(ByVal ProductId As Long)
        Filter.Reset()
        Filter.Add("ProductId", CStr(ProductId))
        MyBase.Fill()
    End Sub

    Public Function Add(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebProductView) As Integer Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList.Add

        ' The returned index is Count - 1 after the base Add. For example, a list of 2 becomes 3,
        ' so the result is 2.
        MyBase.Add(Item)
        Return Me.Count - 1

    End Function

    Shadows Function AddNew() As CALNENIX.API.WebInfo.ICalmedorWebProductView Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList.AddNew

        Return CType(MyBase.AddNew(), CALNENIX.API.WebInfo.ICalmedorWebProductView)

    End Function

    Public Function CreateNew() As CALNENIX.API.WebInfo.ICalmedorWebProductView Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList.CreateNew

        ' The object is flagged as new and returned as the view interface. Unlike AddNew, nothing
        ' here adds it to this list.
        Dim myObj As IBusinessObject = MyBase.BaseCreateNew()
        myObj.IsNewObjectFlag = True
        Return CType(myObj, CALNENIX.API.WebInfo.ICalmedorWebProductView)

    End Function

    Public Sub Remove(ByVal Item As CALNENIX.API.WebInfo.ICalmedorWebProductView) Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList.Remove

        MyBase.Remove(Item)

    End Sub

    ''' <summary>
    ''' This Overridable method always throws, so a caller gets a list only from an override.
    ''' </summary>
    Public Overridable Function GetPromotionalProducts() As ICalmedorWebProductViewList Implements ICalmedorWebProductViewList.GetPromotionalProducts
        Throw New NotImplementedException(" GetPromotionalProducts is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetFeaturedProducts() As ICalmedorWebProductViewList Implements ICalmedorWebProductViewList.GetFeaturedProducts
        Throw New NotImplementedException(" GetFeaturedProducts is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    Public Overridable Function GetFeaturedAndPromotionalProducts() As ICalmedorWebProductViewList Implements CALNENIX.API.WebInfo.ICalmedorWebProductViewList.GetFeaturedAndPromotionalProducts
        Throw New NotImplementedException(" GetFeaturedAndPromotionalProducts is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

#End Region

End Class

End Namespace
