Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Xml.Serialization
Imports CALNENIX.API.AdvertisingInfo
Imports CALNENIX.API.Core
Imports CALNENIX.API.Interfaces
Imports CALNENIX.Enumerations

Namespace AdvertisingInfo

    ''' <summary>
    ''' A class that represents a business object for Advertisement items.
    ''' </summary>
    <Serializable()>
    <ComponentModel.Description("Advertiserments View")>
    Public Class AdvertisermentsView
        Inherits BusinessObject
        Implements IAdvertisermentsView

#Region "Constructors"

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisermentsView"/> class.
        ''' </summary>
        Public Sub New()
        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisermentsView"/> class.
        ''' </summary>
        ''' <param name="Container">The business object collection that contains this business object.</param>
        Public Sub New(ByVal Container As IBusinessObjectCollection)

            ' No data row is supplied, so the object starts with no values loaded from the
            ' database.
            MyBase.New(Container, Nothing)

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisermentsView"/> class.
        ''' </summary>
        ''' <param name="Container">The business object collection that contains this business object.</param>
        ''' <param name="Row">
        ''' A datarow containing the business object data.
        ''' </param>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)

            ' Every read-only property below reads its value from this row through Getter.
            MyBase.New(Container, Row)

        End Sub

        ''' <summary>
        ''' Initializes a new instance of the <see cref="AdvertisermentsView"/> class.
        ''' </summary>
        ''' <param name="Schema">The business object's schema.</param>
        Public Sub New(ByVal Schema As ISchema)

            ' Builds the object from a schema alone, with no container and no row.
            MyBase.New(Schema)

        End Sub

#Region "Serialization"

        ''' <summary>Serialization constructor.</summary>
        ''' <param name="info">The info.</param>
        ''' <param name="context">The context.</param>
        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            ' The runtime calls this signature when it restores the object from serialized data.
            ' The base class rebuilds the state, so this class has no fields of its own to
            ' restore.
            MyBase.New(info, context)
        End Sub

#End Region

#End Region

