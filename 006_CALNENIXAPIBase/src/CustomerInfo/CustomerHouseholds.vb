' Household collection that refreshes linked household addresses after a successful save, and
' detaches a household from its customer when it is removed from the collection.
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo

Namespace CustomerInfo
    <Serializable()>
    Public Class CustomerHouseholds
        Inherits CALNENIX.API.Generated.CustomerInfo.CustomerHouseholds

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        Public Sub New(ByVal Name As String, ByVal ParentObject As IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub

        ''' <summary>
        ''' After a successful save, calls UpdateHouseholdAddress on each household flagged
        ''' AddressLinkingRequired. Unflagged households are left as they are.
        ''' </summary>
        Private Sub Customers_AfterSave(ByVal SaveSuccessful As Boolean) Handles MyBase.AfterSave
            If SaveSuccessful Then
                For Each objHousehold As ICustomerHousehold In Me
                    If objHousehold.AddressLinkingRequired Then
                        objHousehold.UpdateHouseholdAddress()
                    End If
                Next
            End If
        End Sub

        ''' <summary>
        ''' Before the base removal, a deletable household that still has a master customer id is
        ''' unlinked: its master id is nulled, its sub id set to 0, and its HouseholdConstituent
        ''' child removed. Households that fail that test are removed without these steps. The bare
        ''' Throw rethrows with the original stack trace.
        ''' </summary>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Try
                Dim objHousehold As ICustomerHousehold = Item(index)
                If objHousehold.CanDelete AndAlso Not String.IsNullOrEmpty(objHousehold.MasterCustomerId) Then
                    objHousehold.SetNull("MasterCustomerId")
                    objHousehold.SubCustomerId = 0
                    objHousehold.Children.Remove("HouseholdConstituent")
                End If
                MyBase.RemoveItem(index)
            Catch ex As Exception
                Throw
            End Try
        End Sub
    End Class
End Namespace
