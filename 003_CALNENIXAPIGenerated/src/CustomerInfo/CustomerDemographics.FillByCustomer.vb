' Loads the demographics for one customer by resetting the filter, adding MasterCustomerId and
' SubCustomerId criteria, and running the base Fill.
Imports CALNENIX.API.Core
Imports CALNENIX.API.CustomerInfo
Imports CALNENIX.Enumerations
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace CustomerInfo
<Serializable()> _
Partial Public Class CustomerDemographics
    Inherits CALNENIX.API.Core.BusinessObjectCollection
    Implements CALNENIX.API.CustomerInfo.ICustomerDemographics

#Region "Properties"



#End Region

#Region "Methods"

    ''' <summary>
    ''' SubCustomerId arrives as a String here and goes into the filter unchanged.
    ''' </summary>
    Public Overridable Overloads Sub Fill(ByVal CustomerId As String, ByVal SubCustomerId As String)
        Me.Filter.Reset()
        Me.Filter.Add("MasterCustomerId", CustomerId)
        Me.Filter.Add("SubCustomerId", SubCustomerId)
        MyBase.Fill()
    End Sub

#End Region


End Class
End Namespace
