' Represents one issue of a subscription product as a business object. Most of its values live in
' the BusinessObject base and are read and written by string key through Getter and Setter. A
' second group lives in Friend fields that this class only reads: validity flags, the end date and
' the calculated advertising figures. Those fields must be assigned from elsewhere in the assembly
' before the matching read-only properties mean anything. ContainerType pairs each instance with
' the SubscriptionIssues collection, and the shared PropertyDescriptors gives a fixed display
' order for the bindable properties.
Imports CALNENIX.API.Core
Imports CALNENIX.API.SubscriptionInfo
Imports CALNENIX.API.ProductInfo
Imports System.ComponentModel
Imports CALNENIX.API.Interfaces

Namespace SubscriptionInfo

''' <summary>
''' Serializable lets instances be serialized by the runtime, which also uses the streaming
''' constructor below. The Description attribute supplies the caption a designer or property grid
''' shows for the type.
''' </summary>
<System.Serializable()> <DescriptionAttribute("Subscription Issue")> _
Public Class SubscriptionIssue
	Inherits BusinessObject
	Implements ISubscriptionIssue

	''' <summary>
	''' These fields keep False or the Date default until code in the same assembly sets them, since
	''' nothing in this class writes them.
	''' </summary>
	Friend _IsIssueDateValid As Boolean
	Friend _IsMailDateValid As Boolean
	Friend _IssueEndDate As Date
	Friend _IsProductIssueBased As Boolean
	''' <summary>
	''' These initial values are the ones the language would give anyway. The advertising fields are
	''' Decimal so that fractional pages and percentages are kept.
	''' </summary>
	Friend _AdvertisingPercent As Decimal = 0
	Friend _IsFulfilled As Boolean = False
	''' <summary>
	''' The calculated figures are returned unchanged by the Calculated properties. Being plain
	''' fields, they never pass through Setter and are not named in the PropertyDescriptors order
	''' list.
	''' </summary>
	Friend _CalculatedAdvertisingPercent As Decimal
	Friend _CalculatedAdvertisingPages As Decimal
	Friend _CalculatedDisplayAdPages As Decimal
	Friend _CalculatedClassifiedAdPages As Decimal
	
	''' <summary>
	''' The parameterless form leaves container and row setup to the base defaults.
	''' </summary>
	Public Sub New
		MyBase.New
	End Sub
	
	''' <summary>
	''' Passes Nothing as the row, so the object starts attached to a container but has no existing
	''' row data.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection)
		MyBase.New(Container, Nothing)
	End Sub
	
	''' <summary>
	''' Binds the object to an existing DataRow handed in together with its container.
	''' </summary>
	Public Sub New(ByVal Container As CALNENIX.API.Core.IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
		MyBase.New(Container, Row)
	End Sub
	
	''' <summary>
	''' Builds the object from a schema alone, with no container or row.
	''' </summary>
	Public Sub New(ByVal Schema As CALNENIX.API.Core.ISchema)
		MyBase.New(Schema)
	End Sub
	
	''' <summary>
	''' This is the signature the .NET serialization runtime calls when deserializing an
	''' ISerializable type. All restoring of state is left to the base constructor.
	''' </summary>
	Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, 
		ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)
	End Sub
	
	''' <summary>
	''' Reports SubscriptionIssues as the collection type for this object, overriding the base
	''' member.
	''' </summary>
	Public Overrides ReadOnly Property ContainerType() As System.Type
		Get
		    Return GetType(SubscriptionIssues)
		End Get
	End Property

	''' <summary>
	''' Each key passed to Getter and Setter must match the stored field name exactly, because the
	''' compiler cannot check a string key. Whatever Getter yields is converted to the declared Long
	''' on return.
	''' </summary>
	Public Overridable Property ProductId() As Long Implements ISubscriptionIssue.ProductId
		Get
		    Return Getter("ProductId")
		End Get
		Set(ByVal Value As Long)
			Setter("ProductId", Value)
		End Set
	End Property

	Public Overridable Property IssueSeq() As Long Implements ISubscriptionIssue.IssueSeq
		Get
		    Return Getter("IssueSeq")
		End Get
		Set(ByVal Value As Long)
			Setter("IssueSeq", Value)
		End Set
	End Property

	Public Overridable Property SupplementSeq() As Long Implements ISubscriptionIssue.SupplementSeq
		Get
		    Return Getter("SupplementSeq")
		End Get
		Set(ByVal Value As Long)
			Setter("SupplementSeq", Value)
		End Set
	End Property

	Public Overridable Property Volume() As Integer Implements ISubscriptionIssue.Volume
		Get
		    Return Getter("Volume")
		End Get
		Set(ByVal Value As Integer)
			Setter("Volume", Value)
		End Set
	End Property

	Public Overridable Property Issue() As String Implements ISubscriptionIssue.Issue
		Get
		    Return Getter("Issue")
		End Get
		Set(ByVal Value As String)
			Setter("Issue", Value)
		End Set
	End Property

	Public Overridable Property Description() As String Implements ISubscriptionIssue.Description
		Get
		    Return Getter("Description")
		End Get
		Set(ByVal Value As String)
			Setter("Description", Value)
		End Set
	End Property

	''' <summary>
	''' The issue, fulfil and mail dates are plain stored values. Nothing in this class links these
	''' setters to IsIssueDateValid or IsMailDateValid, which come from Friend fields instead.
	''' </summary>
	Public Overridable Property IssueDate() As Date Implements ISubscriptionIssue.IssueDate
		Get
		    Return Getter("IssueDate")
		End Get
		Set(ByVal Value As Date)
			Setter("IssueDate", Value)
		End Set
	End Property

	Public Overridable Property FulfillDate() As Date Implements ISubscriptionIssue.FulfillDate
		Get
		    Return Getter("FulfillDate")
		End Get
		Set(ByVal Value As Date)
			Setter("FulfillDate", Value)
		End Set
	End Property

	Public Overridable Property MailDate() As Date Implements ISubscriptionIssue.MailDate
		Get
		    Return Getter("MailDate")
		End Get
		Set(ByVal Value As Date)
			Setter("MailDate", Value)
		End Set
	End Property

	''' <summary>
	''' Each quantity is stored and set directly. AvailableQuantity is not computed here from the
	''' ordered, damaged or fulfilled counts.
	''' </summary>
	Public Overridable Property OrderedQuantity() As Long Implements ISubscriptionIssue.OrderedQuantity
		Get
		    Return Getter("OrderedQuantity")
		End Get
		Set(ByVal Value As Long)
			Setter("OrderedQuantity", Value)
		End Set
	End Property

	Public Overridable Property DamagedQuantity() As Long Implements ISubscriptionIssue.DamagedQuantity
		Get
		    Return Getter("DamagedQuantity")
		End Get
		Set(ByVal Value As Long)
			Setter("DamagedQuantity", Value)
		End Set
	End Property

	Public Overridable Property FulfilledQuantity() As Long Implements ISubscriptionIssue.FulfilledQuantity
		Get
		    Return Getter("FulfilledQuantity")
		End Get
		Set(ByVal Value As Long)
			Setter("FulfilledQuantity", Value)
		End Set
	End Property

	Public Overridable Property BackIssuesQuantity() As Long Implements ISubscriptionIssue.BackIssuesQuantity
		Get
		    Return Getter("BackIssuesQuantity")
		End Get
		Set(ByVal Value As Long)
			Setter("BackIssuesQuantity", Value)
		End Set
	End Property

	Public Overridable Property SingleCopyQuantity() As Long Implements ISubscriptionIssue.SingleCopyQuantity
		Get
		    Return Getter("SingleCopyQuantity")
		End Get
		Set(ByVal Value As Long)
			Setter("SingleCopyQuantity", Value)
		End Set
	End Property

	Public Overridable Property AvailableQuantity() As Long Implements ISubscriptionIssue.AvailableQuantity
		Get
		    Return Getter("AvailableQuantity")
		End Get
		Set(ByVal Value As Long)
			Setter("AvailableQuantity", Value)
		End Set
	End Property

	Public Overridable Property Pages() As Integer Implements ISubscriptionIssue.Pages
		Get
		    Return Getter("Pages")
		End Get
		Set(ByVal Value As Integer)
			Setter("Pages", Value)
		End Set
	End Property

	Public Overridable Property StartPage() As Integer Implements ISubscriptionIssue.StartPage
		Get
		    Return Getter("StartPage")
		End Get
		Set(ByVal Value As Integer)
			Setter("StartPage", Value)
		End Set
	End Property

	Public Overridable Property AdvertisingPages() As Integer Implements ISubscriptionIssue.AdvertisingPages
		Get
		    Return Getter("AdvertisingPages")
		End Get
		Set(ByVal Value As Integer)
			Setter("AdvertisingPages", Value)
		End Set
	End Property

	''' <summary>
	''' The audit and concurrency values have no setter in this class, so they reach callers only
	''' through what the base holds under these keys.
	''' </summary>
	Public Overridable ReadOnly Property AddedBy() As String Implements ISubscriptionIssue.AddedBy
		Get
		    Return Getter("AddedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property AddedOn() As Date Implements ISubscriptionIssue.AddedOn
		Get
		    Return Getter("AddedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedBy() As String Implements ISubscriptionIssue.ChangedBy
		Get
		    Return Getter("ChangedBy")
		End Get
	End Property

	Public Overridable ReadOnly Property ChangedOn() As Date Implements ISubscriptionIssue.ChangedOn
		Get
		    Return Getter("ChangedOn")
		End Get
	End Property

	Public Overridable ReadOnly Property ConcurrencyId() As Long Implements ISubscriptionIssue.ConcurrencyId
		Get
		    Return Getter("ConcurrencyId")
		End Get
	End Property

	''' <summary>
	''' Child collections and the related product are fetched through Getter like plain fields.
	''' Their keys are absent from the PropertyDescriptors order list, so they sort after the listed
	''' names if they appear at all.
	''' </summary>
	Public Overridable ReadOnly Property Articles() As ISubscriptionArticles Implements ISubscriptionIssue.Articles
		Get
			Return Getter("Articles")
		End Get
	End Property

	Public Overridable ReadOnly Property Fulfillments() As ISubscriptionIssueFulfillments Implements ISubscriptionIssue.Fulfillments
		Get
			Return Getter("Fulfillments")
		End Get
	End Property

    ''' <summary>
    ''' Returns the Friend flag as it is; the flag has no Getter key, so it is not part of the
    ''' stored record.
    ''' </summary>
    Public Overridable ReadOnly Property IsIssueDateValid() As Boolean Implements ISubscriptionIssue.IsIssueDateValid
        Get
            Return _IsIssueDateValid
        End Get
    End Property

	Public Overridable ReadOnly Property IsMailDateValid() As Boolean Implements ISubscriptionIssue.IsMailDateValid
		Get
			Return _IsMailDateValid
		End Get
	End Property

    Public Overridable ReadOnly Property Product() As IProduct Implements ISubscriptionIssue.Product
        Get
            Return Getter("Product")
        End Get
    End Property

    Public Overridable ReadOnly Property IssueEndDate() As Date Implements ISubscriptionIssue.IssueEndDate
        Get
            Return _IssueEndDate
        End Get
    End Property

    Public Overridable ReadOnly Property IsProductIssueBased() As Boolean Implements ISubscriptionIssue.IsProductIssueBased
        Get
            Return _IsProductIssueBased
        End Get
    End Property

    Public Overridable Property AdvertisingDisplayAdPages() As Integer Implements ISubscriptionIssue.AdvertisingDisplayAdPages
        Get
            Return Getter("AdvertisingDisplayAdPages")
        End Get
        Set(ByVal Value As Integer)
            Setter("AdvertisingDisplayAdPages", Value)
        End Set
    End Property

    Public Overridable Property AdvertisingClassifiedAdPages() As Integer Implements ISubscriptionIssue.AdvertisingClassifiedAdPages
        Get
            Return Getter("AdvertisingClassifiedAdPages")
        End Get
        Set(ByVal Value As Integer)
            Setter("AdvertisingClassifiedAdPages", Value)
        End Set
    End Property

    Public Overridable Property AdSpaceCloseDate() As Date Implements ISubscriptionIssue.AdSpaceCloseDate
        Get
            Return Getter("AdSpaceCloseDate")
        End Get
        Set(ByVal Value As Date)
            Setter("AdSpaceCloseDate", Value)
        End Set
    End Property

    Public Overridable Property DigitalFileDueDate() As Date Implements ISubscriptionIssue.DigitalFileDueDate
        Get
            Return Getter("DigitalFileDueDate")
        End Get
        Set(ByVal Value As Date)
            Setter("DigitalFileDueDate", Value)
        End Set
    End Property

    Public Overridable Property ArtDueDate() As Date Implements ISubscriptionIssue.ArtDueDate
        Get
            Return Getter("ArtDueDate")
        End Get
        Set(ByVal Value As Date)
            Setter("ArtDueDate", Value)
        End Set
    End Property

    Public Overridable Property CopyDueDate() As Date Implements ISubscriptionIssue.CopyDueDate
        Get
            Return Getter("CopyDueDate")
        End Get
        Set(ByVal Value As Date)
            Setter("CopyDueDate", Value)
        End Set
    End Property

    Public Overridable Property CameraReadyDueDate() As Date Implements ISubscriptionIssue.CameraReadyDueDate
        Get
            Return Getter("CameraReadyDueDate")
        End Get
        Set(ByVal Value As Date)
            Setter("CameraReadyDueDate", Value)
        End Set
    End Property

    ''' <summary>
    ''' Unlike AdvertisingPages, a stored Integer, this percentage is a Decimal field that starts at
    ''' 0 and can only be set from inside the assembly.
    ''' </summary>
    Public Overridable ReadOnly Property AdvertisingPercent() As Decimal Implements ISubscriptionIssue.AdvertisingPercent
        Get
            Return _AdvertisingPercent
        End Get
    End Property

    Public Overridable ReadOnly Property IsFulfilled() As Boolean Implements ISubscriptionIssue.IsFulfilled
        Get
            Return _IsFulfilled
        End Get
    End Property

    Public Overridable ReadOnly Property CalculatedAdvertisingPercent() As Decimal Implements ISubscriptionIssue.CalculatedAdvertisingPercent
        Get
            Return _CalculatedAdvertisingPercent
        End Get
    End Property

    Public Overridable ReadOnly Property CalculatedAdvertisingPages() As Decimal Implements ISubscriptionIssue.CalculatedAdvertisingPages
        Get
            Return _CalculatedAdvertisingPages
        End Get
    End Property

    Public Overridable ReadOnly Property CalculatedDisplayAdPages() As Decimal Implements ISubscriptionIssue.CalculatedDisplayAdPages
        Get
            Return _CalculatedDisplayAdPages
        End Get
    End Property

    Public Overridable ReadOnly Property CalculatedClassifiedAdPages() As Decimal Implements ISubscriptionIssue.CalculatedClassifiedAdPages
        Get
            Return _CalculatedClassifiedAdPages
        End Get
    End Property
    ''' <summary>
    ''' Stored under the key ReplacementQTY, which is also the last entry in the PropertyDescriptors
    ''' order list.
    ''' </summary>
    Public Overridable Property ReplacementQTY() As Long Implements ISubscriptionIssue.ReplacementQTY
        Get
            Return Getter("ReplacementQTY")
        End Get
        Set(ByVal Value As Long)
            Setter("ReplacementQTY", Value)
        End Set
    End Property

    ''' <summary>
    ''' Throws NotImplementedException on every call; because the method is Overridable, a derived
    ''' class can replace it. PageNumber is 0 when the caller omits it.
    ''' </summary>
    Public Overridable Function CreateArticle(Title As String, Description As String, ArticleClassCode As String, Optional PageNumber As Integer = 0) As ISubscriptionArticle Implements ISubscriptionIssue.CreateArticle
        Throw New NotImplementedException(" CreateArticle is not implemeted in the generated layer.  Please use the base layer method.")
    End Function

    ''' <summary>
    ''' Shadows hides any base member of the same name. Callers through SubscriptionIssue get this
    ''' ordering, while calls through the base type reach the base version.
    ''' </summary>
    Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
	    ' PropertyDescriptorCollection.Sort(String()) puts the descriptors named here first, in
	    ' array order, and appends the rest sorted by name. For example, if Articles, IsFulfilled
	    ' and Fulfillments all pass the filter, they follow ReplacementQTY as Articles,
	    ' Fulfillments, IsFulfilled. Adding a stored property without adding its name here places
	    ' it in that trailing alphabetical group.
	    Dim origOrder As String() = {
	        "ProductId",
	        "IssueSeq",
	        "SupplementSeq",
	        "Volume",
	        "Issue",
	        "Description",
	        "IssueDate",
	        "FulfillDate",
	        "MailDate",
	        "OrderedQuantity",
	        "DamagedQuantity",
	        "FulfilledQuantity",
	        "BackIssuesQuantity",
	        "SingleCopyQuantity",
	        "AvailableQuantity",
	        "Pages",
	        "StartPage",
	        "AdvertisingPages",
	        "AddedBy",
	        "AddedOn",
	        "ChangedBy",
	        "ChangedOn",
	        "ConcurrencyId",
	        "AdvertisingDisplayAdPages",
	        "AdvertisingClassifiedAdPages",
	        "AdSpaceCloseDate",
	        "DigitalFileDueDate",
	        "ArtDueDate",
	        "CopyDueDate",
	        "CameraReadyDueDate",
	        "ReplacementQTY"
	    }
	    ' A one-element attribute array is the filter form the descriptor lookup below takes.
	    Dim atts(0) As System.Attribute
	    ' setting this to filter in-designer IBusObj properties in code gen 
	    atts(0) = New BindableAttribute(True)
	    ' Descriptors are read from the type App resolves for ISubscriptionIssue rather than from
	    ' GetType(SubscriptionIssue). They are passed through the attribute array as a filter.
	    Dim orig As PropertyDescriptorCollection = App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.SubscriptionInfo.ISubscriptionIssue)), atts)
	    ' Sort returns a new ordered collection and leaves orig in the order the lookup produced.
	    Return orig.Sort(origOrder)
	End Function

End Class

End Namespace
