Imports CALNENIX.Enumerations

Namespace SubscriptionInfo
''' <summary>
''' A collection of Subscription Audit New Renewal objects
''' </summary>
<Serializable()> _
<System.ComponentModel.Description("A collection of Subscription Audit New Renewal objects")> _
<System.ComponentModel.ListBindable(True)> _
<System.ComponentModel.Bindable(True)> _
Partial Public Class SubscriptionAuditNewRenewals

	Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals



#Region " INITIALIZATION "
	''' <summary>
    ''' Initializes a new instance of the <see cref="SubscriptionAuditNewRenewals"/> class.
	''' </summary>
	''' <remarks></remarks>
	Public Sub New()

		MyBase.New
	End Sub
	
	''' <summary>
    ''' Initializes a new instance of the <see cref="SubscriptionAuditNewRenewals"/> class.
	''' </summary>
	''' <param name="OrgId">Organization ID</param>
	''' <param name="OrgUnitId">Organization Unit ID</param>
	''' <remarks></remarks>
	Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)

		MyBase.New(OrgId, OrgUnitId)

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="SubscriptionAuditNewRenewals"/> class.
    ''' </summary>
	''' <param name="Name">Class name</param>
	''' <param name="ParentObject">Parent dbObject</param>
	''' <remarks></remarks>
	Public Sub New(ByVal Name As String, ByVal ParentObject As CALNENIX.API.Core.IBusinessObject)

		MyBase.New(Name, ParentObject)

    End Sub
    ''' <summary>
    ''' Initializes a new instance of the <see cref="SubscriptionAuditNewRenewals"/> class.
    ''' </summary>
    ''' <param name="info">The info.</param>
    ''' <param name="context">The context.</param>
    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.New(info, context)
    End Sub
#End Region

#Region " Class Implementation "

	''' <summary>
	''' Initializes the class.
	''' </summary>
	''' <remarks></remarks>
	Protected overrides Sub InitializeClass()

	' A name passed to the constructor is kept. Only an empty name falls back to the class name.
	If me.Name.Length = 0 then Me.Name = "SubscriptionAuditNewRenewals"

	  CALNENIXNamespace = CALNENIX.Enumerations.NamespaceEnum.SubscriptionInfo

	  _ListInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals)

	  ' The concrete list and item types are looked up from their interfaces at run time, so
	  ' whatever type Global.App maps to each interface is the one used.
	  _ListType = Global.App.GetAPITypeForInterface(_ListInterface)

	  _ItemInterface = GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal)

	  _ItemType = Global.App.GetAPITypeForInterface(_ItemInterface)

	End Sub

	''' <summary>
	''' Gets SubscriptionAuditNewRenewal object for the specified index.
	''' </summary>
	''' <value></value>
	''' <returns></returns>
	''' <remarks></remarks>
	Default Public ReadOnly Property Item(ByVal nIndex As Integer) As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal _
      implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals.Item
        Get
            ' An index below 0, or at or past Count, returns Nothing rather than raising an
            ' exception, so callers must test the result. Both comparisons always run because And
            ' does not short-circuit.
            If nIndex >= 0 And nIndex < Me.Items.Count Then
                Return DirectCast(MyBase.Item(nIndex), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal)
            Else
                Return Nothing
            End If

        End Get
    End Property

    ''' <summary>
    ''' Adds a new Subscription Audit New Renewal object to the collection.
    ''' </summary>
    ''' <param name="Item">A Subscription Audit New Renewal object</param>
    ''' <returns>Subscription Audit New Renewals count</returns>
    ''' <remarks></remarks>
    Public Overloads Function Add(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal) As Integer _
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals.Add

        MyBase.Add(Item)

        ' Returns Count - 1, which is the last position, not the count. When 3 items become 4, the
        ' result is 3.
        Return Me.Count -1

    End Function

    ''' <summary>
    ''' Adds new subscription audit new renewal to Subscription Audit New Renewals collection.
    ''' </summary>
    ''' <returns>Newly created subscription audit new renewal object</returns>
    ''' <remarks></remarks>
    Public Shadows Function AddNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal _
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals.AddNew

        ' The cast raises an exception if the base returns an object that does not implement the
        ' item interface.
        Return DirectCast(MyBase.AddNew(), CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal)

    End Function

    ''' <summary>
    ''' Creates subscription audit new renewal, but does not add it to Subscription Audit New Renewals collection.
    ''' </summary>
    ''' <returns>New subscription audit new renewal</returns>
    ''' <remarks></remarks>
    Public Shadows Function CreateNew() As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal _
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals.CreateNew

        ' The object is built but not added to the collection. It only joins Items when it is
        ' passed to Add.
        Dim obj As CALNENIX.API.Core.IBusinessObject = MyBase.BaseCreateNew()

        obj.IsNewObjectFlag = True

        Return DirectCast(obj, CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal)

    End Function

    ''' <summary>
    ''' Removes the specified Subscription Audit New Renewal object from the collection.
    ''' </summary>
    ''' <param name="Item">A Subscription Audit New Renewal object</param>
    ''' <remarks></remarks>
    Public Overloads Sub Remove(ByVal Item As CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal) _
        Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals.Remove

        MyBase.Remove(Item)

    End Sub
#End Region

#Region "  Fill & Retrieve Methods  "


	''' <summary>
	''' Fills collection for a specified primary key
	''' </summary>
	''' <remarks></remarks>
    Public Overridable Overloads Sub Fill(ByVal SubAuditNewRenewalId As Long) Implements CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewals.Fill


		'standard keyfill

		Me.Filter.Reset()

        ' The Reset call above clears earlier criteria, so only this key applies. The key is sent
        ' as text, so 42 is filtered as "42". The filter name must match the key property named in
        ' the schema.
        Me.Filter.Add("SubAuditNewRenewalId", CStr(SubAuditNewRenewalId))

        Fill()


    End Sub

#End Region

#Region "Methods"

    ''' <summary>
    ''' Shadows method to get property descriptors.
    ''' </summary>
    ''' <returns>Property descriptors</returns>
    ''' <remarks></remarks>
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        Dim APIItemType As System.Type = Global.App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionAuditNewRenewal))
        Dim pdc As System.ComponentModel.PropertyDescriptorCollection
        ' FlattenHierarchy lets this find a public shared PropertyDescriptors that is declared on
        ' a base type of the item. If no such method exists, descriptors come from TypeDescriptor
        ' instead.
        Dim oPDCMethod As System.Reflection.MethodInfo = APIItemType.GetMethod("PropertyDescriptors", System.Reflection.BindingFlags.Public Or _
                                                                               System.Reflection.BindingFlags.Static Or _
                                                                               System.Reflection.BindingFlags.FlattenHierarchy)
        If oPDCMethod Is Nothing Then
            pdc = System.ComponentModel.TypeDescriptor.GetProperties(APIItemType)
        Else
            ' This is called as a shared method with no arguments.
            pdc = DirectCast(oPDCMethod.Invoke(Nothing, Nothing), System.ComponentModel.PropertyDescriptorCollection)
        End If

        Return pdc
    End Function


#End Region

End Class
End Namespace
