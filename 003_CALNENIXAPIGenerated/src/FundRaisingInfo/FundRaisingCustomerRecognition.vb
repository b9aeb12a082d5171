' Holds one fund-raising customer recognition record as a serializable business object. Every data
' property reads and writes through the base class Getter and Setter by a string key, so the base
' class holds all of the state, whether it starts empty, from a schema, from a DataRow or from
' serialized data. Each code-typed property has a String companion that shares its key. The
' companion reads the text form and writes by looking the text up in the current code's List.
' Audit, concurrency and link properties only read. PropertyDescriptors exposes the bindable
' properties in a fixed order for data binding.
Imports CALNENIX.API.Core
Imports CALNENIX.API.FundRaisingInfo
Imports CALNENIX.API.OrganizationInfo
Imports CALNENIX.API.Interfaces
Imports System.Runtime.Serialization

Namespace FundRaisingInfo
''' <summary>
''' Serializable works together with the SerializationInfo constructor below, which lets the runtime
''' rebuild an instance through the base class.
''' </summary>
<Global.System.Serializable>
<Global.System.ComponentModel.Description("FundRaising Customer Recognition")>
Public Class FundRaisingCustomerRecognition
    Inherits BusinessObject
    Implements IFundRaisingCustomerRecognition


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Passes Nothing as the row, so the object joins the collection without being bound to an
    ''' existing DataRow.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection)
        MyBase.New(Container, Nothing)
    End Sub


    ''' <summary>
    ''' Binds the new object to an existing row of the container, so the Getter calls read that
    ''' row's values.
    ''' </summary>
    Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
        MyBase.New(Container, Row)
    End Sub


    ''' <summary>
    ''' Builds the object from a schema alone, with no container or row.
    ''' </summary>
    Public Sub New(Schema As ISchema)
        MyBase.New(Schema)
    End Sub

