' Holds CreditCardMerchantOld records as a typed, bindable BusinessObjectCollection. Each typed
' member casts between ICreditCardMerchantOld and IBusinessObject and delegates to the base
' implementation. InitializeClass records the list and item interfaces and resolves their concrete
' types through App. InitializeSchema then uses the list interface's name to describe the
' CCP_MERCHANT_OLD table. The shared PropertyDescriptors defers to the item type's own descriptor
' method when it finds one.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports System.Runtime.Serialization
Imports System.Reflection
Imports CALNENIX.API.CreditCardInfo


Namespace CreditCardInfo
''' <summary>
''' A collection of Credit Card Merchant Old objects
''' </summary>
<Serializable(), ListBindable(True), Bindable(True), Description("A collection of Credit Card Merchant Old objects")> _
Partial Public Class CreditCardMerchantOlds
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds

#Region " Constructors "
    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
        MyBase.New(OrgId, OrgUnitId)
    End Sub


    Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)
        MyBase.New(Name, ParentObject)
    End Sub

    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        MyBase.New(info, context)
    End Sub
    ''' <summary>
    ''' A name that is already set is kept, and the default applies only when Name is empty. Each
    ''' interface is assigned before its concrete type is resolved from it.
    ''' </summary>
    Protected Overrides Sub InitializeClass()
        If Me.Name.Length = 0 Then Me.Name = "CreditCardMerchantOlds"
        Me.CALNENIXNamespace = Enumerations.NamespaceEnum.CreditCardInfo
        Me._ListInterface = GetType(CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds)
        Me._ListType = App.GetAPITypeForInterface(Me._ListInterface)
        Me._ItemInterface = GetType(CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld)
        Me._ItemType = App.GetAPITypeForInterface(Me._ItemInterface)
    End Sub
#End Region

#Region " Public Members "
    Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld _
        Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds.Item
        Get
            ' Out-of-range indexes return Nothing instead of throwing. With 3 items, index -1 or 3
            ' gives Nothing, and index 2 gives the last item.
            If nIndex >= 0 And nIndex < Me.Items.Count Then Return CType(MyBase.Item(nIndex), CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld)
            Return Nothing
        End Get
    End Property

    Public Overloads Function Add(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld) As Integer _
                        Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds.Add
        ' The cast selects the base IBusinessObject overload instead of re-entering this method.
        ' Count - 1 is reported as the new item's index, e.g. 3 after adding to a collection of 3.
        Add(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
        Return Me.Count - 1
    End Function

    Public Overloads Function AddNew() As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld _
                    Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds.AddNew
        Return CType(MyBase.AddNew(), CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld)
    End Function

    Public Function CreateNew() As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld _
                        Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds.CreateNew
        Dim o As CALNENIX.API.Core.IBusinessObject
        ' Unlike AddNew, this builds the object through BaseCreateNew and sets IsNewObjectFlag
        ' itself before handing it out.
        o = Me.BaseCreateNew
        o.IsNewObjectFlag = True
        Return CType(o, CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld)
    End Function
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.CreditCardInfo.ICreditCardMerchantOld) _
            Implements CALNENIX.API.CreditCardInfo.ICreditCardMerchantOlds.Remove
        ' The cast routes the call to the base Remove overload rather than back into this one.
        Remove(DirectCast(Item, CALNENIX.API.Core.IBusinessObject))
    End Sub

#End Region
    ''' <summary>
    ''' Reads _ListInterface, so InitializeClass must already have assigned it, or FullName fails on
    ''' Nothing.
    ''' </summary>
    Protected Overrides Sub InitializeSchema()
        Dim oSchema As CALNENIX.API.Core.ISchema
        oSchema = New CALNENIX.API.Core.Schema
        oSchema.Name = _ListInterface.FullName
        oSchema.ItemCaption = "Credit Card Merchant Old"
        oSchema.TableName = "CCP_MERCHANT_OLD"
        oSchema.DatabaseObjectType = CALNENIX.API.Core.DatabaseObjectTypeEnum.Table
        Me.Schemas.Add(oSchema)
    End Sub


    Public Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
        Dim itemType As Type = App.GetAPITypeForInterface(GetType(ICreditCardMerchantOld))
        ' FlattenHierarchy lets the lookup also match a public shared PropertyDescriptors that the
        ' item type inherits.
        Dim mInfo As MethodInfo = itemType.GetMethod("PropertyDescriptors", BindingFlags.Static Or BindingFlags.Public Or BindingFlags.FlattenHierarchy)

        ' With no such method, the properties come from TypeDescriptor with no Bindable filter and
        ' no custom order.
        If mInfo Is Nothing Then
            Return TypeDescriptor.GetProperties(itemType)
        Else
            ' Target and arguments are Nothing because the method is shared and takes no
            ' parameters.
            Return CType(mInfo.Invoke(Nothing, Nothing), PropertyDescriptorCollection)
        End If
    End Function
End Class
End Namespace