#Region "Properties"

        ''' <summary>
        ''' Gets the type of container that is associated with this business object.
        ''' </summary>
        ''' <value>The container type.</value>
        Public Overrides ReadOnly Property ContainerType As Type
            Get

                ' This must name the list class that holds these views. A different type here
                ' would make the object report the wrong container.
                Return GetType(AdvertisermentsViewList)

            End Get
        End Property

        ''' <summary>
        ''' Gets the OrganizationId for this instance of <see cref="AdvertisermentsView"/>
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationId As String Implements IAdvertisermentsView.OrganizationId
            Get
                ' Getter returns Object, and Option Strict On forces an explicit conversion. CStr
                ' turns Nothing into Nothing, so a missing value comes back as a null string.
                Return CStr(Getter("OrganizationId"))

            End Get
        End Property

        ''' <summary>
        ''' Gets the OrganizationUnitId for this instance of <see cref="AdvertisermentsView"/>
        ''' </summary>
        Public Overridable ReadOnly Property OrganizationUnitId As String Implements IAdvertisermentsView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))

            End Get
        End Property

        ''' <summary>
        ''' Gets the Ad Id.
        ''' </summary>
        ''' <value>The Ad Id.</value>
        Public Overridable ReadOnly Property AdvertisementId As Long Implements IAdvertisermentsView.AdvertisementId
            Get
                ' CLng turns Nothing into 0. A stored value outside the Long range throws
                ' OverflowException instead of being truncated.
                Return CLng(Getter("AdvertisementId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Customer Ad Key Id.
        ''' </summary>
        ''' <value>The Customer Ad key id.</value>
        Public Overridable ReadOnly Property CustomerAdKeyId As String Implements IAdvertisermentsView.CustomerAdKeyId
            Get
                Return CStr(Getter("CustomerAdKeyId"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Advertisement Type Code.
        ''' </summary>
        ''' <value>The advertisement type code.</value>
        Public Overridable ReadOnly Property AdvertisementTypeCode As ICode Implements IAdvertisermentsView.AdvertisementTypeCode
            Get
                ' CType only casts the stored value, so Nothing passes through. A value that does
                ' not implement ICode throws InvalidCastException.
                Return CType(Getter("AdvertisementTypeCode"), ICode)

            End Get
        End Property

        ''' <summary>
        ''' Gets the string representation of the Advertisement Type Code.
        ''' </summary>
        Public ReadOnly Property AdvertisementTypeCodeString As String Implements IAdvertisermentsView.AdvertisementTypeCodeString
            Get

                ' The second argument True asks Getter for the code in string form instead of the
                ' ICode object. Unlike the ICode property, this one is not Overridable.
                Return CStr(Getter("AdvertisementTypeCode", True))

            End Get
        End Property

        ''' <summary>
        ''' Gets the Active Flag
        ''' </summary>
        ''' <value>The Active Flag.</value>
        Public Overridable ReadOnly Property ActiveFlag As Boolean Implements IAdvertisermentsView.ActiveFlag
            Get
                ' CBool turns Nothing into False, so an absent flag reads as inactive.
                Return CBool(Getter("ActiveFlag"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Ad Search Keyword
        ''' </summary>
        ''' <value>The Search Keyword.</value>
        Public Overridable ReadOnly Property AdSearchKeyword As String Implements IAdvertisermentsView.AdSearchKeyword
            Get
                Return CStr(Getter("AdSearchKeyword"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Ad Tag Line
        ''' </summary>
        ''' <value>The Tag Line.</value>
        Public Overridable ReadOnly Property AdTagLine As String Implements IAdvertisermentsView.AdTagLine
            Get
                Return CStr(Getter("AdTagLine"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Ad Campaign.
        ''' </summary>
        ''' <value>The Campaign.</value>
        Public Overridable ReadOnly Property AdCampaign As String Implements IAdvertisermentsView.AdCampaign
            Get

                Return CStr(Getter("AdCampaign"))

            End Get
        End Property

        ''' <summary>
        ''' Gets the Advertiser Master Customer Id.
        ''' </summary>
        ''' <value>The Advertiser Master Customer Id.</value>
        Public Overridable ReadOnly Property AdvertiserMasterCustomerId As String Implements IAdvertisermentsView.AdvertiserMasterCustomerId
            Get
                Return CStr(Getter("AdvertiserMasterCustomerId"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Advertiser Sub Customer Id.
        ''' </summary>
        ''' <value>The Advertiser Sub Customer Id.</value>
        Public Overridable ReadOnly Property AdvertiserSubCustomerId As Integer Implements IAdvertisermentsView.AdvertiserSubCustomerId
            Get
                ' CInt turns Nothing into 0. A stored value outside the Integer range throws
                ' OverflowException.
                Return CInt(Getter("AdvertiserSubCustomerId"))
            End Get
        End Property

        '''<summary>
        ''' Gets Agency Master Customer Id
        ''' </summary>
        Public Overridable ReadOnly Property AgencyMasterCustomerId As String Implements IAdvertisermentsView.AgencyMasterCustomerId
            Get
                Return CStr(Getter("AgencyMasterCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Agency Sub Customer Id.
        ''' </summary>
        ''' <value>The Agency Sub Customer Id.</value>
        Public Overridable ReadOnly Property AgencySubCustomerId As Integer Implements IAdvertisermentsView.AgencySubCustomerId
            Get
                Return CInt(Getter("AgencySubCustomerId"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Received Date for the Ad.
        ''' </summary>
        ''' <value>The Received Date.</value>
        Public Overridable ReadOnly Property ReceivedDate As Date Implements IAdvertisermentsView.ReceivedDate
            Get
                ' CDate turns Nothing into the default Date, so an absent received date does not
                ' throw here.
                Return CDate(Getter("ReceivedDate"))
            End Get

        End Property

        ''' <summary>
        ''' Gets Advertisement Category Code
        ''' </summary>
        Public Overridable ReadOnly Property AdCategoryCode As ICode Implements IAdvertisermentsView.AdCategoryCode
            Get

                Return CType(Getter("AdCategoryCode"), ICode)

            End Get
        End Property

        ''' <summary>
        ''' Gets the string representation of the Advertisement Category Code
        ''' </summary>
        Public ReadOnly Property AdCategoryCodeString As String Implements IAdvertisermentsView.AdCategoryCodeString
            Get

                ' Same pattern as AdvertisementTypeCodeString: True returns the category code as a
                ' string.
                Return CStr(Getter("AdCategoryCode", True))

            End Get
        End Property

        ''' <summary>
        ''' Gets the Ad Subject for the Ad.
        ''' </summary>
        ''' <value>The Ad Subject.</value>
        Public Overridable ReadOnly Property AdSubject As String Implements IAdvertisermentsView.AdSubject
            Get
                Return CStr(Getter("AdSubject"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Ad Caption for the Ad.
        ''' </summary>
        ''' <value>The Ad Caption.</value>
        Public Overridable ReadOnly Property AdCaption As String Implements IAdvertisermentsView.AdCaption
            Get
                Return CStr(Getter("AdCaption"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Material Type Code.
        ''' </summary>
        ''' <value>The Material Type Code.</value>
        Public Overridable ReadOnly Property MaterialTypeCode As ICode Implements IAdvertisermentsView.MaterialTypeCode
            Get
                Return CType(Getter("MaterialTypeCode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the string representation of the MaterialTypeCode property.
        ''' </summary>
        ''' <value>The MaterialTypeCode.</value>
        Public ReadOnly Property MaterialTypeCodeString As String Implements IAdvertisermentsView.MaterialTypeCodeString
            Get

                Return CStr(Getter("MaterialTypeCode", True))

            End Get
        End Property

        ''' <summary>
        ''' Gets the Application Type Code.
        ''' </summary>
        ''' <value>The Application Type Code.</value>
        Public Overridable ReadOnly Property ApplicationTypeCode As ICode Implements IAdvertisermentsView.ApplicationTypeCode
            Get
                Return CType(Getter("ApplicationTypeCode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the string representation of the ApplicationTypeCode property.
        ''' </summary>
        ''' <value>The ApplicationTypeCode.</value>
        Public ReadOnly Property ApplicationTypeCodeString As String Implements IAdvertisermentsView.ApplicationTypeCodeString
            Get

                Return CStr(Getter("ApplicationTypeCode", True))

            End Get
        End Property

        ''' <summary>
        ''' Gets the File Type Code.
        ''' </summary>
        ''' <value>The File Type Code.</value>
        Public Overridable ReadOnly Property FileTypeCode As ICode Implements IAdvertisermentsView.FileTypeCode
            Get
                Return CType(Getter("FileTypeCode"), ICode)
            End Get

        End Property

        ''' <summary>
        ''' Gets the string representation of the FileTypeCode property.
        ''' </summary>
        ''' <value>The FileTypeCode.</value>
        Public ReadOnly Property FileTypeCodeString As String Implements IAdvertisermentsView.FileTypeCodeString
            Get

                Return CStr(Getter("FileTypeCode", True))

            End Get
        End Property

        ''' <summary>
        ''' Gets the File Size.
        ''' </summary>
        ''' <value>The File Size</value>
        Public Overridable ReadOnly Property FileSize As String Implements IAdvertisermentsView.FileSize
            Get
                ' FileSize is kept as text. Callers that need a number must parse it themselves.
                Return CStr(Getter("FileSize"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Media Section Code.
        ''' </summary>
        ''' <value>The Media Section Code.</value>
        Public Overridable ReadOnly Property MediaSectionCode As ICode Implements IAdvertisermentsView.MediaSectionCode
            Get
                Return CType(Getter("MediaSectionCode"), ICode)
            End Get
        End Property

        ''' <summary>
        ''' Gets the string representation of the MediaSectionCode property.
        ''' </summary>
        ''' <value>The MediaSectionCode.</value>
        Public ReadOnly Property MediaSectionCodeString As String Implements IAdvertisermentsView.MediaSectionCodeString
            Get

                Return CStr(Getter("MediaSectionCode", True))

            End Get
        End Property

        ''' <summary>
        ''' Gets the Advertisement Text.
        ''' </summary>
        ''' <value>The Advertisement Text.</value>
        Public Overridable ReadOnly Property AdvertisementText As String Implements IAdvertisermentsView.AdvertisementText
            Get
                Return CStr(Getter("AdvertisementText"))
            End Get

        End Property

        ''' <summary>
        ''' Gets the Description.
        ''' </summary>
        ''' <value>The Description.</value>
        Public Overridable ReadOnly Property Description As String Implements IAdvertisermentsView.Description
            Get
                Return CStr(Getter("Description"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Agency Name.
        ''' </summary>
        ''' <value>The Agency Name.</value>
        Public Overridable ReadOnly Property AgencyLabelName As String Implements IAdvertisermentsView.AgencyLabelName
            Get
                Return CStr(Getter("AgencyLabelName"))
            End Get
        End Property

        ''' <summary>
        ''' Gets the Advertiser Name.
        ''' </summary>
        ''' <value>The Advertiser Name.</value>
        Public Overridable ReadOnly Property AdvertiserLabelName As String Implements IAdvertisermentsView.AdvertiserLabelName
            Get
                Return CStr(Getter("AdvertiserLabelName"))
            End Get
        End Property

#End Region

#Region "Methods"

        ''' <summary>
        ''' Returns the property descriptor collection for this business object.
        ''' </summary>
        Overloads Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Builds the bindable property list for this view in a fixed display order. The order
            ' comes from strProperties, not from the declaration order of the properties.
            Dim pdc As PropertyDescriptorCollection
            Dim strProperties As String()
            Dim attributes() As Attribute

            ' ReDim with bound 25 makes 26 slots, indexes 0 to 25. A new property needs this bound
            ' raised, or its assignment throws IndexOutOfRangeException.
            ReDim strProperties(25)
            ReDim attributes(0)

            ' Each entry must match a property name exactly. The *CodeString properties are not
            ' listed, so they take no fixed place in this order.
            strProperties(0) = "OrganizationId"
            strProperties(1) = "OrganizationUnitId"
            strProperties(2) = "AdvertisementId"
            strProperties(3) = "CustomerAdKeyId"

            strProperties(4) = "AdvertisementTypeCode"
            strProperties(5) = "ActiveFlag"
            strProperties(6) = "AdSearchKeyword"
            strProperties(7) = "AdTagLine"
            strProperties(8) = "AdCampaign"

            strProperties(9) = "AdvertiserMasterCustomerId"
            strProperties(10) = "AdvertiserSubCustomerId"
            strProperties(11) = "AgencyMasterCustomerId"
            strProperties(12) = "AgencySubCustomerId"
            strProperties(13) = "ReceivedDate"

            strProperties(14) = "AdCategoryCode"
            strProperties(15) = "AdSubject"
            strProperties(16) = "AdCaption"

            strProperties(17) = "MaterialTypeCode"
            strProperties(18) = "ApplicationTypeCode"
            strProperties(19) = "FileTypeCode"
            strProperties(20) = "FileSize"
            strProperties(21) = "MediaSectionCode"

            strProperties(22) = "AdvertisementText"
            strProperties(23) = "Description"
            strProperties(24) = "AgencyLabelName"
            strProperties(25) = "AdvertiserLabelName"

            ' Only properties marked Bindable(True) are kept in the returned collection.
            attributes(0) = New BindableAttribute(True)

            ' The type is resolved from the interface through App. Any implementation registered
            ' for IAdvertisermentsView is the one that gets described.
            pdc = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IAdvertisermentsView)), attributes)
            ' Sort puts the named properties first, in array order, and then sorts the rest by the
            ' collection's default order. For example, OrganizationId always comes before
            ' AdvertiserLabelName.
            Return pdc.Sort(strProperties)

        End Function

#End Region

    End Class

End Namespace
