Imports CALNENIX.API.Core
Imports CALNENIX.CommunicationLayer
Imports CALNENIX.SqlObjects
Imports CALNENIX.Extensions
Imports CALNENIX.API.Extensions
Imports CALNENIX.API.ApplicationInfo

Namespace ApplicationInfo

    ''' <summary>
    ''' Represents a collection of strongly typed <see cref="T:CALNENIX.API.Base.ApplicationInfo.ApplicationCodes">ApplicationCodes</see>
    ''' objects.
    ''' <para>Refer to <see href="N_CALNENIX_API_Demos_ApplicationInfoDemos.htm">ApplicationInfo Demos</see></para>
    ''' </summary>
    <Serializable()> _
    Public Class ApplicationCodes
        Inherits CALNENIX.API.Generated.ApplicationInfo.ApplicationCodes

        #Region "Constructor"
        ''' <summary>
        ''' Serialization constructor. It passes the stream state straight to the base collection.
        ''' </summary>
        Public Sub New( _
                ByVal info As System.Runtime.Serialization.SerializationInfo, _
                ByVal context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        ''' <summary>Instantiates the collection object</summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>Instantiates the collection object from the given parameters</summary>
        ''' <param name="OrgId">Organization Id to use in selecting and adding code</param>
        ''' <param name="OrgUnitId">Organization Unit Id to use in selecting and adding code</param>
        '''
        Public Sub New(ByVal OrgId As String, ByVal OrgUnitId As String)
            MyBase.New(OrgId, OrgUnitId)
        End Sub

        ''' <summary>Instantiates the collection from the given parameters</summary>
        ''' <param name="Name">Name to use to set the collection</param>
        ''' <param name="ParentObject">Parent of the collection</param>
        Public Sub New(ByVal Name As String, ByVal ParentObject As Core.IBusinessObject)
            MyBase.New(Name, ParentObject)
        End Sub
        #End Region


        ''' <summary>
        ''' Fills collection with <see cref="P:CALNENIX.Data.Repositories.BaseRepository`1.Items">Items</see>
        ''' from the database.
        ''' </summary>
        Public Overrides Sub Fill()
            ' Overrides the parameterless Fill so a plain Fill() call always loads eagerly.
            MyBase.Fill(True) 'Defaults to eager loading 1:1 objects and children
        End Sub  'Fill


        ''' <summary>
        ''' Method that gets called to validate the collection.
        ''' </summary>
        Protected Overrides Function Validate() As Boolean
            ' Base validation runs first. The fixed-codes check then adds or clears its own issues
            ' on top.
            MyBase.Validate()

            '==========================================================================
            ' An issue is added to the ValidationInfo collection if the
            ' item has been set to fixed codes (FixedCodesFlag = True) and is being inserted
            '==========================================================================
            CheckForInsertsBasedOnFixedCodesFlag()

            Return Me.IsValid
        End Function  'Validate
        ''' <summary>
        ''' For each code whose application type has FixedCodesFlag set, an issue is raised while
        ''' the code is an insert and cleared otherwise, so updates and deletes pass this check.
        ''' </summary>
        Private Function CheckForInsertsBasedOnFixedCodesFlag() As Boolean
            Dim return_value As Boolean = False
            Dim IsFromDefault As Boolean = False

            '==========================================================
            ' Check to see if the object being inserted has been set to 
            ' fixed codes (FixedCodesFlag = True)
            '==========================================================
            For Each appcode As IApplicationCode In Me
                IsFromDefault = False
                ' Codes under types without FixedCodesFlag are skipped entirely, so an issue
                ' raised on them earlier is not cleared here.
                If appcode.ApplicationType.FixedCodesFlag Then
                    CannotDefineCodesForThisApplicationType.Assert(appcode.ObjectState = CALNENIX.Enumerations.BusinessObjectState.Insert, appcode)
                End If
            Next  'ApplicationCode
        End Function 'CheckForInsertsBasedOnFixedCodesFlag


        ''' <summary>
        ''' Method called to remove the item from the collection
        ''' </summary>
        ''' <param name="index">index location of the item within the collection that is to be removed</param>
        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Dim appCode As IApplicationCode

            ' Read before the base removal, while the index still points at this code.
            appCode = Me(index)

            '==========================================================
            ' If there is an associated resource then delete it
            '==========================================================
            If appCode.ResourceId > 0 AndAlso appCode.ResourceInfo IsNot Nothing Then
                ' The resource is deleted only when both a positive ResourceId and a loaded
                ' ResourceInfo are present. A code without a resource is removed with no resource
                ' delete.
                appCode.DeleteResource()
            End If

            '==========================================================
            ' Mark the item for removal and remove from the collection
            '==========================================================
            MyBase.RemoveItem(index)

        End Sub  'RemoveItem

    End Class  'ApplicationCodes
End Namespace
