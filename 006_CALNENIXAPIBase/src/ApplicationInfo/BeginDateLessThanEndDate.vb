Namespace ApplicationInfo
    ''' <summary>
    ''' Validation issue keyed per object and type. Assert with True adds it, and with False removes
    ''' it.
    ''' </summary>
    <Serializable()> _
Public Class BeginDateLessThanEndDate
        Inherits Core.Validation.IssueBase

        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "End Date cannot be less than Begin Date.")
        End Sub

        ''' <summary>
        ''' Returns a key to uniquelly identify this Issue when appling it to a BusinessObject's ValidationIssues property.
        ''' </summary>
        ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>
        Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

            ' The key is the object's Guid plus this type's full name, so one instance exists per
            ' object.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BeginDateLessThanEndDate).FullName)
        End Function

        ''' <summary>
        ''' Asserts an instance of Me and adds it to the BusinessObject's ValidationIssues Collection 
        ''' or exert the instance from the ValidationIssues Collection.
        ''' </summary>
        ''' <param name="Expression">Determines if the Issue should be asserted or exerted.</param>    
        ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>    
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BeginDateLessThanEndDate(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class


    ''' <summary>
    ''' Error-level issue for a date range whose end date comes before its start date.
    ''' </summary>
    <Serializable()> _
    Public Class StartDateLessThenEndDate
        Inherits CALNENIX.API.Core.Validation.IssueBase

        ''' <summary>
        ''' Creates a new StartDateLessThenEndDate Instance.
        ''' </summary>
        ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>
        Public Sub New(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            ' Error severity, with a fixed message shown to the user.
            MyBase.New(BusinessObject, "", Core.Validation.IssueSeverityEnum.Error, Nothing, False, "End Date cannot be less than Start Date.")

        End Sub

        ''' <summary>
        ''' Returns a key to uniquelly identify this Issue when appling it to a BusinessObject's ValidationIssues property.
        ''' </summary>
        ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>
        Public Shared Function GetKey(ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject) As String

            ' Removal on Assert(False) relies on this per-object, per-type key.
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(StartDateLessThenEndDate).FullName)
        End Function

        ''' <summary>
        ''' Asserts an instance of Me and adds it to the BusinessObject's ValidationIssues Collection 
        ''' or exert the instance from the ValidationIssues Collection.
        ''' </summary>
        ''' <param name="Expression">Determines if the Issue should be asserted or exerted.</param>    
        ''' <param name="BusinessObject">The BusinessObject for which this invalid state is being validated.</param>    
        Public Shared Sub Assert(ByVal Expression As Boolean, ByRef BusinessObject As CALNENIX.API.Core.IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New StartDateLessThenEndDate(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub
    End Class
End Namespace
