' Represents one customer's transcript-control record as typed properties, each reading or writing
' a value stored under a fixed name string through the inherited Getter and Setter. Those names
' must match the property names in the schema that TranscriptCustomerControls builds. The
' constructors pass their container, row, schema or serialization data to BusinessObject.
' ContainerType links each item back to that collection class. PropertyDescriptors returns a
' binding-ready descriptor list ordered by the same fourteen names.
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Core
Imports CALNENIX.API.TranscriptInfo
Imports System.Runtime.Serialization

Namespace TranscriptInfo

    ''' <summary>
    ''' Transcript Customer Control
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    <Serializable, Description("Transcript Customer Control")> _
    Public Class TranscriptCustomerControl
        Inherits BusinessObject
        Implements ITranscriptCustomerControl

        Public Sub New()
            ' does nothing
        End Sub

        ''' <summary>
        ''' Passes Nothing as the row, so the item is tied to its collection but starts without a
        ''' backing DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub

        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub

		Public Sub New(ByVal Schema As ISchema)
			MyBase.New(Schema)
		End Sub

		''' <summary>
		''' This is the constructor signature the runtime serializer calls when it rebuilds an
		''' instance, so it has to stay public and keep these parameter types.
		''' </summary>
		Public Sub New(info As SerializationInfo, context As StreamingContext)
			MyBase.New(info, context)
		End Sub

		''' <summary>
		''' Tells the base class which collection type holds these items, so the item and
		''' TranscriptCustomerControls stay paired.
		''' </summary>
		Public Overrides ReadOnly Property ContainerType As Type
			Get
				Return GetType(TranscriptCustomerControls)
			End Get
		End Property

		''' <summary>
		''' Each accessor passes a literal key to Getter/Setter, and that key has to match the
		''' schema property name exactly; a renamed property with an unchanged key still reads the
		''' old value.
		''' </summary>
		Public Overridable Property OrganizationId As System.String Implements ITranscriptCustomerControl.OrganizationId
			Get
				Return DirectCast(Getter("OrganizationId"), System.String)
			End Get
			Set(ByVal Value As System.String)
				Setter("OrganizationId", Value)
			End Set
		End Property

		Public Overridable Property OrganizationUnitId As System.String Implements ITranscriptCustomerControl.OrganizationUnitId
			Get
				Return DirectCast(Getter("OrganizationUnitId"), System.String)
			End Get
			Set(ByVal Value As System.String)
				Setter("OrganizationUnitId", Value)
			End Set
		End Property

		Public Overridable Property MasterCustomerId As System.String Implements ITranscriptCustomerControl.MasterCustomerId
			Get
				Return DirectCast(Getter("MasterCustomerId"), System.String)
			End Get
			Set(ByVal Value As System.String)
				Setter("MasterCustomerId", Value)
			End Set
		End Property

		''' <summary>
		''' DirectCast from Object to Int32 is an unbox, so the stored value must be a boxed Int32;
		''' a boxed Int16 or Long would throw InvalidCastException here.
		''' </summary>
		Public Overridable Property SubCustomerId As System.Int32 Implements ITranscriptCustomerControl.SubCustomerId
			Get
				Return DirectCast(Getter("SubCustomerId"), System.Int32)
			End Get
			Set(ByVal Value As System.Int32)
				Setter("SubCustomerId", Value)
			End Set
		End Property

		Public Overridable Property OfficialTranscriptsPurchased As System.Int32 Implements ITranscriptCustomerControl.OfficialTranscriptsPurchased
			Get
				Return DirectCast(Getter("OfficialTranscriptsPurchased"), System.Int32)
			End Get
			Set(ByVal Value As System.Int32)
				Setter("OfficialTranscriptsPurchased", Value)
			End Set
		End Property

		Public Overridable Property OfficialTranscriptsPrinted As System.Int32 Implements ITranscriptCustomerControl.OfficialTranscriptsPrinted
			Get
				Return DirectCast(Getter("OfficialTranscriptsPrinted"), System.Int32)
			End Get
			Set(ByVal Value As System.Int32)
				Setter("OfficialTranscriptsPrinted", Value)
			End Set
		End Property

		Public Overridable Property TotalTranscriptsPrinted As System.Int32 Implements ITranscriptCustomerControl.TotalTranscriptsPrinted
			Get
				Return DirectCast(Getter("TotalTranscriptsPrinted"), System.Int32)
			End Get
			Set(ByVal Value As System.Int32)
				Setter("TotalTranscriptsPrinted", Value)
			End Set
		End Property

		Public Overridable Property SubServiceUntilDate As System.DateTime Implements ITranscriptCustomerControl.SubServiceUntilDate
			Get
				Return DirectCast(Getter("SubServiceUntilDate"), System.DateTime)
			End Get
			Set(ByVal Value As System.DateTime)
				Setter("SubServiceUntilDate", Value)
			End Set
		End Property

		Public Overridable Property LastPrintDate As System.DateTime Implements ITranscriptCustomerControl.LastPrintDate
			Get
				Return DirectCast(Getter("LastPrintDate"), System.DateTime)
			End Get
			Set(ByVal Value As System.DateTime)
				Setter("LastPrintDate", Value)
			End Set
		End Property

		''' <summary>
		''' The audit fields (AddedBy through ConcurrencyId) have getters only, so they can be read
		''' but not assigned through this class.
		''' </summary>
		Public Overridable ReadOnly Property AddedBy As System.String Implements ITranscriptCustomerControl.AddedBy
			Get
				Return DirectCast(Getter("AddedBy"), System.String)
			End Get
		End Property

   		Public Overridable ReadOnly Property AddedOn As DateTime Implements ITranscriptCustomerControl.AddedOn
   			Get
   				Return DirectCast(Getter("AddedOn"), DateTime)
   			End Get
   		End Property

		Public Overridable ReadOnly Property ChangedBy As System.String Implements ITranscriptCustomerControl.ChangedBy
			Get
				Return DirectCast(Getter("ChangedBy"), System.String)
			End Get
		End Property

   		Public Overridable ReadOnly Property ChangedOn As DateTime Implements ITranscriptCustomerControl.ChangedOn
   			Get
   				Return DirectCast(Getter("ChangedOn"), DateTime)
   			End Get
   		End Property

		''' <summary>
		''' The value is unboxed as Int64, because the schema's range for this field (up to twelve
		''' digits) goes past Int32.
		''' </summary>
		Public Overridable ReadOnly Property ConcurrencyId As System.Int64 Implements ITranscriptCustomerControl.ConcurrencyId
			Get
				Return DirectCast(Getter("ConcurrencyId"), System.Int64)
			End Get
		End Property

   		''' <summary>
   		''' Being Shared, this is found by reflection in
   		''' TranscriptCustomerControls.PropertyDescriptors and called there with no instance.
   		''' </summary>
   		Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
   			' VB array bounds are inclusive, so (13) gives 14 slots, indices 0 through 13, one per
   			' property below.
   			Dim propertyNames(13) As String
   			Dim filter(0) As Attribute

   			propertyNames(0) = "OrganizationId"
   			propertyNames(1) = "OrganizationUnitId"
   			propertyNames(2) = "MasterCustomerId"
   			propertyNames(3) = "SubCustomerId"
   			propertyNames(4) = "OfficialTranscriptsPurchased"
   			propertyNames(5) = "OfficialTranscriptsPrinted"
   			propertyNames(6) = "TotalTranscriptsPrinted"
   			propertyNames(7) = "SubServiceUntilDate"
   			propertyNames(8) = "LastPrintDate"
   			propertyNames(9) = "AddedBy"
   			propertyNames(10) = "AddedOn"
   			propertyNames(11) = "ChangedBy"
   			propertyNames(12) = "ChangedOn"
   			propertyNames(13) = "ConcurrencyId"

   			' The single-attribute filter passed to GetProperties is Bindable(True), meant to keep
   			' only properties marked bindable.
   			filter(0) = New BindableAttribute(True)

   			Dim aPropertyDescriptors As System.ComponentModel.PropertyDescriptorCollection
   			' Descriptors come from the type resolved for the interface at run time rather than
   			' from this class directly.
   			aPropertyDescriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(ITranscriptCustomerControl)), filter)

   			' PropertyDescriptorCollection.Sort(names) puts the listed names first in array order,
   			' so OrganizationId is at position 0. Any other properties follow in the default
   			' order.
   			Return aPropertyDescriptors.Sort(propertyNames)
   		End Function 
	End Class 
End Namespace
