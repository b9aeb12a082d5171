' Defines a certification business object that stores most values in the base class under a column
' name. Each property reads through Getter and writes through Setter, passing that name as a
' string literal. Several code-typed columns have a companion String property: it reads the same
' column with an extra True argument and writes by looking the text up in the current code value's
' list. Six image-related members instead live in plain fields: four Boolean flags and two
' full-path strings. The shared PropertyDescriptors method returns bindable descriptors in a fixed
' order of 40 column names, and ContainerType ties each instance to the Certifications collection
' type.
#Region "Imports"

Imports System
Imports System.Exception
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Reflection
Imports System.Data
Imports System.Runtime.Serialization
Imports Microsoft.VisualBasic

Imports CALNENIX.API.Core
Imports CALNENIX.API
Imports CALNENIX.API.CertificationInfo

#End Region

Namespace CertificationInfo

    ''' <summary>
    ''' Marked Serializable, and paired with the constructor that takes SerializationInfo and
    ''' StreamingContext. That constructor forwards both to BusinessObject, so how the column values
    ''' are rebuilt depends on the base class.
    ''' </summary>
    <Serializable()>
    <Description("Certification ")>
    Public Class Certification
        Inherits CALNENIX.API.Core.BusinessObject
        Implements CALNENIX.API.CertificationInfo.ICertification

#Region "Data Member Declarations"

        ''' <summary>
        ''' The four image flags and two full paths are kept as fields, not passed through
        ''' Getter/Setter, so they stay out of the column storage and out of the PropertyDescriptors
        ''' list. Friend access lets code in the same assembly set them directly without the public
        ''' properties.
        ''' </summary>
        Friend _IsLargeImageUpdateRequired As Boolean
        Friend _IsSmallImageUpdateRequired As Boolean
        Friend _IsLargeImageDeleteRequired As Boolean
        Friend _IsSmallImageDeleteRequired As Boolean
        ''' <summary>
        ''' Starting at String.Empty means a new instance returns an empty path from
        ''' SmallImageFullPath or LargeImageFullPath rather than Nothing, until a caller assigns
        ''' one.
        ''' </summary>
        Friend _SmallImageFullPath As String = String.Empty
        Friend _LargeImageFullPath As String = String.Empty

#End Region 'Data members

