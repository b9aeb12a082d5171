' Defines the validation issues for inventoried products: missing or invalid warehouses and bin
' locations, both general and for each side of a transfer, plus an invalid adjustment type,
' quantity limits, a back-order yes/no question, a backorder flag error and an inactive-warehouse
' warning. Each class pairs a constructor that fixes its message and severity with a shared
' GetKey. GetKey builds a key from the business object's Guid and the class's full type name, so
' each object has one key per issue type. Most classes also have a shared Assert that adds the
' issue to the object's ValidationIssues when its expression is True and removes it by that key
' when False. Calling Assert on every validation pass keeps that collection, the only state these
' classes touch, in step with the object.
Imports CALNENIX.API.Core
Imports CALNENIX.API.Core.Validation
Namespace InventoriedProductInfo
    ''' <summary>
    ''' Error-severity issue attached to a single business object. The constructor, GetKey and
    ''' Assert shapes here repeat in the classes below, where only the type and message change.
    ''' </summary>
    <Serializable()> Public Class WarehouseFromIsRequired : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Passes an empty second argument, Error severity, Nothing, False, the fixed message
            ' and an empty string array to IssueBase. Most classes in this file use this same
            ' argument shape, so only the type and message tell them apart.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Warehouse Transfer From must be entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' The key is the object's Guid, then the full type name, each followed by a colon, as in
        ''' "&lt;guid&gt;:CALNENIX.API.Base.InventoriedProductInfo.WarehouseFromIsRequired:". Assert
        ''' looks up and removes issues by this exact string.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WarehouseFromIsRequired).FullName)
        End Function

        ''' <summary>
        ''' Expression is True when the issue should be shown. On True it looks up the key and adds
        ''' an issue only if none is stored, so repeated passes don't add a second one through this
        ''' method. On False it removes by the same key, which clears the message once the condition
        ''' no longer holds.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New WarehouseFromIsRequired(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Destination-side counterpart of WarehouseFromIsRequired. Because the key embeds the type
    ''' name, both issues can sit on the same object at once and be cleared independently.
    ''' </summary>
    <Serializable()> Public Class WarehouseToIsRequired : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Warehouse Transfer To must be entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' Example: for an object whose Guid formats as G, the key is "G:", then this class's full
        ''' name, then ":". It differs from WarehouseFromIsRequired's key for the same object only
        ''' in the type name.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(WarehouseToIsRequired).FullName)
        End Function

        ''' <summary>
        ''' Same guarded add and keyed remove as WarehouseFromIsRequired.Assert, applied to this
        ''' type's key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New WarehouseToIsRequired(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Warehouse error with no From or To qualifier; its Assert follows a different add path from
    ''' the guarded classes.
    ''' </summary>
    <Serializable()> Public Class InvalidWarehouseInfo : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Warehouse entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidWarehouseInfo).FullName)
        End Function

        ''' <summary>
        ''' This Assert adds a new InvalidWarehouseInfo on every True call with no prior lookup by
        ''' key. What a repeated Add under the same key does is decided by the ValidationIssues
        ''' collection.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidWarehouseInfo(BusinessObject))
            Else
                ' Removal goes by key only, so it targets whatever issue is stored under this
                ' type's key for the object.
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Kept apart from WarehouseFromIsRequired, so "must be entered" and "invalid" for the
    ''' transfer-from warehouse live under two different keys. The caller picks which Assert gets
    ''' True.
    ''' </summary>
    <Serializable()> Public Class InvalidWarehouseFrom : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Warehouse Transfer From entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidWarehouseFrom).FullName)
        End Function

        ''' <summary>
        ''' Guarded like WarehouseFromIsRequired.Assert: the lookup by GetKey comes before Add, and
        ''' False removes by that key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New InvalidWarehouseFrom(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Transfer-to counterpart of InvalidWarehouseFrom, with its own key, so the two can be raised
    ''' or cleared separately.
    ''' </summary>
    <Serializable()> Public Class InvalidWarehouseTo : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Warehouse Transfer To entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidWarehouseTo).FullName)
        End Function

        ''' <summary>
        ''' Same guarded add and keyed remove as the other transfer-side Assert methods.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New InvalidWarehouseTo(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Starts the bin-location group, which mirrors the warehouse group. It has a required and an
    ''' invalid issue for the general bin location and for each transfer side, each under its own
    ''' type-name key.
    ''' </summary>
    <Serializable()> Public Class BinLocationInfoIsRequired : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Bin Location must be entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BinLocationInfoIsRequired).FullName)
        End Function

        ''' <summary>
        ''' The lookup before Add means a True result on every validation pass still leaves this
        ''' method adding at most once per object until the issue is removed.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New BinLocationInfoIsRequired(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Transfer-from bin location requirement, keyed separately from the general
    ''' BinLocationInfoIsRequired.
    ''' </summary>
    <Serializable()> Public Class BinLocationFromIsRequired : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Bin Location Transfer From must be entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BinLocationFromIsRequired).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New BinLocationFromIsRequired(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Transfer-to bin location requirement, the pair of BinLocationFromIsRequired.
    ''' </summary>
    <Serializable()> Public Class BinLocationToIsRequired : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Bin Location Transfer To must be entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BinLocationToIsRequired).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New BinLocationToIsRequired(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' General invalid bin location; like InvalidWarehouseInfo, its Assert has no lookup before
    ''' adding.
    ''' </summary>
    <Serializable()> Public Class InvalidBinLocationInfo : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Bin Location entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBinLocationInfo).FullName)
        End Function

        ''' <summary>
        ''' Each True call adds a new InvalidBinLocationInfo with no check by key. Only the False
        ''' branch uses GetKey.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidBinLocationInfo(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Transfer-from invalid bin location, separate from BinLocationFromIsRequired so both states
    ''' have their own keys.
    ''' </summary>
    <Serializable()> Public Class InvalidBinLocationFrom : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Bin Location Transfer From entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBinLocationFrom).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New InvalidBinLocationFrom(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Transfer-to invalid bin location; its Assert is the guarded form.
    ''' </summary>
    <Serializable()> Public Class InvalidBinLocationTo : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Bin Location Transfer To entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidBinLocationTo).FullName)
        End Function

        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New InvalidBinLocationTo(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Error for an invalid adjustment type; its Assert adds without a lookup, like
    ''' InvalidWarehouseInfo.
    ''' </summary>
    <Serializable()> Public Class InvalidAdjustmentTypeInfo : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Invalid Adjustment type entered.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAdjustmentTypeInfo).FullName)
        End Function

        ''' <summary>
        ''' True adds a new issue each call with no check by key; False removes whatever is stored
        ''' under GetKey for this object.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAdjustmentTypeInfo(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class
    ''' <summary>
    ''' Error raised when an adjustment would take the on-shelf quantity below zero. Unlike the
    ''' other classes here it has no Assert.
    ''' </summary>
    <Serializable()> Public Class OnShelfQuantityMustNotBeNegativeInfo : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Quantity to adjust will cause the  quantity on the shelf to fall below zero.", New String() {})
        End Sub

#End Region

#Region " Methods "

        ''' <summary>
        ''' GetKey is the only shared helper on this class. Adding this issue, and removing it under
        ''' this key, is left to the calling code.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(OnShelfQuantityMustNotBeNegativeInfo).FullName)
        End Function

#End Region

    End Class
    ''' <summary>
    ''' Error for a transfer quantity above the on-shelf quantity; it uses the guarded Assert form.
    ''' </summary>
    <Serializable()> Public Class TransferQuantityMustNotBeGreaterThanOnShelfQuantity : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Quantity to transfer must not be greater than the quantity on the shelf.", New String() {})
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(TransferQuantityMustNotBeGreaterThanOnShelfQuantity).FullName)
        End Function

        ''' <summary>
        ''' Callers pass True while the transfer quantity exceeds the on-shelf quantity, and False
        ''' once it no longer does, which removes the issue by key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                If BusinessObject.ValidationIssues(GetKey(BusinessObject)) Is Nothing Then
                    BusinessObject.ValidationIssues.Add(New TransferQuantityMustNotBeGreaterThanOnShelfQuantity(BusinessObject))
                End If
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class


    ''' <summary>
    ''' Derives from YesNoIssue rather than IssueBase.
    ''' </summary>
    <Serializable()>
    Public Class BackOrderWillBeCreated : Inherits CALNENIX.API.Core.Validation.YesNoIssue
        ''' <summary>
        ''' Passes String.Empty to the YesNoIssue constructor and then sets Message, so the question
        ''' text comes from this assignment. No severity is passed here; that is left to YesNoIssue.
        ''' </summary>
        Public Sub New(ByVal BusinessObject As IBusinessObject)
            MyBase.New(BusinessObject, String.Empty)
            Me.Message = "This leaves less on the shelf than is committed, so back orders will be created. Do you want to continue?"
        End Sub

#Region " Methods "

        ''' <summary>
        ''' This key is built from FullName, so it includes the namespace.
        ''' </summary>
        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(BackOrderWillBeCreated).FullName)
        End Function

        ''' <summary>
        ''' Adds a new question on every True call without a lookup by key. False removes it by the
        ''' key built from the full type name.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New BackOrderWillBeCreated(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

    <Serializable()>
    Public Class InvalidAllowBackorderFlagIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject)
            ' Calls IssueBase without the trailing string array the earlier classes pass, so it
            ' uses a different constructor overload with the same first six arguments.
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Error, Nothing, False, "Allow Backorder Flag cannot be set for Discontinued Inventory Product.")
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InvalidAllowBackorderFlagIssue).FullName)
        End Function

        ''' <summary>
        ''' Unguarded like InvalidAdjustmentTypeInfo.Assert: True adds, and False removes by key.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InvalidAllowBackorderFlagIssue(BusinessObject))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' The only class here that passes IssueSeverityEnum.Warning rather than Error, and the only
    ''' one whose message is supplied by the caller.
    ''' </summary>
    <Serializable()>
    Public Class InactiveWarehouseIssue : Inherits CALNENIX.API.Core.Validation.IssueBase

#Region " Constructors "

        Public Sub New(ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            MyBase.New(BusinessObject, "", IssueSeverityEnum.Warning, Nothing, False, Message)
        End Sub

#End Region

#Region " Methods "

        Public Shared Function GetKey(ByVal BusinessObject As IBusinessObject) As String
            Return String.Format("{0}:{1}:", BusinessObject.Guid, GetType(InactiveWarehouseIssue).FullName)
        End Function

        ''' <summary>
        ''' Message is used only on the add path. The key contains no message text, so False removes
        ''' the stored issue whatever text it was created with.
        ''' </summary>
        Public Shared Sub Assert(ByVal Expression As Boolean, ByVal BusinessObject As IBusinessObject, ByVal Message As String)
            If Expression Then
                BusinessObject.ValidationIssues.Add(New InactiveWarehouseIssue(BusinessObject, Message))
            Else
                BusinessObject.ValidationIssues.Remove(GetKey(BusinessObject))
            End If
        End Sub

#End Region

    End Class

End Namespace
