' Declares a bindable collection of IOrderPerAddressID items tied to an original and a new primary
' address with their type codes. FillOrdersCollection takes both address pairs, SelectAll and
' UnSelectAll act on the items, and ProcessPrimaryAddressUpdate and
' PropogateAddressToCustomerTables each report their outcome as a Boolean.
Imports System.ComponentModel

Namespace API.Core
<TypeDescriptor("OrderPerAddressID", "OrderInfo", ImplementingCollection:="OrdersPerAddressID")>
<Bindable(True), ListBindable(True)>
Public Interface IOrdersPerAddressID
    Inherits IDisposable, Collections.ICollection

    Default ReadOnly Property Item(ByVal Index As Integer) As IOrderPerAddressID

    ReadOnly Property BusinessContext() As BusinessContext

    Property OriginalPrimaryAddressID As String
    Property OriginalAddressTypeCode As String
    Property NewPrimaryAddressID As String
    Property NewPrimaryAddressTypeCode As String

    Sub Add(ByVal oOrderPerAddressID As IOrderPerAddressID)

    Sub Reset()

    ''' <summary>
    ''' Address ids arrive here as Long, whereas the OriginalPrimaryAddressID and
    ''' NewPrimaryAddressID properties hold them as String.
    ''' </summary>
    Sub FillOrdersCollection(ByVal CusAddressID As Long, ByVal AddressTypeCode As String,
                             ByVal newCusAddressID As Long, ByVal newAddressTypeCode As String)

    Sub UnSelectAll()

    Sub SelectAll()

    Function ProcessPrimaryAddressUpdate() As Boolean

    Function PropogateAddressToCustomerTables() As Boolean

End Interface
End Namespace