#Region "Initialization"

        ''' <summary>
        ''' Parameterless form; everything beyond the base construction is left to BusinessObject.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub 'New

        ''' <summary>
        ''' Passes Nothing as the row, so the object is attached to a container without existing row
        ''' data; compare the overload that supplies a DataRow.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub


        ''' <summary>
        ''' Attaches the object to its owning collection and to an existing DataRow in one step;
        ''' both are handed unchanged to BusinessObject.
        ''' </summary>
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)

        End Sub


        ''' <summary>
        ''' Builds the object from an ISchema instead of a container or row; the schema is passed
        ''' straight to the base constructor.
        ''' </summary>
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


        ''' <summary>
        ''' This is the signature a formatter looks for when rebuilding an ISerializable object; it
        ''' does no work here beyond forwarding to BusinessObject.
        ''' </summary>
        Public Sub New(ByVal info As SerializationInfo, context As StreamingContext)
            MyBase.New(info, context)
        End Sub

#End Region

#Region "Properties"

        Public Overrides ReadOnly Property ContainerType() As Type
            Get
                ' Reports Certifications as the collection type for this item, so any base logic
                ' that creates or checks the container uses that type.
                Return GetType(Certifications)
            End Get
        End Property

        '****************************************
        Public Overridable Property [OrganizationId]() As String Implements ICertification.OrganizationId
            Get
                ' The column name is a string literal. Renaming the property without changing the
                ' string keeps it bound to the old column. The same literal appears in the
                ' PropertyDescriptors list, so both places must change together.
                Return Getter("OrganizationId")
            End Get
            Set
                Setter("OrganizationId", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [OrganizationUnitId]() As String Implements ICertification.OrganizationUnitId
            Get
                Return Getter("OrganizationUnitId")
            End Get
            Set
                Setter("OrganizationUnitId", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [Description]() As String Implements ICertification.Description
            Get
                Return Getter("Description")
            End Get
            Set
                Setter("Description", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [CertificationTypeCode]() As ICode Implements ICertification.CertificationTypeCode
            Get
                ' Holds an ICode object rather than text; CertificationTypeCodeString is the text
                ' view of this same column.
                Return Getter("CertificationTypeCode")
            End Get
            Set
                Setter("CertificationTypeCode", Value)
            End Set
        End Property


        '********************************
        Public Property [CertificationTypeCodeString]() As String Implements CALNENIX.API.CertificationInfo.ICertification.CertificationTypeCodeString
            Get
                ' Reads the same "CertificationTypeCode" column as the ICode property, with a
                ' second argument of True; only that argument separates this text view from the
                ' code object.
                Return Getter("CertificationTypeCode", True)
            End Get
            Set
                ' Setting, say, "X" first reads the current CertificationTypeCode, then calls
                ' List("X") on it and ToCodeObject on the result. It assigns that through the
                ' ICode property, which ends in Setter("CertificationTypeCode", ...). The lookup
                ' therefore relies on the getter returning a code object whose List can resolve
                ' the text.
                CertificationTypeCode = CertificationTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [CustomerTypeCode]() As ICode Implements ICertification.CustomerTypeCode
            Get
                Return Getter("CustomerTypeCode")
            End Get
            Set
                Setter("CustomerTypeCode", Value)
            End Set
        End Property


        '********************************
        Public Property [CustomerTypeCodeString]() As String Implements CALNENIX.API.CertificationInfo.ICertification.CustomerTypeCodeString
            Get
                ' Text view of the "CustomerTypeCode" column; it implements the interface member
                ' but, unlike the ICode property, is not Overridable.
                Return Getter("CustomerTypeCode", True)
            End Get
            Set
                ' Same path as the other String setters: the current CustomerTypeCode supplies the
                ' list, the text picks an entry, and the result goes back through the ICode setter
                ' to the same column.
                CustomerTypeCode = CustomerTypeCode.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [EffectiveDate]() As DateTime Implements ICertification.EffectiveDate
            Get
                ' Typed as DateTime, so the stored column value is returned as a DateTime; nothing
                ' here checks it against ExpirationOptionDate, WebStartDate or other dates.
                Return Getter("EffectiveDate")
            End Get
            Set
                Setter("EffectiveDate", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [MinimumGpa]() As Decimal Implements ICertification.MinimumGpa
            Get
                ' Returned as Decimal; no range is enforced here, so any bound on the value must
                ' be applied by the storage or by callers.
                Return Getter("MinimumGpa")
            End Get
            Set
                Setter("MinimumGpa", Value)
            End Set
        End Property




        '****************************************
        Public Overridable ReadOnly Property [AddedBy]() As String Implements ICertification.AddedBy
            Get
                ' AddedBy, AddedOn, ChangedBy, ChangedOn and ConcurrencyId have no setter here.
                ' Their values come only from whatever fills the underlying storage. They still
                ' appear in the PropertyDescriptors list.
                Return Getter("AddedBy")
            End Get
        End Property


        '****************************************
        Public Overridable ReadOnly Property [AddedOn]() As DateTime Implements ICertification.AddedOn
            Get
                Return Getter("AddedOn")
            End Get
        End Property


        '****************************************
        Public Overridable ReadOnly Property [ChangedBy]() As String Implements ICertification.ChangedBy
            Get
                Return Getter("ChangedBy")
            End Get
        End Property


        '****************************************
        Public Overridable ReadOnly Property [ChangedOn]() As DateTime Implements ICertification.ChangedOn
            Get
                Return Getter("ChangedOn")
            End Get
        End Property


        '****************************************
        Public Overridable ReadOnly Property [ConcurrencyId]() As Long Implements ICertification.ConcurrencyId
            Get
                ' Exposed as Long and read-only here; its value comes only from the underlying
                ' storage.
                Return Getter("ConcurrencyId")
            End Get
        End Property


        '****************************************
        Public Overridable ReadOnly Property Requirements() As CALNENIX.API.CertificationInfo.ICertificationRequirements Implements ICertification.Requirements
            Get
                ' Read-only and returns a requirements collection interface from the column
                ' storage. It is not among the 40 names in PropertyDescriptors, so it is not
                ' placed in that fixed order.
                Return Getter("Requirements")
            End Get
        End Property


        '****************************************
        Public Overridable Property [CompletionOptionMonths]() As Integer Implements ICertification.CompletionOptionMonths
            Get
                ' Stores a month count that sits beside CompletionOptionCode as a separate column;
                ' nothing here checks one against the other or rejects zero or negative values.
                Return Getter("CompletionOptionMonths")
            End Get
            Set
                Setter("CompletionOptionMonths", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [CompletionOptionCode]() As ICode Implements ICertification.CompletionOptionCode
            Get
                Return Getter("CompletionOptionCode")
            End Get
            Set
                Setter("CompletionOptionCode", Value)
            End Set
        End Property


        '********************************
        Public Property [CompletionOptionCodeString]() As String Implements CALNENIX.API.CertificationInfo.ICertification.CompletionOptionCodeString
            Get
                ' Text view of "CompletionOptionCode"; writes go through the ICode property below
                ' it, so both properties always refer to one column.
                Return Getter("CompletionOptionCode", True)
            End Get
            Set
                CompletionOptionCode = CompletionOptionCode.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [CategoryCode]() As ICode Implements ICertification.CategoryCode
            Get
                Return Getter("CategoryCode")
            End Get
            Set
                Setter("CategoryCode", Value)
            End Set
        End Property


        '********************************
        Public Property [CategoryCodeString]() As String
            Get
                ' Not part of ICertification, so code holding only the interface cannot reach it.
                ' It reads and writes the same "CategoryCode" column as CategoryCode.
                Return Getter("CategoryCode", True)
            End Get
            Set
                CategoryCode = CategoryCode.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [ExpirationOptionCode]() As ICode Implements ICertification.ExpirationOptionCode
            Get
                Return Getter("ExpirationOptionCode")
            End Get
            Set
                Setter("ExpirationOptionCode", Value)
            End Set
        End Property


        '********************************
        Public Property [ExpirationOptionCodeString]() As String
            Get
                ' Like CategoryCodeString, this text view is outside the interface and not
                ' Overridable; the write path resolves text through ExpirationOptionCode.List.
                Return Getter("ExpirationOptionCode", True)
            End Get
            Set
                ExpirationOptionCode = ExpirationOptionCode.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [ExpirationOptionMonths]() As Integer Implements ICertification.ExpirationOptionMonths
            Get
                ' ExpirationOptionMonths, ExpirationCutOffMonthDay and ExpirationOptionDate are
                ' three separate columns; this class neither derives any one from the others nor
                ' checks them against ExpirationOptionCode.
                Return Getter("ExpirationOptionMonths")
            End Get
            Set
                Setter("ExpirationOptionMonths", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [ExpirationCutOffMonthDay]() As String Implements ICertification.ExpirationCutOffMonthDay
            Get
                ' Kept as a String, not a date. No format or range check happens here, so whatever
                ' text is assigned is passed to Setter unchanged.
                Return Getter("ExpirationCutOffMonthDay")
            End Get
            Set
                Setter("ExpirationCutOffMonthDay", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [ExpirationOptionDate]() As DateTime Implements ICertification.ExpirationOptionDate
            Get
                Return Getter("ExpirationOptionDate")
            End Get
            Set
                Setter("ExpirationOptionDate", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [RecertificationProgram]() As ICode Implements ICertification.RecertificationProgram
            Get
                Return Getter("RecertificationProgram")
            End Get
            Set
                Setter("RecertificationProgram", Value)
            End Set
        End Property


        '********************************
        Public Property [RecertificationProgramString]() As String
            Get
                ' Text view of the "RecertificationProgram" column; outside the interface, like
                ' the other String companions that lack an Implements clause.
                Return Getter("RecertificationProgram", True)
            End Get
            Set
                RecertificationProgram = RecertificationProgram.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [CreateRecertProgramFlag]() As Boolean Implements ICertification.CreateRecertProgramFlag
            Get
                ' Boolean flags such as this one are stored as columns like every other value;
                ' setting one has no side effect in this class beyond the Setter call.
                Return Getter("CreateRecertProgramFlag")
            End Get
            Set
                Setter("CreateRecertProgramFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [MarkCompletionManuallyFlag]() As Boolean Implements ICertification.MarkCompletionManuallyFlag
            Get
                Return Getter("MarkCompletionManuallyFlag")
            End Get
            Set
                Setter("MarkCompletionManuallyFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [ProductRequiredFlag]() As Boolean Implements ICertification.ProductRequiredFlag
            Get
                Return Getter("ProductRequiredFlag")
            End Get
            Set
                Setter("ProductRequiredFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [ApplicationProcessFlag]() As Boolean Implements ICertification.ApplicationProcessFlag
            Get
                Return Getter("ApplicationProcessFlag")
            End Get
            Set
                Setter("ApplicationProcessFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [RequiredParentProduct]() As String Implements ICertification.RequiredParentProduct
            Get
                ' RequiredParentProduct and RequiredProductCode are plain strings. Nothing here
                ' ties them to ProductRequiredFlag, so a caller can set either one whatever that
                ' flag holds.
                Return Getter("RequiredParentProduct")
            End Get
            Set
                Setter("RequiredParentProduct", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [RequiredProductCode]() As String Implements ICertification.RequiredProductCode
            Get
                Return Getter("RequiredProductCode")
            End Get
            Set
                Setter("RequiredProductCode", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [GraceMonths]() As Integer Implements ICertification.GraceMonths
            Get
                ' Integer month count stored as given; this class applies no grace period to any
                ' date itself.
                Return Getter("GraceMonths")
            End Get
            Set
                Setter("GraceMonths", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [EnrollmentExpirationDate]() As DateTime Implements ICertification.EnrollmentExpirationDate
            Get
                Return Getter("EnrollmentExpirationDate")
            End Get
            Set
                Setter("EnrollmentExpirationDate", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [UpdateCredentialsFlag]() As Boolean Implements ICertification.UpdateCredentialsFlag
            Get
                Return Getter("UpdateCredentialsFlag")
            End Get
            Set
                Setter("UpdateCredentialsFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [ReplacesCredentials]() As ICode Implements ICertification.ReplacesCredentials
            Get
                Return Getter("ReplacesCredentials")
            End Get
            Set
                Setter("ReplacesCredentials", Value)
            End Set
        End Property


        '********************************
        Public Property [ReplacesCredentialsString]() As String
            Get
                ' Writes resolve the text through ReplacesCredentials.List before storing it; like
                ' the other String setters, this goes through the ICode property and its column.
                Return Getter("ReplacesCredentials", True)
            End Get
            Set
                ReplacesCredentials = ReplacesCredentials.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [CertificationCode]() As String Implements ICertification.CertificationCode
            Get
                ' CertificationCode is a plain string column, unlike the code-typed Credential
                ' that follows; no uniqueness or format rule is applied here.
                Return Getter("CertificationCode")
            End Get
            Set
                Setter("CertificationCode", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [Credential]() As ICode Implements ICertification.Credential
            Get
                Return Getter("Credential")
            End Get
            Set
                Setter("Credential", Value)
            End Set
        End Property


        '********************************
        Public Property [CredentialString]() As String
            Get
                ' Text view of "Credential"; not declared on ICertification, so it can only be
                ' reached through this class or a derived one.
                Return Getter("Credential", True)
            End Get
            Set
                Credential = Credential.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [ExpirationDateMask]() As ICode Implements ICertification.ExpirationDateMask
            Get
                Return Getter("ExpirationDateMask")
            End Get
            Set
                Setter("ExpirationDateMask", Value)
            End Set
        End Property


        '********************************
        Public Property [ExpirationDateMaskString]() As String
            Get
                ' Text view of the "ExpirationDateMask" column; the setter looks the text up
                ' through ExpirationDateMask.List, as the other String companions do.
                Return Getter("ExpirationDateMask", True)
            End Get
            Set
                ExpirationDateMask = ExpirationDateMask.List(Value).ToCodeObject
            End Set
        End Property

        '****************************************
        Public Overridable Property [AllowWebRegistrationFlag]() As Boolean Implements ICertification.AllowWebRegistrationFlag
            Get
                Return Getter("AllowWebRegistrationFlag")
            End Get
            Set
                Setter("AllowWebRegistrationFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [MembersOnlyFlag]() As Boolean Implements ICertification.MembersOnlyFlag
            Get
                Return Getter("MembersOnlyFlag")
            End Get
            Set
                Setter("MembersOnlyFlag", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [WebStartDate]() As DateTime Implements ICertification.WebStartDate
            Get
                ' WebStartDate and WebEndDate are independent columns; this class does not check
                ' that the start precedes the end.
                Return Getter("WebStartDate")
            End Get
            Set
                Setter("WebStartDate", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [WebEndDate]() As DateTime Implements ICertification.WebEndDate
            Get
                Return Getter("WebEndDate")
            End Get
            Set
                Setter("WebEndDate", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [SmallImageFile]() As String Implements ICertification.SmallImageFile
            Get
                ' Holds the stored file value in a column, while SmallImageFullPath is a separate
                ' field. Changing one never changes the other.
                Return Getter("SmallImageFile")
            End Get
            Set
                Setter("SmallImageFile", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [LargeImageFile]() As String Implements ICertification.LargeImageFile
            Get
                Return Getter("LargeImageFile")
            End Get
            Set
                Setter("LargeImageFile", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [WebText]() As String Implements ICertification.WebText
            Get
                Return Getter("WebText")
            End Get
            Set
                Setter("WebText", Value)
            End Set
        End Property


        '****************************************
        Public Overridable Property [IsLargeImageUpdateRequired]() As Boolean Implements ICertification.IsLargeImageUpdateRequired
            Get
                ' The four image flags simply return and store their field; setting one causes no
                ' image work in this class, so anything that acts on them must read these values.
                Return _IsLargeImageUpdateRequired
            End Get
            Set
                _IsLargeImageUpdateRequired = Value
            End Set
        End Property


        '****************************************
        Public Overridable Property [IsSmallImageUpdateRequired]() As Boolean Implements ICertification.IsSmallImageUpdateRequired
            Get
                Return _IsSmallImageUpdateRequired
            End Get
            Set
                _IsSmallImageUpdateRequired = Value
            End Set
        End Property


        '****************************************
        Public Overridable Property [IsLargeImageDeleteRequired]() As Boolean Implements ICertification.IsLargeImageDeleteRequired
            Get
                Return _IsLargeImageDeleteRequired
            End Get
            Set
                _IsLargeImageDeleteRequired = Value
            End Set
        End Property


        '****************************************
        Public Overridable Property [IsSmallImageDeleteRequired]() As Boolean Implements ICertification.IsSmallImageDeleteRequired
            Get
                Return _IsSmallImageDeleteRequired
            End Get
            Set
                _IsSmallImageDeleteRequired = Value
            End Set
        End Property


        '****************************************
        Public Overridable Property [SmallImageFullPath]() As String Implements ICertification.SmallImageFullPath
            Get
                ' The full-path values are not columns, so they are not written through Setter and
                ' are not in the PropertyDescriptors list.
                Return _SmallImageFullPath
            End Get
            Set
                _SmallImageFullPath = Value
            End Set
        End Property


        '****************************************
        Public Overridable Property [LargeImageFullPath]() As String Implements ICertification.LargeImageFullPath
            Get
                Return _LargeImageFullPath
            End Get
            Set
                _LargeImageFullPath = Value
            End Set
        End Property


#End Region 'Column Properties

#Region "Methods"

        Public Overridable Function CopyCertification(ByVal CertCode As String, ByVal CertDesc As String, ByVal EffectiveBeginDate As Date, Optional ByVal ExpirationDate As String = Nothing) As Boolean Implements ICertification.CopyCertification
            ' Always throws NotImplementedException, whatever the arguments, so a working copy can
            ' only come from an override, which the Overridable modifier allows. The optional
            ' ExpirationDate is a String that defaults to Nothing.
            Throw New NotImplementedException(" CopyCertification is not implemeted in the generated layer.  Please use the base layer method.")
        End Function '  CopyCertification

        Public Overridable Function IsCertificationProductExist() As Boolean Implements ICertification.IsCertificationProductExist
            ' Always throws NotImplementedException and never returns True or False. Callers
            ' relying on ICertification get a result only from an override of this Overridable
            ' member.
            Throw New NotImplementedException(" IsCertificationProductExist is not implemeted in the generated layer.  Please use the base layer method.")
        End Function 'IsCertificationProductExist

#End Region

#Region " MetaData "

        ''' <summary>
        ''' Shared Shadows hides any same-named member of BusinessObject, so which version runs
        ''' depends on the type the call is made through, not on the runtime object.
        ''' </summary>
        Public Shared Shadows Function PropertyDescriptors() As PropertyDescriptorCollection
            ' Props(39) allocates 40 slots, indices 0 through 39, and all 40 are filled below.
            ' Adding a name means raising this upper bound as well, or the new index assignment
            ' throws IndexOutOfRangeException.
            Dim Props(39) As String
            ' Creates a one-element attribute array; its only slot is filled with
            ' BindableAttribute(True) just before the lookup.
            Dim Attribs() As Attribute = New Attribute(0) {}

            ' The order of these names becomes the order of the returned descriptors. It follows
            ' the property declarations but leaves out Requirements, the String companion
            ' properties and the six image flag and path members.
            Props(0) = "OrganizationId"
            Props(1) = "OrganizationUnitId"
            Props(2) = "Description"
            Props(3) = "CertificationTypeCode"
            Props(4) = "CustomerTypeCode"
            Props(5) = "EffectiveDate"
            Props(6) = "MinimumGpa"
            ' The read-only audit columns are listed too, so they take part in the ordering even
            ' though this class offers no setter for them.
            Props(7) = "AddedBy"
            Props(8) = "AddedOn"
            Props(9) = "ChangedBy"
            Props(10) = "ChangedOn"
            Props(11) = "ConcurrencyId"
            Props(12) = "CompletionOptionMonths"
            Props(13) = "CompletionOptionCode"
            Props(14) = "CategoryCode"
            Props(15) = "ExpirationOptionCode"
            Props(16) = "ExpirationOptionMonths"
            Props(17) = "ExpirationCutOffMonthDay"
            Props(18) = "ExpirationOptionDate"
            Props(19) = "RecertificationProgram"
            Props(20) = "CreateRecertProgramFlag"
            Props(21) = "MarkCompletionManuallyFlag"
            Props(22) = "ProductRequiredFlag"
            Props(23) = "ApplicationProcessFlag"
            Props(24) = "RequiredParentProduct"
            Props(25) = "RequiredProductCode"
            Props(26) = "GraceMonths"
            Props(27) = "EnrollmentExpirationDate"
            Props(28) = "UpdateCredentialsFlag"
            Props(29) = "ReplacesCredentials"
            Props(30) = "CertificationCode"
            Props(31) = "Credential"
            Props(32) = "ExpirationDateMask"
            Props(33) = "AllowWebRegistrationFlag"
            Props(34) = "MembersOnlyFlag"
            Props(35) = "WebStartDate"
            Props(36) = "WebEndDate"
            Props(37) = "SmallImageFile"
            Props(38) = "LargeImageFile"
            Props(39) = "WebText"

            ' BindableAttribute(True) is passed as the filter for the property lookup, so which
            ' descriptors come back depends on their being marked bindable.
            Attribs(0) = New BindableAttribute(True)

            ' Resolves the concrete type for ICertification through App.GetAPITypeForInterface,
            ' fetches its properties through App.TypeCache with the bindable filter, then calls
            ' Sort(Props). PropertyDescriptorCollection.Sort with a name array puts the named
            ' properties first in the array's order and sorts any others alphabetically after
            ' them.
            Return App.TypeCache.GetProperties(App.GetAPITypeForInterface(GetType(CALNENIX.API.CertificationInfo.ICertification)), Attribs).Sort(Props)

        End Function

#End Region ' Metadata

    End Class

End Namespace
