Imports CALNENIX.API.Core
Imports CALNENIX.API.Generated
Imports CALNENIX.Common

Namespace AbstractInfo

    ''' <summary>
    ''' This class provides a representation of the the <see cref="CALNENIX.API.Generated.AbstractInfo.IAbstractSubmissionRequirement">AbstractSubmissionRequirement</see> business object.
    ''' You can use properties of this class to read or write values to the database using the CSLA framework.
    ''' To call methods for this object, use the interface <see cref="AbstractInfo.IAbstractSubmissionRequirement">IAbstractSubmissionRequirement</see>.
    ''' </summary>
    <Serializable()> _
    Public Class AbstractSubmissionRequirement
        Inherits Generated.AbstractInfo.AbstractSubmissionRequirement

        Public Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub
        Public Sub New()
            MyBase.New()
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection)
            MyBase.New(Container)
        End Sub
        Public Sub New(ByVal Container As IBusinessObjectCollection, ByVal Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        Public Sub New(ByVal Schema As ISchema)
            MyBase.New(Schema)
        End Sub


Public Overrides Property RequirementCode As ICode
    Get
        Return MyBase.RequirementCode
    End Get
    Set(Value As ICode)
        ' A new requirement code clears the subcode. The field is unlocked first so the reset
        ' can write.
        MyBase.RequirementCode = Value

        [ReadOnly]("RequirementSubcode") = False
        RequirementSubcode.ResetCodeValue()
        ' The subcode stays editable only while a requirement code is set, and is locked when
        ' the code is empty.
        [ReadOnly]("RequirementSubcode") = Utilities.StringsEqual(RequirementCodeString, "")
    End Set
End Property


Protected Overrides Sub BuildRow()
            MyBase.BuildRow()
            ' New rows follow the same rule: no requirement code means the subcode is locked.
            [ReadOnly]("RequirementSubcode") = Utilities.StringsEqual(RequirementCodeString, "")
End Sub


Public Overrides Sub OnFillComplete()
            ' Notifications are off so that finishing the load and setting the subcode lock
            ' raise no change events.
            Me.DisableNotifyPropertyChange = True
            MyBase.OnFillComplete()
            [ReadOnly]("RequirementSubcode") = Utilities.StringsEqual(RequirementCodeString, "")
            Me.DisableNotifyPropertyChange = False
        End Sub

    End Class

End Namespace
