' Represents one stored duplicate-customer group as a business object, and the collection class
' named by ContainerType holds it. Each data property reads and writes through the base Getter and
' Setter, keyed by the same property names that the collection's schema maps to table columns.
' MatchFunctionString gives a text view of the MatchFunction code. PropertyDescriptors supplies
' the bindable properties in a fixed display order. The merge and retain operations here only
' throw, so their behaviour has to come from an overriding class.
Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.ComponentModel
Imports System.Runtime.Serialization
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Shared
Imports CALNENIX.Enumerations

Namespace CustomerInfo

    ' ** Item Class **
    <Serializable()>
    <Description("Customer Duplicate Customer Group")>
    Public Class CustomerDuplicateCustomerGroup
    	Inherits CALNENIX.API.Core.BusinessObject
    	Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup

        ' ** Generated Business Code **	
     
        Public Sub New()
            ' Create with no dependencies
            MyBase.new()
             
        End Sub
             
        ''' <summary>
        ''' Passing a typed Nothing makes the call bind to the base constructor that takes a
        ''' DataRow, so the item gets its container without being filled from any row.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            ' Create with container, but no data.
            Mybase.new(Container, CType(Nothing, DataRow))
        End Sub
             
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            ' Create with container and initialize from Datarow
            Mybase.New(Container, Row)
        End Sub
                
        ' Create with a schema
        Public Sub New(ByVal Schema As ISchema)
            
            MyBase.New(Schema)
             
        End Sub
        
        ''' <summary>
        ''' The serializer uses this constructor to rebuild the object, and it hands all of the
        ''' state to the base class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.new(info,context)
        End Sub
        
        ''' <summary>
        ''' Tells the base class which collection type owns items of this class, so it must stay in
        ''' step with the collection class's name.
        ''' </summary>
        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                Return GetType(CustomerDuplicateCustomerGroups)
            End Get
        End Property 
    	
    	
    	    Public Overridable Property DuplicateCustomerGroupId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.DuplicateCustomerGroupId
				Get
					return Getter("DuplicateCustomerGroupId")
				End Get
				Set(value As Long)
					Setter("DuplicateCustomerGroupId", value)
				End Set
		    End Property

            Public Overridable Property MatchFunction() As ICode Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.MatchFunction
				Get
					return Getter("MatchFunction")
				End Get
				Set(value As ICode)
                    Setter("MatchFunction", value)
				End Set
		    End Property
			
			''' <summary>
			''' This is a text view of MatchFunction. The getter passes True as a second argument to
			''' Getter, and the setter resolves the text through the list of the current
			''' MatchFunction code before assigning it through MatchFunction. The setter therefore
			''' relies on MatchFunction already holding a code object.
			''' </summary>
			Public Property MatchFunctionString As String
			    Get
                    Return Getter("MatchFunction", True)
			    End Get
			    Set(value As String)
                   MatchFunction = MatchFunction.List(value).ToCodeObject()  
			    End Set
			End Property

	
		    Public Overridable Property CustomerCount() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.CustomerCount
				Get
					return Getter("CustomerCount")
				End Get
				Set(value As Integer)
					Setter("CustomerCount", value)
				End Set
		    End Property

	
		    Public Overridable Property RetainedMasterCustomer() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.RetainedMasterCustomer
				Get
					return Getter("RetainedMasterCustomer")
				End Get
				Set(value As String)
					Setter("RetainedMasterCustomer", value)
				End Set
		    End Property

	
		    Public Overridable Property RetainedSubCustomer() As Integer Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.RetainedSubCustomer
				Get
					return Getter("RetainedSubCustomer")
				End Get
				Set(value As Integer)
					Setter("RetainedSubCustomer", value)
				End Set
		    End Property

	
		    Public Overridable Property MergeCompletedFlag() As Boolean Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.MergeCompletedFlag
				Get
					return Getter("MergeCompletedFlag")
				End Get
				Set(value As Boolean)
					Setter("MergeCompletedFlag", value)
				End Set
		    End Property

	
		    Public Overridable Property MergeDate() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.MergeDate
				Get
					return Getter("MergeDate")
				End Get
				Set(value As Date)
					Setter("MergeDate", value)
				End Set
		    End Property

	
		    ''' <summary>
		    ''' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter in this
		    ''' class, so callers can only read the values the base Getter returns.
		    ''' </summary>
		    Public Overridable ReadOnly Property AddedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.AddedBy
				Get
					return Getter("AddedBy")
				End Get
		    End Property

	
		    Public Overridable ReadOnly Property AddedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.AddedOn
				Get
					return Getter("AddedOn")
				End Get
		    End Property

	
		    Public Overridable ReadOnly Property ChangedBy() As String Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.ChangedBy
				Get
					return Getter("ChangedBy")
				End Get
		    End Property

	
		    Public Overridable ReadOnly Property ChangedOn() As Date Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.ChangedOn
				Get
					return Getter("ChangedOn")
				End Get
		    End Property

	
		    Public Overridable ReadOnly Property ConcurrencyId() As Long Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.ConcurrencyId
				Get
					return Getter("ConcurrencyId")
				End Get
		    End Property

	
				''' <summary>
				''' Returns the child detail collection that the collection schema declares as owned
				''' and linked through DuplicateCustomerGroupId. The value is cast from the untyped
				''' Getter result.
				''' </summary>
				Public Overridable ReadOnly Property Details() As CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails Implements CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup.Details
                    Get
					    Return DirectCast(Getter("Details"), CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroupDetails)
                    End Get
		        End Property
		    
		    
				''' <summary>
				''' RetainRecord, ResetRetainedRecord, MarkAsMerged, MarkRecordAsNotDuplicate and
				''' IsCustActive always throw NotImplementedException here. They are Overridable, so
				''' any working behaviour must come from a class that overrides them.
				''' </summary>
				Public Overridable Function RetainRecord(MasterCustomerId As String, SubCustomerId As Integer) As Boolean
					Throw New NotImplementedException(" RetainRecord is not implemeted in the generated layer.  Please use the base layer method.")
				End Function

        Public Overridable Function ResetRetainedRecord() As Boolean
            Throw New NotImplementedException(" ResetRetainedRecord is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function MarkAsMerged() As Boolean
            Throw New NotImplementedException(" MarkAsMerged is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function MarkRecordAsNotDuplicate(MasterCustomerId As String, SubCustomerId As Integer) As Boolean
            Throw New NotImplementedException(" MarkRecordAsNotDuplicate is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

        Public Overridable Function IsCustActive(MasterCustomerId As String, SubCustomerId As Integer) As Boolean
            Throw New NotImplementedException(" IsCustActive is not implemeted in the generated layer.  Please use the base layer method.")
        End Function

		
		''' <summary>
		''' Builds the bindable property list for the API type resolved from the item interface,
		''' then sorts it so the twelve named properties come first in the order given. Any other
		''' property that passes the filter follows after them.
		''' </summary>
		Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection

			Dim sortColumns As String() = New String(11) {}
			' This single-entry array holds BindableAttribute(True) and is passed to the type
			' cache as the attribute filter.
			Dim attributeList As Attribute() = New Attribute(0) {}

			sortColumns(0) = "DuplicateCustomerGroupId"
			sortColumns(1) = "MatchFunction"
			sortColumns(2) = "CustomerCount"
			sortColumns(3) = "RetainedMasterCustomer"
			sortColumns(4) = "RetainedSubCustomer"
			sortColumns(5) = "MergeCompletedFlag"
			sortColumns(6) = "MergeDate"
			sortColumns(7) = "AddedBy"
			sortColumns(8) = "AddedOn"
			sortColumns(9) = "ChangedBy"
			sortColumns(10) = "ChangedOn"
			sortColumns(11) = "ConcurrencyId"
			attributeList(0) = New BindableAttribute(True)

			Dim props As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CustomerInfo.ICustomerDuplicateCustomerGroup)), attributeList)
			Return props.Sort(sortColumns)

		End Function

    End Class

End Namespace
