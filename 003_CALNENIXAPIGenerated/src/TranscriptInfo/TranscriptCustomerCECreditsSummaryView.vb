' Represents one row of a customer CE credit summary as a read-only serializable business object.
' Every property has only a getter that reads a named value through the base Getter. CECreditYear
' and TotalCECredits are strings, CECreditType is an ICode with a string twin, and
' TranscriptCustomerCECredits returns the detail list that the collection's schema links by
' customer, sub customer, year and type.
Option Explicit On
Option Strict On

Imports CALNENIX.API.Core
Imports CALNENIX.Enumerations
Imports CALNENIX.API.Enumerations


Namespace TranscriptInfo
<Serializable, ComponentModel.Description("Transcript Customer CE Credits Summary View")> Partial Public Class TranscriptCustomerCECreditsSummaryView
    Inherits CALNENIX.API.Core.BusinessObject
    Implements CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView

    ''' <summary>
    ''' Names TranscriptCustomerCECreditsSummaryViewList, whose InitializeSchema defines the columns
    ''' these getters read.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As System.Type
        Get
            Return GetType(TranscriptCustomerCECreditsSummaryViewList)
        End Get
    End Property
#Region " Schema Property Accessors "


    Public Overridable ReadOnly Property MasterCustomerId() As String
        Get
            Return CType(Getter("MasterCustomerId"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property SubCustomerId() As Int32
        Get
            ' Cast to Int32 to match the IntegerValuePropertyInfo in the list schema, which limits
            ' the value to -999 through 999.
            Return CType(Getter("SubCustomerId"), Int32)
        End Get
    End Property

    Public Overridable ReadOnly Property CECreditType() As CALNENIX.API.Core.ICode
        Get
            Return CType(Getter("CECreditType"), CALNENIX.API.Core.ICode)
        End Get
    End Property

    Public ReadOnly Property CECreditTypeString() As String
        Get
            ' The True argument makes this getter return the text form of CECreditType instead of
            ' the code object.
            Return CType(Getter("CECreditType", True), String)
        End Get
    End Property

    Public Overridable ReadOnly Property CECreditYear() As String
        Get
            Return CType(Getter("CECreditYear"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property TotalCECredits() As String
        Get
            ' Total credits come back as text because the schema types TOTAL_CE_CREDITS as a
            ' String, so callers must parse it before doing arithmetic.
            Return CType(Getter("TotalCECredits"), String)
        End Get
    End Property

    Public Overridable ReadOnly Property TranscriptCustomerCECredits() As CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsViewList
        Get
            Return CType(Getter("TranscriptCustomerCECredits"), CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsViewList)
        End Get
    End Property

#End Region
#Region " Generated PropertyDescriptors Helper Method "

    ''' <summary>
    ''' This bindable property descriptor method is used to populate a property grid control.
    ''' </summary>
    Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' Fixes the display order of the five value properties;
        ' TranscriptCustomerCECreditsSummaryViewList.PropertyDescriptors finds and calls this
        ' method through reflection.
        Dim Filter() As String = {"MasterCustomerId", "SubCustomerId", "CECreditType", _
                                 "CECreditYear", "TotalCECredits"}
        Dim Attrs() As Attribute = {New System.ComponentModel.BindableAttribute(True)}
        Dim myPDC As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.TranscriptInfo.ITranscriptCustomerCECreditsSummaryView)), Attrs)
        Return myPDC.Sort(Filter)
    End Function
#End Region

#Region " Standard Constructors "

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.new(Container, Nothing)
    End Sub

    Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
        MyBase.new(Container, Row)
    End Sub

    Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub

    Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
        MyBase.new(info, context)
    End Sub

#End Region

End Class
End Namespace
