' Holds one fund-raising recognition structure record as a typed view over values that the base
' class stores under column names. Each scalar property reads through Getter and writes through
' Setter, so a property name and its column key must match. The constructors only pass their
' arguments to the base: empty, attached to a collection with or without a data row, built from a
' schema, or rebuilt from serialized data. The campaign, fund and level collections are read-only
' and come back from Getter cast to their interface types. PropertyDescriptors returns bindable
' descriptors in a fixed order for binding and search.
Namespace FundRaisingInfo
''' <summary>
'''FundRaising Recognition Structure
''' </summary>
<System.Serializable(),  _
System.ComponentModel.Description("FundRaising Recognition Structure")>  _
Public Class FundRaisingRecognitionStructure
    Inherits CALNENIX.API.Core.BusinessObject 
    Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure
    #Region "Constructors / Destructors"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The null is cast to DataRow so the call binds to the base constructor that takes a container
    ''' and a row, giving an attached object with no row yet.
    ''' </summary>
    Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection)
        MyBase.New(Container, CType(Nothing, System.Data.DataRow))
    End Sub
    Public Sub New(Container as CALNENIX.API.Core.IBusinessObjectCollection, Row as System.Data.DataRow)
        MyBase.New(Container, Row)
    End Sub
    Public Sub New(Schema as CALNENIX.API.Core.ISchema)
        MyBase.New(Schema)
    End Sub
    ''' <summary>
    ''' Rebuilds the object from serialized data by passing info and context to the base, which
    ''' matches the Serializable attribute on the class.
    ''' </summary>
    Public Sub New(info as System.Runtime.Serialization.SerializationInfo, context as System.Runtime.Serialization.StreamingContext )
        MyBase.New(info, context)
    End Sub
  #End Region
    #Region "Properties"
    ''' <summary>
    ''' Tells the base class that instances of this type belong in a
    ''' FundRaisingRecognitionStructures collection.
    ''' </summary>
    Public Overrides ReadOnly Property ContainerType As System.Type
        Get
            Return GetType(FundRaisingRecognitionStructures)
        End Get
    End Property


    Public Overridable Shadows Property OrganizationId As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.OrganizationId
        Get
            ' Getter returns the value stored under the same key that the setter below writes, and
            ' CStr turns it into a string.
            Return CStr(Getter("OrganizationId"))
        End Get
        set
            Setter("OrganizationId", Value)
        End Set
    End Property

    Public Overridable Shadows Property OrganizationUnitId As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.OrganizationUnitId
        Get
            Return CStr(Getter("OrganizationUnitId"))
        End Get
        set
            Setter("OrganizationUnitId", Value)
        End Set
    End Property

    Public Overridable Shadows Property Description As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.Description
        Get
            Return CStr(Getter("Description"))
        End Get
        set
            Setter("Description", Value)
        End Set
    End Property

    Public Overridable Shadows Property LifetimeFlag As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.LifetimeFlag
        Get
            ' CBool turns a Nothing value into False, so a flag that was never set reads as False.
            Return CBool(Getter("LifetimeFlag"))
        End Get
        set
            Setter("LifetimeFlag", Value)
        End Set
    End Property

    Public Overridable Shadows Property AlwaysProcessFlag As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.AlwaysProcessFlag
        Get
            Return CBool(Getter("AlwaysProcessFlag"))
        End Get
        set
            Setter("AlwaysProcessFlag", Value)
        End Set
    End Property

    Public Overridable Shadows Property QualifyingMonths As Integer Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.QualifyingMonths
        Get
            ' CInt turns Nothing into 0, so zero qualifying months cannot be told apart from a
            ' value that was never set.
            Return CInt(Getter("QualifyingMonths"))
        End Get
        set
            Setter("QualifyingMonths", Value)
        End Set
    End Property

    Public Overridable Shadows Property ActiveFlag As Boolean Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.ActiveFlag
        Get
            Return CBool(Getter("ActiveFlag"))
        End Get
        set
            Setter("ActiveFlag", Value)
        End Set
    End Property

    ''' <summary>
    ''' The audit fields below have no setters, so their values come only from whatever fills the
    ''' underlying store.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property AddedBy As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.AddedBy
        Get
            Return CStr(Getter("AddedBy"))
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property AddedOn As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.AddedOn
        Get
            Return CDate(Getter("AddedOn"))
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property ChangedBy As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.ChangedBy
        Get
            Return CStr(Getter("ChangedBy"))
        End Get
    End Property

    Public Overridable Shadows ReadOnly Property ChangedOn As Date Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.ChangedOn
        Get
            Return CDate(Getter("ChangedOn"))
        End Get
    End Property

    ''' <summary>
    ''' This is read-only here and converted with CLng, so a stored value outside the Long range
    ''' would throw on read.
    ''' </summary>
    Public Overridable Shadows ReadOnly Property ConcurrencyId As Long Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.ConcurrencyId
        Get
            Return CLng(Getter("ConcurrencyId"))
        End Get
    End Property

    Public Overridable ReadOnly Property Campaigns As CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.Campaigns
        Get
            ' CType to the interface passes Nothing through but throws InvalidCastException if the
            ' stored object does not implement IFundRaisingCampaigns. Funds and Levels below work
            ' the same way.
            Return CType(Getter("Campaigns"), CALNENIX.API.FundRaisingInfo.IFundRaisingCampaigns)
        End Get
    End Property

    Public Overridable ReadOnly Property Funds As CALNENIX.API.FundRaisingInfo.IFundRaisingFunds Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.Funds
        Get
            Return CType(Getter("Funds"), CALNENIX.API.FundRaisingInfo.IFundRaisingFunds)
        End Get
    End Property

    Public Overridable ReadOnly Property Levels As CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.Levels
        Get
            Return CType(Getter("Levels"), CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionLevels)
        End Get
    End Property

    Public Overridable Shadows Property RecognitionStructure As String Implements CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure.RecognitionStructure
        Get
            Return CStr(Getter("RecognitionStructure"))
        End Get
        set
            Setter("RecognitionStructure", Value)
        End Set
    End Property

    #End Region
    #Region "Descriptor"
    Public Overloads Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
        ' A bound of 12 gives 13 slots, indices 0 to 12, one for each scalar property. The three
        ' child collections are left out. Adding a property means raising this bound and filling
        ' the new slot.
        Dim Searchables(12) As System.String
        Dim DescriptorAttributes(0) As System.Attribute
        Searchables(0) = "OrganizationId"
        Searchables(1) = "OrganizationUnitId"
        Searchables(2) = "Description"
        Searchables(3) = "LifetimeFlag"
        Searchables(4) = "AlwaysProcessFlag"
        Searchables(5) = "QualifyingMonths"
        Searchables(6) = "ActiveFlag"
        Searchables(7) = "AddedBy"
        Searchables(8) = "AddedOn"
        Searchables(9) = "ChangedBy"
        Searchables(10) = "ChangedOn"
        Searchables(11) = "ConcurrencyId"
        Searchables(12) = "RecognitionStructure"
        ' This attribute array is the filter passed to GetProperties, so only descriptors marked
        ' bindable are returned.
        DescriptorAttributes(0) = New System.ComponentModel.BindableAttribute(True)
        ' The descriptors come from the type the App maps to the interface, through its type
        ' cache, not directly from GetType of this class.
        Dim Results As System.ComponentModel.PropertyDescriptorCollection = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(CALNENIX.API.FundRaisingInfo.IFundRaisingRecognitionStructure)), DescriptorAttributes)
        ' Sort with a name array places these thirteen names first in array order, for example
        ' OrganizationId before RecognitionStructure. Any other bindable properties follow in the
        ' collection's default order.
        Return Results.Sort(Searchables)
    End Function
    #End Region
End Class
End Namespace
