Imports System.Runtime.Serialization
Imports CALNENIX.Enumerations
Imports CALNENIX.Common
Imports CALNENIX.API.Interfaces
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Imports CALNENIX.API.Core.Utilities.Updates
Imports CALNENIX.API.ProductInfo

Namespace ProductInfo
''' <summary>
''' Product components, kept in PrioritySeq order. Removing an advertising master component asks for
''' confirmation first.
''' </summary>
<Serializable()>
Public Class ProductComponents
    Inherits CALNENIX.API.Generated.ProductInfo.ProductComponents

#Region "Constructors"
    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor is used when unserializing this object.
    ''' </remarks>
    Public Sub New(ByVal info As Runtime.Serialization.SerializationInfo,
                   ByVal context As Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        'Just call the generated default constructor.
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <param name="OrgId"></param>
    ''' <param name="OrgUnitId"></param>
    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        'Just call the generated constructor.
        MyBase.new(OrgId, OrgUnitId)
    End Sub

    ''' <summary>
    ''' Constructs an instance of this class in the format required by the generated code.
    ''' </summary>
    ''' <remarks>
    ''' This constructor must be public. It is used when creating a child collection.
    ''' </remarks>
    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub
#End Region

    ''' <summary>
    ''' After every fill, including an appended one, the whole list is re-sorted by PrioritySeq
    ''' ascending. Existing sort properties are cleared first, so priority is the only ordering
    ''' left.
    ''' </summary>
    Public Overrides Sub Fill(ByVal IgnoreContext As Boolean, ByVal ForceFromDatabase As Boolean, Optional ByVal Append As Boolean = False)

        Dim pSort(0) As ISortPropertyInfo
        pSort(0) = New SortPropertyInfo("PrioritySeq", Enumerations.SortDirection.Ascending)
        MyBase.Fill(IgnoreContext, ForceFromDatabase, Append)

        Me.SortProperties.Clear()
        Me.Sort(pSort)

    End Sub

    ''' <summary>
    ''' Returns Nothing and adds nothing unless this collection belongs to a product. The new
    ''' component's related id is set to its own component id.
    ''' </summary>
    Public Overrides Function CreateComponent(ParentProduct As String, ProductCode As String) As IProductComponent
        If Not TypeOf Me.ParentObject Is IProduct Then Return Nothing
        Dim pComp As IProductComponent = AddNew()
        With pComp
            .ParentProduct = ParentProduct
            .ProductCode = ProductCode
            .RelatedProductComponentId = .ComponentProductId
        End With
        Return pComp

    End Function

    Protected Overrides Sub RemoveItem(index As Integer)
        Dim pComp As IProductComponent = Me(index)
        Dim pRemove As Boolean = True
        Dim pIssue As IIssue
        ' Only a component whose product is in the ADV subsystem and flagged as master needs
        ' confirmation. The subsystem is compared in upper case.
        If pComp.ComponentProduct IsNot Nothing AndAlso CALNENIX.Common.Utilities.StringsEqual(pComp.ComponentProduct.SubsystemString.ToUpper, "ADV") AndAlso
            pComp.ComponentProduct.MasterProductFlag Then
            DeletingADVMasterComponentIssue.Assert(True, Me(index))
            pIssue = ValidationIssues(DeletingADVMasterComponentIssue.GetKey(Me(index)))
            If pIssue IsNot Nothing AndAlso pIssue.Responses.SelectedResponse IsNot Nothing Then
                ' A Yes answer removes the master together with the components related to it. Any
                ' other answer keeps the master.
                If pIssue.Responses.SelectedResponse.Value = pIssue.Responses(StandardResponseEnum.Yes).Value Then
                    DeleteRelatedComponents(pComp.ComponentProductId)
                    ' Related removals may shift the master, so find its current position again.
                    index = IndexOf(pComp)
                Else
                    pRemove = False
                End If
                ' The answered issue is removed, so a later removal asks again.
                ValidationIssues.Remove(pIssue)
            End If
        End If
        If pRemove Then MyBase.RemoveItem(index)
    End Sub

    Private Sub DeleteRelatedComponents(ByVal RelatedID As Long)
        ' Walks backward so that each RemoveAt does not shift indexes still to be visited. The
        ' component whose own id equals RelatedID is skipped here.
        For i As Integer = Me.Count - 1 To 0 Step -1
            If Me(i).RelatedProductComponentId = RelatedID AndAlso Me(i).ComponentProductId <> RelatedID Then
                Me.RemoveAt(i)
            End If
        Next
    End Sub

End Class
End Namespace