#Region "Serialization"
    ''' <summary>
    ''' The constructor used in Serialization
    ''' </summary>
    Public Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' All restoring of state is left to the base class, because this class keeps no fields of
        ' its own.
        MyBase.New(info, context)
    End Sub
#End Region

    ''' <summary>
    ''' Provides access to the FundRaisingCustomerRecognitions collection class
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType() As Global.System.Type
        Get
            ' Tells the base class which collection type holds these records.
            Return GetType(FundRaisingCustomerRecognitions)
        End Get
    End Property

    ''' <summary>
    ''' The unique identifier for CALNENIX.API.FundRaisingInfo.FundRaisingCustomerRecognition
    ''' </summary>
    Public Overridable Property CustomerRecognitionId As Long 
        Get
            ' Each key string must match the name in the PropertyDescriptors list, or the property
            ' drops out of the ordered binding view.
            Return Getter("CustomerRecognitionId")
        End Get
        Set (value As Long) 
            Setter("CustomerRecognitionId",value)
        End Set
    End Property

    ''' <summary>
    ''' The organization Id.
    ''' </summary>
    Public Overridable Property OrganizationId As String 
        Get
            Return Getter("OrganizationId")
        End Get
        Set (value As String) 
            Setter("OrganizationId",value)
        End Set
    End Property

    ''' <summary>
    ''' The organization unit id.
    ''' </summary>
    Public Overridable Property OrganizationUnitId As String 
        Get
            Return Getter("OrganizationUnitId")
        End Get
        Set (value As String) 
            Setter("OrganizationUnitId",value)
        End Set
    End Property

    ''' <summary>
    ''' The Customer Recognition Structure.
    ''' </summary>
    Public Overridable Property RecognitionStructure As ICode 
        Get
            Return Getter("RecognitionStructure")
        End Get
        Set (value As ICode) 
            Setter("RecognitionStructure",value)
        End Set
    End Property

    ''' <summary>
    ''' The Customer Recognition Structure description.
    ''' </summary>
    Public Property RecognitionStructureString As String 
        Get
            ' The second argument True asks the base for the text form of the code stored under
            ' the same key as RecognitionStructure, so both views always show one value.
            Return Getter("RecognitionStructure", True)
        End Get
        Set (value As String) 
            ' Reads the current RecognitionStructure to reach its List, looks up the given text
            ' there and stores the resulting code object through the ICode setter. The getter must
            ' therefore return an object before this assignment can run.
            RecognitionStructure = _
                RecognitionStructure.List( _
                value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' Specifies the Customer Type for Customer Recognition.
    ''' </summary>
    Public Overridable Property CustomerTypeCode As ICode 
        Get
            Return Getter("CustomerTypeCode")
        End Get
        Set (value As ICode) 
            Setter("CustomerTypeCode",value)
        End Set
    End Property

    ''' <summary>
    ''' Specifies the Customer Type for Customer Recognition description.
    ''' </summary>
    Public Property CustomerTypeCodeString As String 
        Get
            ' Text view of CustomerTypeCode, read from the same key with the description flag set.
            Return Getter("CustomerTypeCode", True)
        End Get
        Set (value As String) 
            ' Same lookup as RecognitionStructureString: the current code's List resolves the
            ' text, and the code object is stored through CustomerTypeCode.
            CustomerTypeCode = _
                CustomerTypeCode.List( _
                value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The Recognition Level.
    ''' </summary>
    Public Overridable Property RecognitionLevelCode As ICode 
        Get
            Return Getter("RecognitionLevelCode")
        End Get
        Set (value As ICode) 
            Setter("RecognitionLevelCode",value)
        End Set
    End Property

    ''' <summary>
    ''' The Recognition Level description.
    ''' </summary>
    Public Property RecognitionLevelCodeString As String 
        Get
            ' Text view of RecognitionLevelCode, read from the same key with the description flag
            ' set.
            Return Getter("RecognitionLevelCode", True)
        End Get
        Set (value As String) 
            ' Resolves the text through the current RecognitionLevelCode's List before storing it,
            ' as the other String companions do.
            RecognitionLevelCode = _
                RecognitionLevelCode.List( _
                value).ToCodeObject
        End Set
    End Property

    ''' <summary>
    ''' The Master Customer Id.
    ''' </summary>
    Public Overridable Property MasterCustomerId As String 
        Get
            Return Getter("MasterCustomerId")
        End Get
        Set (value As String) 
            Setter("MasterCustomerId",value)
        End Set
    End Property

    ''' <summary>
    ''' The Sub Customer Id.
    ''' </summary>
    Public Overridable Property SubCustomerId As Integer 
        Get
            Return Getter("SubCustomerId")
        End Get
        Set (value As Integer) 
            Setter("SubCustomerId",value)
        End Set
    End Property

    ''' <summary>
    ''' The Campaign.
    ''' </summary>
    Public Overridable Property Campaign As String 
        Get
            Return Getter("Campaign")
        End Get
        Set (value As String) 
            Setter("Campaign",value)
        End Set
    End Property

    ''' <summary>
    ''' The Fund.
    ''' </summary>
    Public Overridable Property Fund As String 
        Get
            Return Getter("Fund")
        End Get
        Set (value As String) 
            Setter("Fund",value)
        End Set
    End Property

    ''' <summary>
    ''' The Donation Amount.
    ''' </summary>
    Public Overridable Property DonationAmount As Decimal 
        Get
            Return Getter("DonationAmount")
        End Get
        Set (value As Decimal) 
            Setter("DonationAmount",value)
        End Set
    End Property

    ''' <summary>
    ''' The Award Date.
    ''' </summary>
    Public Overridable Property AwardDate As Date 
        Get
            Return Getter("AwardDate")
        End Get
        Set (value As Date) 
            Setter("AwardDate",value)
        End Set
    End Property

    ''' <summary>
    ''' AddedBy, AddedOn, ChangedBy and ChangedOn have getters only, so callers of this class cannot
    ''' set them. They return whatever the base class holds under these keys.
    ''' </summary>
    Public Overridable ReadOnly Property AddedBy As String 
        Get
            Return Getter("AddedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property AddedOn As Date 
        Get
            Return Getter("AddedOn")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedBy As String 
        Get
            Return Getter("ChangedBy")
        End Get
    End Property

    Public Overridable ReadOnly Property ChangedOn As Date 
        Get
            Return Getter("ChangedOn")
        End Get
    End Property

    ''' <summary>
    ''' Read-only, so this class never changes the concurrency value. It is returned as the base
    ''' class holds it.
    ''' </summary>
    Public Overridable ReadOnly Property ConcurrencyId As Long 
        Get
            Return Getter("ConcurrencyId")
        End Get
    End Property


#Region "Links"
    ''' <summary>
    '''  Link to get at the Fund
    ''' </summary>
    ''' <returns>Instance of <see cref="CALNENIX.API.FundRaisingInfo.IFundRaisingFund">CALNENIX.API.FundRaisingInfo.IFundRaisingFund</see>  </returns>
    Public Overridable ReadOnly Property FundInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingFund
        Get
            ' Link keys such as FundInfo are absent from the PropertyDescriptors name list. They
            ' still come out of Sort if they pass the Bindable filter, but after the listed names.
            Return Getter("FundInfo")
        End Get
    End Property

    ''' <summary>
    '''  Link to get at the Campaign
    ''' </summary>
    ''' <returns>Instance of <see cref="CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign">CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign</see>  </returns>
    Public Overridable ReadOnly Property CampaignInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaign
        Get
            Return Getter("CampaignInfo")
        End Get
    End Property

    ''' <summary>
    '''  Link to get at the Customer Recognition Structure
    ''' </summary>
    ''' <returns>Instance of <see cref="CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure">CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure</see>  </returns>
    Public Overridable ReadOnly Property RecognitionStructureInfo As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
        Get
            Return Getter("RecognitionStructureInfo")
        End Get
    End Property


#End Region

    ''' <summary>
    ''' Shared and Shadows, so calls through this class name reach this list instead of the one
    ''' inherited from BusinessObject.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' These 17 names set the column order. The String companions and links are not listed, so
        ' Sort places any that pass the filter after these, in alphabetical order.
        Dim l_str() As String = { _
            "CustomerRecognitionId" _
        ,   "OrganizationId" _
        ,   "OrganizationUnitId" _
        ,   "RecognitionStructure" _
        ,   "CustomerTypeCode" _
        ,   "RecognitionLevelCode" _
        ,   "MasterCustomerId" _
        ,   "SubCustomerId" _
        ,   "Campaign" _
        ,   "Fund" _
        ,   "DonationAmount" _
        ,   "AwardDate" _
        ,   "AddedBy" _
        ,   "AddedOn" _
        ,   "ChangedBy" _
        ,   "ChangedOn" _
        ,   "ConcurrencyId" _
        }
        ' Handed to the type cache as the filter, so only properties carrying Bindable(True) are
        ' returned.
        Dim l_Attributes() As Global.System.Attribute = {New Global.System.ComponentModel.BindableAttribute(True)}
        ' Describes the type that App maps to IFundRaisingCustomerRecognition rather than using
        ' this class directly.
        Dim l_Props As System.ComponentModel.PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IFundRaisingCustomerRecognition)), l_Attributes)
        ' PropertyDescriptorCollection.Sort with a name array puts the listed names first in array
        ' order. Names that matched no property are skipped, and the rest follow alphabetically.
        Return l_Props.Sort(l_str)
    End Function


End Class
End Namespace
