' A bindable, serializable collection of ICustomerOptIn items built on BusinessObjectCollection.
' InitializeClass records the list and item interfaces and resolves their runtime types through
' GetAPITypeForInterface; the schema and descriptor code relies on these. The typed Item, Add,
' AddNew, CreateNew and Remove members wrap the base collection and cast to ICustomerOptIn. Fill
' by id replaces the filter with a single CustomerOptInId criterion before calling the base Fill.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core



Namespace CustomerInfo

    <Serializable()>
    <System.ComponentModel.ListBindable(True)>
    <System.ComponentModel.Bindable(True)>
    <System.ComponentModel.Description("A collection of Customer Opt In objects")>
    Partial Public Class CustomerOptIns
        Inherits BusinessObjectCollection
        Implements API.CustomerInfo.ICustomerOptIns

        ''' <summary>
        ''' Friend, so code elsewhere in the assembly can set it directly as well as through
        ''' CustomerDeliveryMethodOptionList.
        ''' </summary>
        Friend _CustomerDeliveryMethodOptionList As DataSet
        ''' <summary>
        ''' Starts empty, so DefaultCommunicationMethod returns an empty string, not Nothing, until
        ''' something in the assembly assigns it. This class has no setter.
        ''' </summary>
        Friend _DefaultCommunicationMethod As String = String.Empty

#Region "Public Constructors"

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

#End Region


#Region "InitializeClass"
        Protected Overrides Sub InitializeClass()

            'Set the collection's name
            If Name.Length = 0 Then
                ' A name that is already set is kept. Only an empty name is replaced.
                Name = "CustomerOptIns"
            End If
            CALNENIXNamespace = Enumerations.NamespaceEnum.CustomerInfo
            _ListInterface = GetType(API.CustomerInfo.ICustomerOptIns)
            ' The concrete list and item types are looked up from their interfaces rather than
            ' named directly.
            _ListType = [Global].App.GetAPITypeForInterface(_ListInterface)
            _ItemInterface = GetType(API.CustomerInfo.ICustomerOptIn)
            _ItemType = [Global].App.GetAPITypeForInterface(_ItemInterface)

        End Sub
#End Region


        Public Shadows ReadOnly Property Item(ByVal nIndex As Integer) As API.CustomerInfo.ICustomerOptIn Implements API.CustomerInfo.ICustomerOptIns.Item
            Get
                ' With 3 items, indexes 0 to 2 return an item, while -1 or 3 return Nothing
                ' instead of throwing.
                If nIndex >= 0 And nIndex < Items.Count Then
                    Return MyBase.Item(nIndex)
                Else
                    Return Nothing
                End If
            End Get
        End Property


        Public Overridable Overloads Sub Fill(ByVal CustomerOptInId As Int64) Implements API.CustomerInfo.ICustomerOptIns.Fill
            ' Reset drops any earlier criteria, so only this id applies. The id is passed as text,
            ' for example 42 becomes "42".
            Filter.Reset()
            Filter.Add("CustomerOptInId", CStr(CustomerOptInId))
            Fill()
        End Sub

        Public Overloads Function Add(ByVal Item As API.CustomerInfo.ICustomerOptIn) As Int32 Implements API.CustomerInfo.ICustomerOptIns.Add
            MyBase.Add(Item)
            ' This returns the last position in the list. After adding to a three-item list, it
            ' returns 3.
            Return Count - 1
        End Function

        Public Shadows Function AddNew() As API.CustomerInfo.ICustomerOptIn Implements API.CustomerInfo.ICustomerOptIns.AddNew
            Return DirectCast(MyBase.AddNew(), CALNENIX.API.CustomerInfo.ICustomerOptIn)
        End Function

        Public Function CreateNew() As API.CustomerInfo.ICustomerOptIn Implements API.CustomerInfo.ICustomerOptIns.CreateNew
            Dim oNewItem As IBusinessObject = MyBase.BaseCreateNew()
            ' The item is flagged as new before it is returned. DirectCast throws if the created
            ' object does not implement ICustomerOptIn.
            oNewItem.IsNewObjectFlag = True
            Return DirectCast(oNewItem, CALNENIX.API.CustomerInfo.ICustomerOptIn)
        End Function

        Public Shadows Sub Remove(ByVal Item As API.CustomerInfo.ICustomerOptIn) Implements API.CustomerInfo.ICustomerOptIns.Remove
            MyBase.Remove(Item)
        End Sub

#Region "Property Definitions"


        Public Overridable Property CustomerDeliveryMethodOptionList() As DataSet Implements API.CustomerInfo.ICustomerOptIns.CustomerDeliveryMethodOptionList
            Get
                Return _CustomerDeliveryMethodOptionList
            End Get
            Set(ByVal Value As DataSet)
                _CustomerDeliveryMethodOptionList = Value
            End Set
        End Property

        Public Overridable ReadOnly Property DefaultCommunicationMethod() As String Implements API.CustomerInfo.ICustomerOptIns.DefaultCommunicationMethod
            Get
                Return _DefaultCommunicationMethod
            End Get
        End Property
#End Region
    End Class

End Namespace
