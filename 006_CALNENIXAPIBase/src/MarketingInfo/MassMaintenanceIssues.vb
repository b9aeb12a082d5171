' Defines the validation issues raised by marketing mapping, list import and list entry checks,
' each an IssueBase subclass that fixes its own severity and message at construction. Nearly all
' are tied to a business object and keyed "<Guid>:<full type name>:", so different issue types on
' one object never share a key. Two types add a property name as a third segment, and two carry no
' object and read their key from a new instance. Where an Assert exists, it adds the issue when
' its expression is True. Every Assert except BOIssue's also removes the issue by GetKey when
' False, so the check can be rerun as the data changes.
#Region "Generic Messege Issues"
Namespace MarketingInfo

    ''' <summary>
    ''' Takes its message from the caller rather than fixing one, yet its key leaves the message
    ''' out, so on one object all BOIssues compete for a single key.
    ''' </summary>
    <Serializable()>
    Public Class BOIssue

        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' The empty second argument is the property slot that InvalidUsageLimitValueIssue fills
        ''' with a property name. This issue and the others that pass "" therefore apply to the
        ''' object as a whole rather than to one property.
        ''' </summary>
        Public Sub New(ByVal Message As String, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, Message)
        End Sub

        ''' <summary>
        ''' For an object whose Guid is g, this gives g, a colon, the type's full name and a closing
        ''' colon. The message never enters the key.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BOIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Message As String, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Adds only when nothing is stored under the key, and never removes. Asserting "A" and
            ' then "B" on one object leaves the issue reading "A".
            If BusinessObject.ValidationIssues(BOIssue.GetKey(BusinessObject)) Is Nothing Then
                BusinessObject.ValidationIssues.Add(New BOIssue(Message, BusinessObject))
            End If
        End Sub

    End Class
End Namespace
#End Region

