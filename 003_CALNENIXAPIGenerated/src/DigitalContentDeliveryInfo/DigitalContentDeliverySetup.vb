' Defines the business object for one digital content delivery setup, exposing each stored field
' as a typed property over the base BusinessObject. Almost every property reads and writes through
' Getter and Setter with a string key equal to the property name, so that key text is what links
' the property to its stored value. Each code-valued field has a companion string property that
' turns text into a code object and writes it back through the typed property.
' IsFileUploadRequired and FilePath keep their values in plain fields on the instance instead.
' PropertyDescriptors returns the bindable properties of the interface's API type in a fixed
' order.
Imports CALNENIX.API.Core
Imports CALNENIX.API.DigitalContentDeliveryInfo
Imports System.Runtime.Serialization
Imports System.ComponentModel

Namespace DigitalContentDeliveryInfo
    ''' <summary>
    ''' Serializable, together with the SerializationInfo constructor below, lets a formatter
    ''' rebuild instances. Description supplies the text that component-model tools show for the
    ''' type.
    ''' </summary>
    <Description("Digital Content Delivery Setup"), Serializable()> _
    Public Class DigitalContentDeliverySetup
        Inherits API.Core.BusinessObject
        Implements IDigitalContentDeliverySetup

        ''' <summary>
        ''' Does no work of its own; the base class's parameterless constructor runs implicitly.
        ''' </summary>
        Sub New()

        End Sub
        ''' <summary>
        ''' Passes Nothing as the row, so the object is owned by the collection but starts without
        ''' an existing DataRow.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' Hands both the owning collection and an existing row to the base constructor, unlike the
        ''' single-argument overload, which passes Nothing for the row.
        ''' </summary>
        Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As System.Data.DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Builds the object from a schema alone, with no owning collection.
        ''' </summary>
        Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Deserialization constructor; the formatter looks for exactly this signature, and all
        ''' restoring is left to the base class.
        ''' </summary>
        Public Sub New(info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub


        ''' <summary>
        ''' Names the collection type that holds objects of this kind, so it must stay in step with
        ''' DigitalContentDeliverySetupList.
        ''' </summary>
        Overrides ReadOnly Property ContainerType() As Type Implements API.Core.IBusinessObject.ContainerType
            Get
                Return GetType(DigitalContentDeliverySetupList)
            End Get
        End Property


        ''' <summary>
        ''' Each Getter/Setter key must match the name used for the same field in the
        ''' PropertyDescriptors list. Renaming only the property leaves the key pointing at the old
        ''' name.
        ''' </summary>
        Public Overridable Property FileId() As Long Implements IDigitalContentDeliverySetup.FileId
            Get
                Return Me.Getter("FileId")
            End Get
            Set(ByVal Value As Long)
                Me.Setter("FileId", Value)
            End Set
        End Property

        Public Overridable Property ProductId() As Long Implements IDigitalContentDeliverySetup.ProductId
            Get
                Return Me.Getter("ProductId")
            End Get
            Set(ByVal Value As Long)
                Me.Setter("ProductId", Value)
            End Set
        End Property

        Public Overridable Property FileName() As String Implements IDigitalContentDeliverySetup.FileName
            Get
                Return Me.Getter("FileName")
            End Get
            Set(ByVal Value As String)
                Me.Setter("FileName", Value)
            End Set
        End Property

        Public Overridable Property DocumentTitle() As String Implements IDigitalContentDeliverySetup.DocumentTitle
            Get
                Return Me.Getter("DocumentTitle")
            End Get
            Set(ByVal Value As String)
                Me.Setter("DocumentTitle", Value)
            End Set
        End Property

        Public Overridable Property Description() As String Implements IDigitalContentDeliverySetup.Description
            Get
                Return Me.Getter("Description")
            End Get
            Set(ByVal Value As String)
                Me.Setter("Description", Value)
            End Set
        End Property

        Public Overridable Property ValidFrom() As Date Implements IDigitalContentDeliverySetup.ValidFrom
            Get
                Return Me.Getter("ValidFrom")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("ValidFrom", Value)
            End Set
        End Property

        Public Overridable Property ValidTo() As Date Implements IDigitalContentDeliverySetup.ValidTo
            Get
                Return Me.Getter("ValidTo")
            End Get
            Set(ByVal Value As Date)
                Me.Setter("ValidTo", Value)
            End Set
        End Property

        ''' <summary>
        ''' LimitedDownloadsFlag and DownloadsAllowed are stored independently, and nothing in this
        ''' class checks one against the other.
        ''' </summary>
        Public Overridable Property LimitedDownloadsFlag() As Boolean Implements IDigitalContentDeliverySetup.LimitedDownloadsFlag
            Get
                Return Me.Getter("LimitedDownloadsFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("LimitedDownloadsFlag", Value)
            End Set
        End Property

        Public Overridable Property DownloadsAllowed() As Long Implements IDigitalContentDeliverySetup.DownloadsAllowed
            Get
                Return Me.Getter("DownloadsAllowed")
            End Get
            Set(ByVal Value As Long)
                Me.Setter("DownloadsAllowed", Value)
            End Set
        End Property

        Public Overridable Property DisplayCopyrightFlag() As Boolean Implements IDigitalContentDeliverySetup.DisplayCopyrightFlag
            Get
                Return Me.Getter("DisplayCopyrightFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DisplayCopyrightFlag", Value)
            End Set
        End Property

        Public Overridable Property CopyrightText() As String Implements IDigitalContentDeliverySetup.CopyrightText
            Get
                Return Me.Getter("CopyrightText")
            End Get
            Set(ByVal Value As String)
                Me.Setter("CopyrightText", Value)
            End Set
        End Property

        Public Overridable Property AllowedTimeToDownload() As Integer Implements IDigitalContentDeliverySetup.AllowedTimeToDownload
            Get
                Return Me.Getter("AllowedTimeToDownload")
            End Get
            Set(ByVal Value As Integer)
                Me.Setter("AllowedTimeToDownload", Value)
            End Set
        End Property

        ''' <summary>
        ''' Holds a code object rather than text; TimeToDownloadUnitCodeString below is the text
        ''' view of the same key.
        ''' </summary>
        Public Overridable Property TimeToDownloadUnitCode() As Core.ICode Implements IDigitalContentDeliverySetup.TimeToDownloadUnitCode
            Get
                Return Me.Getter("TimeToDownloadUnitCode")
            End Get
            Set(ByVal Value As Core.ICode)
                Me.Setter("TimeToDownloadUnitCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Reads the same TimeToDownloadUnitCode key as the typed property but passes True as
        ''' Getter's second argument. The setter looks up Value in the list reached through the
        ''' current code object and assigns the result through the typed property, so the write
        ''' still goes through Setter.
        ''' </summary>
        Public Property TimeToDownloadUnitCodeString() As String Implements IDigitalContentDeliverySetup.TimeToDownloadUnitCodeString
            Get
                Return Me.Getter("TimeToDownloadUnitCode", True)
            End Get
            Set(ByVal Value As String)
                Me.TimeToDownloadUnitCode = Me.TimeToDownloadUnitCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' The audit fields AddedBy, AddedOn, ChangedBy and ChangedOn have no setter here, so
        ''' callers of this class can only read them.
        ''' </summary>
        Public Overridable ReadOnly Property AddedBy() As String Implements IDigitalContentDeliverySetup.AddedBy
            Get
                Return Me.Getter("AddedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property AddedOn() As Date Implements IDigitalContentDeliverySetup.AddedOn
            Get
                Return Me.Getter("AddedOn")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedBy() As String Implements IDigitalContentDeliverySetup.ChangedBy
            Get
                Return Me.Getter("ChangedBy")
            End Get
        End Property

        Public Overridable ReadOnly Property ChangedOn() As Date Implements IDigitalContentDeliverySetup.ChangedOn
            Get
                Return Me.Getter("ChangedOn")
            End Get
        End Property

        ''' <summary>
        ''' Read-only here like the audit fields; the class reads it but never changes it.
        ''' </summary>
        Public Overridable ReadOnly Property ConcurrencyId() As Long Implements IDigitalContentDeliverySetup.ConcurrencyId
            Get
                Return Me.Getter("ConcurrencyId")
            End Get
        End Property

        ''' <summary>
        ''' Read-only related product object fetched under the key ProductInfo. It is not among the
        ''' names sorted in PropertyDescriptors.
        ''' </summary>
        Public Overridable ReadOnly Property ProductInfo() As API.ProductInfo.IProduct Implements IDigitalContentDeliverySetup.ProductInfo
            Get
                Return Me.Getter("ProductInfo")
            End Get
        End Property


        ''' <summary>
        ''' Kept in a Friend field instead of going through Getter/Setter, so other code in the same
        ''' assembly can reach it directly. It is also left out of the PropertyDescriptors list.
        ''' </summary>
        Friend _IsFileUploadRequired As Boolean
        Public Overridable Property IsFileUploadRequired() As Boolean Implements IDigitalContentDeliverySetup.IsFileUploadRequired
            Get
                Return Me._IsFileUploadRequired
            End Get
            Set(ByVal Value As Boolean)
                Me._IsFileUploadRequired = Value
            End Set
        End Property

        ''' <summary>
        ''' Starts as String.Empty, so a new object reports an empty path rather than Nothing until
        ''' one is assigned.
        ''' </summary>
        Friend _FilePath As String = String.Empty
        Public Overridable Property FilePath() As String Implements IDigitalContentDeliverySetup.FilePath
            Get
                Return Me._FilePath
            End Get
            Set(ByVal Value As String)
                Me._FilePath = Value
            End Set
        End Property

        Public Overridable Property DisplayCopyrightAccessFlag() As Boolean Implements IDigitalContentDeliverySetup.DisplayCopyrightAccessFlag
            Get
                Return Me.Getter("DisplayCopyrightAccessFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DisplayCopyrightAccessFlag", Value)
            End Set
        End Property

        Public Overridable Property AccessDownloadFlag() As Boolean Implements IDigitalContentDeliverySetup.AccessDownloadFlag
            Get
                Return Me.Getter("AccessDownloadFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("AccessDownloadFlag", Value)
            End Set
        End Property

        Public Overridable Property AccessViewFlag() As Boolean Implements IDigitalContentDeliverySetup.AccessViewFlag
            Get
                Return Me.Getter("AccessViewFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("AccessViewFlag", Value)
            End Set
        End Property

        Public Overridable Property DisplayWatermarkFlag() As Boolean Implements IDigitalContentDeliverySetup.DisplayWatermarkFlag
            Get
                Return Me.Getter("DisplayWatermarkFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("DisplayWatermarkFlag", Value)
            End Set
        End Property

        Public Overridable Property ContentSourceCode() As Core.ICode Implements IDigitalContentDeliverySetup.ContentSourceCode
            Get
                Return Me.Getter("ContentSourceCode")
            End Get
            Set(ByVal Value As Core.ICode)
                Me.Setter("ContentSourceCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as TimeToDownloadUnitCodeString, applied to the ContentSourceCode
        ''' key.
        ''' </summary>
        Public Property ContentSourceCodeString() As String Implements IDigitalContentDeliverySetup.ContentSourceCodeString
            Get
                Return Me.Getter("ContentSourceCode", True)
            End Get
            Set(ByVal Value As String)
                Me.ContentSourceCode = Me.ContentSourceCode.List(Value).ToCodeObject
            End Set
        End Property

        ''' <summary>
        ''' Typed as String, so the size is stored and returned as text, not as a number.
        ''' </summary>
        Public Overridable Property ContentSize() As String Implements IDigitalContentDeliverySetup.ContentSize
            Get
                Return Me.Getter("ContentSize")
            End Get
            Set(ByVal Value As String)
                Me.Setter("ContentSize", Value)
            End Set
        End Property

        Public Overridable Property ContentTypeCode() As Core.ICode Implements IDigitalContentDeliverySetup.ContentTypeCode
            Get
                Return Me.Getter("ContentTypeCode")
            End Get
            Set(ByVal Value As Core.ICode)
                Me.Setter("ContentTypeCode", Value)
            End Set
        End Property

        ''' <summary>
        ''' Works the same way as the other code-string properties, applied to ContentTypeCode.
        ''' </summary>
        Public Property ContentTypeCodeString() As String Implements IDigitalContentDeliverySetup.ContentTypeCodeString
            Get
                Return Me.Getter("ContentTypeCode", True)
            End Get
            Set(ByVal Value As String)
                Me.ContentTypeCode = Me.ContentTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        Public Overridable Property WatermarkText() As String Implements IDigitalContentDeliverySetup.WatermarkText
            Get
                Return Me.Getter("WatermarkText")
            End Get
            Set(ByVal Value As String)
                Me.Setter("WatermarkText", Value)
            End Set
        End Property

        Public Overridable Property AllowPrintFlag() As Boolean Implements IDigitalContentDeliverySetup.AllowPrintFlag
            Get
                Return Me.Getter("AllowPrintFlag")
            End Get
            Set(ByVal Value As Boolean)
                Me.Setter("AllowPrintFlag", Value)
            End Set
        End Property

        ''' <summary>
        ''' Returns the bindable property descriptors of the API type behind
        ''' IDigitalContentDeliverySetup, ordered by the names listed below. Binding code can call
        ''' it without an instance because it is Shared.
        ''' </summary>
        Public Shared Function PropertyDescriptors() As System.ComponentModel.PropertyDescriptorCollection
            ' An upper bound of 26 gives 27 slots, indexed 0 to 26, one for each name assigned
            ' below. Adding a property means raising the bound and giving it a new index.
            Dim list(26) As String
            ' One slot, filled below with the single attribute used as the filter.
            Dim atts(0) As Attribute

            ' The index order here sets the final order, so FileId comes first and AllowPrintFlag
            ' (index 26) comes last.
            list(0) = "FileId"
            list(1) = "ProductId"
            list(2) = "FileName"
            list(3) = "DocumentTitle"
            list(4) = "Description"
            list(5) = "ValidFrom"
            list(6) = "ValidTo"
            list(7) = "LimitedDownloadsFlag"
            list(8) = "DownloadsAllowed"
            list(9) = "DisplayCopyrightFlag"
            list(10) = "CopyrightText"
            list(11) = "AllowedTimeToDownload"
            list(12) = "TimeToDownloadUnitCode"
            ' The read-only audit properties are listed as well, so they appear in the sorted
            ' result when their descriptors pass the filter.
            list(13) = "AddedBy"
            list(14) = "AddedOn"
            list(15) = "ChangedBy"
            list(16) = "ChangedOn"
            list(17) = "ConcurrencyId"
            ' Listing resumes after ConcurrencyId. IsFileUploadRequired, FilePath, ProductInfo and
            ' the three code-string properties have no entry.
            list(18) = "DisplayCopyrightAccessFlag"
            list(19) = "AccessDownloadFlag"
            list(20) = "AccessViewFlag"
            list(21) = "DisplayWatermarkFlag"
            list(22) = "ContentSourceCode"
            list(23) = "ContentSize"
            list(24) = "ContentTypeCode"
            list(25) = "WatermarkText"
            list(26) = "AllowPrintFlag"


            ' With this filter, only properties marked Bindable(True) are returned by
            ' GetProperties.
            atts(0) = New BindableAttribute(True)
            ' Resolves the API type for the interface, gets its properties filtered by atts, then
            ' calls PropertyDescriptorCollection.Sort with the name array. That puts the named
            ' descriptors first in the array's order and sorts any others after them.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(IDigitalContentDeliverySetup)), atts).Sort(list)
        End Function
    End Class
End Namespace