Namespace MarketingInfo
#Region "Mapping Parameters Issue"
    ''' <summary>
    ''' Neither this issue nor any mapping or import issue below has an Assert. The code that raises
    ''' them must add them itself and, once the condition clears, remove them by GetKey.
    ''' </summary>
    <Serializable()>
    Public Class InvalidMappedValueIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid code for the specified subsystem and type")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidMappedValueIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' This is the only issue here created with severity Information; all the others use Error.
    ''' </summary>
    <Serializable()>
    Public Class SourceLowMustNotBeGreaterThanSourceHighIssue
        Inherits Core.Validation.IssueBase
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Information, Nothing, False, "Source low value must not be greater than the Source high value.")
        End Sub

        ''' <summary>
        ''' Its key has the same Guid-and-type shape as the Error issues, so nothing in the key
        ''' shows the lower severity.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SourceLowMustNotBeGreaterThanSourceHighIssue).FullName)
        End Function
    End Class


    ''' <summary>
    ''' Not tied to a business object. Nothing is passed, and GetKey has no Guid part, so ":&lt;full
    ''' type name&gt;:&lt;message&gt;", as IssueBase keys an issue with no object, is the same key
    ''' for every instance.
    ''' </summary>
    <Serializable()>
    Public Class ValueRangeOverlapsIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Passing Nothing leaves the issue attached to no object, which is why GetKey takes no
        ''' argument.
        ''' </summary>
        Public Sub New()
            MyBase.New(Nothing, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Value range defined in two rows overlaps.")
        End Sub

        ''' <summary>
        ''' Rather than formatting a key here, GetKey builds a throwaway instance and returns its
        ''' Key. The key therefore follows IssueBase's rule and matches whatever key IssueBase gives
        ''' an instance built by this constructor.
        ''' </summary>
        Public Overloads Shared Function GetKey() As String
            Return New ValueRangeOverlapsIssue().Key
        End Function
    End Class


    ''' <summary>
    ''' Built like ValueRangeOverlapsIssue, with no business object and a key taken from a new
    ''' instance; the two classes differ only in type and message.
    ''' </summary>
    <Serializable()>
    Public Class ValueNotDefined
        Inherits Core.Validation.IssueBase

        Public Sub New()
            MyBase.New(Nothing, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Value for Source Data Value not defined.")
        End Sub
        ''' <summary>
        ''' Each call constructs a full issue, message included, just to read its Key.
        ''' </summary>
        Public Overloads Shared Function GetKey() As String
            Return New ValueNotDefined().Key
        End Function
    End Class

    <Serializable()>
    Public Class DelimiterAndEncloserMustBeDifferentIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Delimitter and Enclosure must be different")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DelimiterAndEncloserMustBeDifferentIssue).FullName)
        End Function
    End Class


#End Region

#Region "Import Mapping Issue"

    ''' <summary>
    ''' The prospect and customer duplicate-check issues are separate types with separate keys, so
    ''' one object can carry both when neither field is found.
    ''' </summary>
    <Serializable()>
    Public Class DuplicateCheckProspectFieldDoesNotExistInDetail
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Prospect field specified for duplicate check does not exist in the detail.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCheckProspectFieldDoesNotExistInDetail).FullName)
        End Function
    End Class


    <Serializable()>
    Public Class DuplicateCheckCustomerFieldDoesNotExistInDetail
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Customer field specified for duplicate check does not exist in the detail.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(DuplicateCheckCustomerFieldDoesNotExistInDetail).FullName)
        End Function
    End Class

    ''' <summary>
    ''' The name-component, Address1, AddressStatusCode and AddressTypeCode rules each have their
    ''' own type. An object missing several components therefore gets one issue per rule, and none
    ''' overwrites another.
    ''' </summary>
    <Serializable()>
    Public Class AtleastOneNameComponentMustExistInDetail
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Either FirstName, LastName, MiddleName or CompanyName must exist in the detail.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AtleastOneNameComponentMustExistInDetail).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class Address1MustExistInDetail
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Address1 must exist in the detail.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(Address1MustExistInDetail).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class AddressStatusCodeMustExistInDetail
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "AddressStatuCode must exist in the detail.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AddressStatusCodeMustExistInDetail).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class AddressTypeCodeMustExistInDetail
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "AddressTypeCode must exist in the detail.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(AddressTypeCodeMustExistInDetail).FullName)
        End Function
    End Class

    ''' <summary>
    ''' The FIXED and DELIMITED requirements are separate types, so the key itself shows which
    ''' layout's rule failed.
    ''' </summary>
    <Serializable()>
    Public Class ListMapDetailRequiredFieldsForFixedIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Either FixedStartPosition and FixedEndPosition or FixedValue is required for FIXED type.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ListMapDetailRequiredFieldsForFixedIssue).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class ListMapDetailRequiredFieldsForDelimitedIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Either SourceFieldOrder or FixedValue is required for DELIMITED type.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ListMapDetailRequiredFieldsForDelimitedIssue).FullName)
        End Function
    End Class


    ''' <summary>
    ''' Start-after-end is keyed apart from the co-existence issues below. An object with reversed
    ''' positions and a FixedValue can carry this issue and
    ''' FieldStartAndEndPositionCanNotCoexistWithFixedValueIssue at the same time.
    ''' </summary>
    <Serializable()>
    Public Class FieldStartPositionGreaterThanEndPositionIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "FieldStartPosition can not be greater than FieldEndPosition.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FieldStartPositionGreaterThanEndPositionIssue).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class FieldStartAndEndPositionCanNotCoexistWithFixedValueIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "FieldStartPosition and FieldEndPosition can not co-exist with FixedValue.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(FieldStartAndEndPositionCanNotCoexistWithFixedValueIssue).FullName)
        End Function
    End Class

    ''' <summary>
    ''' SourceFieldOrder, the start and end positions, and MapFunction each conflict with FixedValue
    ''' under their own type, so each conflicting field is reported and cleared on its own.
    ''' </summary>
    <Serializable()>
    Public Class SourceFieldOrderCanNotCoexistWithFixedValueIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "SourceFieldOrder can not co-exist with FixedValue.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(SourceFieldOrderCanNotCoexistWithFixedValueIssue).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class MapFunctionCanNotCoexistWithFixedValueIssue
        Inherits Core.Validation.IssueBase
        Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "MapFunction can not co-exist with FixedValue.")
        End Sub
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(MapFunctionCanNotCoexistWithFixedValueIssue).FullName)
        End Function
    End Class


#End Region

#Region "Marketing Add Prospects and update List Entry(Customers) Issues"

    ''' <summary>
    ''' This issue, InvalidAgencyIssue and ValidFromGreaterThanValidToIssue have no Assert, unlike
    ''' InvalidCompanyIssue, so they are added and removed directly through ValidationIssues.
    ''' </summary>
    <Serializable()>
    Public Class InvalidCustomerIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Customer record does not exist in the database.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerIssue).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class InvalidCompanyIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Company record does not exist in the database.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCompanyIssue).FullName)
        End Function

        ''' <summary>
        ''' No lookup precedes Add here, unlike BOIssue.Assert, so ValidationIssues.Add decides what
        ''' a second True assert does with an existing key. A False assert removes by GetKey, so
        ''' True followed by False leaves no issue of this type on the object.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCompanyIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidCompanyIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidAgencyIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' It states a rule it does not test: the status and customer-type checks live in
            ' whatever code raises it.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Customer status must be ACTIVE and must be of type Individual, Company or Subgroup")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAgencyIssue).FullName)
        End Function
    End Class


    <Serializable()>
    Public Class ValidFromGreaterThanValidToIssue
        Inherits Core.Validation.IssueBase

        ''' <summary>
        ''' Nothing here compares dates. The comparison in the code that raises this issue decides
        ''' whether equal dates pass.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Valid From date must be less than Valid To date.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(ValidFromGreaterThanValidToIssue).FullName)
        End Function
    End Class

    <Serializable()>
    Public Class InvalidProductIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid product entered.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidProductIssue).FullName)
        End Function
        ''' <summary>
        ''' Follows InvalidCompanyIssue.Assert exactly, with only the type, and so the key,
        ''' different. The same holds for the list category, expiration date, customer-and-prospect
        ''' and list code issues below.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidProductIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidProductIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class


    <Serializable()>
    Public Class InvalidListCategoryIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Select a valid List Category.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidListCategoryIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidListCategoryIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidListCategoryIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidExpirationDateIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "List Expiration Date should be greater than List Creation Date.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidExpirationDateIssue).FullName)
        End Function
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidExpirationDateIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidExpirationDateIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidUsageLimitValueIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid limit value entered.")
        End Sub
        ''' <summary>
        ''' PropertyName fills both the property slot and the message. For example, "UsageLimit"
        ''' produces "UsageLimit is required." with UsageLimit as the issue's property.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Error, Nothing, False, PropertyName & " is required.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidUsageLimitValueIssue).FullName)
        End Function
        ''' <summary>
        ''' The third segment keeps issues for different properties of one object apart. With
        ''' PropertyName "" or Nothing the result equals the one-argument GetKey, since both then
        ''' end in a bare colon.
        ''' </summary>
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidUsageLimitValueIssue).FullName, PropertyName)
        End Function
        ''' <summary>
        ''' Always builds through the two-argument constructor and removes by the two-argument
        ''' GetKey. To clear an issue, the property name given on True must be passed again on
        ''' False.
        ''' </summary>
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidUsageLimitValueIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidUsageLimitValueIssue.GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class

    ''' <summary>
    ''' Mirrors InvalidUsageLimitValueIssue member for member, messages included; only its type
    ''' name, and so its keys, set it apart.
    ''' </summary>
    <Serializable()>
    Public Class InvalidListPropertyRequiredIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid limit value entered.")
        End Sub
        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
            MyBase.New(BusinessObject, PropertyName, Core.Validation.IssueSeverityEnum.Error, Nothing, False, PropertyName & " is required.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidListPropertyRequiredIssue).FullName)
        End Function
        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String) As String
            Return String.Format("{0}:{1}:{2}", BusinessObject.Guid, GetType(InvalidListPropertyRequiredIssue).FullName, PropertyName)
        End Function
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject, ByVal PropertyName As String)
            If Expression Then
                ' Adding for one property name leaves other property names on the same object
                ' untouched, because Remove on False uses only this property's key.
                BusinessObject.ValidationIssues.Add(New InvalidListPropertyRequiredIssue(BusinessObject, PropertyName))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidListPropertyRequiredIssue.GetKey(BusinessObject, PropertyName))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidCustomerProspect
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' The key has no field part, so one issue covers the whole customer-and-prospect
            ' choice on an object.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Selection of customer and prospect is invalid. Choose either customer id or prospect id.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidCustomerProspect).FullName)
        End Function
        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidCustomerProspect(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidCustomerProspect.GetKey(BusinessObject))
            End If
        End Sub
    End Class

    <Serializable()>
    Public Class InvalidListCodeIssue
        Inherits Core.Validation.IssueBase

        Public Sub New(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' One key per object covers both the combined and the excluded list, so an invalid
            ' code in either sets or clears the same issue.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "Invalid list added in combined list \ excluded list.")
        End Sub

        Public Overloads Shared Function GetKey(ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidListCodeIssue).FullName)
        End Function

        Public Overloads Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidListCodeIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(InvalidListCodeIssue.GetKey(BusinessObject))
            End If
        End Sub
    End Class

#End Region
End Namespace
