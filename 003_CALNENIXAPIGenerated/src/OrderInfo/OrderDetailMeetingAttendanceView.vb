' Exposes one row of order-detail meeting attendance data as a read-only business object. Each
' property reads its column by name through the inherited Getter. It then converts the value with
' a Visual Basic conversion (CStr, CDec, CLng, CInt, CBool, CDate) or a CType cast to an
' interface. The constructors only forward to the base class, which owns the container, row and
' schema state that Getter reads. PropertyDescriptors is shared and needs no instance. It returns
' the descriptors for the API type resolved for the interface, ordered by a fixed column list.
Imports System.ComponentModel
Imports CALNENIX.API.Core
Imports CALNENIX.API.OrderInfo
Imports CALNENIX.API.ProductInfo
Imports _Base = CALNENIX.API.Core.BusinessObject

Namespace OrderInfo
    ''' <summary>
    ''' No property has a setter, so an instance only reports values already held by the base
    ''' object. Serializable matters because the object may travel with its container.
    ''' </summary>
    <Serializable, Description("Order Detail Meeting Attendance View")>
    Public Class OrderDetailMeetingAttendanceView
        Inherits _Base
        Implements IOrderDetailMeetingAttendanceView

        ''' <summary>
        ''' Builds an instance with no container or row. Property reads then depend entirely on what
        ''' the base constructor sets up.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        ''' <summary>
        ''' Attaches the object to a collection but passes Nothing as the row, so no data row is
        ''' bound yet.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection)
            MyBase.New(Container, Nothing)
        End Sub
        ''' <summary>
        ''' The usual way to bind a row: the container and the DataRow go to the base, and Getter
        ''' reads from that state.
        ''' </summary>
        Public Sub New(Container As IBusinessObjectCollection, Row As DataRow)
            MyBase.New(Container, Row)
        End Sub
        ''' <summary>
        ''' Creates the object from a schema instead of a container and row.
        ''' </summary>
        Public Sub New(Schema As ISchema)
            MyBase.New(Schema)
        End Sub
        ''' <summary>
        ''' Matches the ISerializable deserialization constructor signature. Without it, the base's
        ''' serialized state could not be rebuilt into this derived type.
        ''' </summary>
        Public Sub New(info As System.Runtime.Serialization.SerializationInfo, context As System.Runtime.Serialization.StreamingContext)
            MyBase.New(info, context)
        End Sub

        Public Overrides ReadOnly Property ContainerType As Type
            Get
                ' Names OrderDetailMeetingAttendanceViewList as the collection type that holds
                ' this object.
                Return GetType(OrderDetailMeetingAttendanceViewList)
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationId As String Implements IOrderDetailMeetingAttendanceView.OrganizationId
            Get
                ' Every string property follows this pattern. If Getter returns Nothing, CStr
                ' yields Nothing rather than an empty string. A value of another type is converted
                ' by CStr's normal rules.
                Return CStr(Getter("OrganizationId"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrganizationUnitId As String Implements IOrderDetailMeetingAttendanceView.OrganizationUnitId
            Get
                Return CStr(Getter("OrganizationUnitId"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrderNumber As String Implements IOrderDetailMeetingAttendanceView.OrderNumber
            Get
                Return CStr(Getter("OrderNumber"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrderLineNumber As Decimal Implements IOrderDetailMeetingAttendanceView.OrderLineNumber
            Get
                ' CDec turns a Nothing result into 0D. A line number therefore cannot be told
                ' apart from a real zero here.
                Return CDec(Getter("OrderLineNumber"))
            End Get
        End Property

        Public Overridable ReadOnly Property ProductId As Long Implements IOrderDetailMeetingAttendanceView.ProductId
            Get
                ' CLng yields 0 when Getter returns Nothing. A non-integral numeric value is
                ' rounded, so 2.5 becomes 2 under banker's rounding.
                Return CLng(Getter("ProductId"))
            End Get
        End Property

        Public Overridable ReadOnly Property ProductCode As String Implements IOrderDetailMeetingAttendanceView.ProductCode
            Get
                Return CStr(Getter("ProductCode"))
            End Get
        End Property

        Public Overridable ReadOnly Property ParentProduct As String Implements IOrderDetailMeetingAttendanceView.ParentProduct
            Get
                Return CStr(Getter("ParentProduct"))
            End Get
        End Property

        Public Overridable ReadOnly Property ShipMasterCustomerId As String Implements IOrderDetailMeetingAttendanceView.ShipMasterCustomerId
            Get
                Return CStr(Getter("ShipMasterCustomerId"))
            End Get
        End Property

        Public Overridable ReadOnly Property ShipSubCustomerId As Integer Implements IOrderDetailMeetingAttendanceView.ShipSubCustomerId
            Get
                ' CInt behaves like CLng but throws OverflowException for values outside the Int32
                ' range.
                Return CInt(Getter("ShipSubCustomerId"))
            End Get
        End Property

        Public Overridable ReadOnly Property Productshortname As String Implements IOrderDetailMeetingAttendanceView.Productshortname
            Get
                Return CStr(Getter("Productshortname"))
            End Get
        End Property

        Public Overridable ReadOnly Property Parentshortname As String Implements IOrderDetailMeetingAttendanceView.Parentshortname
            Get
                Return CStr(Getter("Parentshortname"))
            End Get
        End Property

        Public Overridable ReadOnly Property FirstName As String Implements IOrderDetailMeetingAttendanceView.FirstName
            Get
                Return CStr(Getter("FirstName"))
            End Get
        End Property

        Public Overridable ReadOnly Property LastName As String Implements IOrderDetailMeetingAttendanceView.LastName
            Get
                Return CStr(Getter("LastName"))
            End Get
        End Property

        Public Overridable ReadOnly Property LastFirstName As String Implements IOrderDetailMeetingAttendanceView.LastFirstName
            Get
                Return CStr(Getter("LastFirstName"))
            End Get
        End Property

        Public Overridable ReadOnly Property AttendanceFlag As Boolean Implements IOrderDetailMeetingAttendanceView.AttendanceFlag
            Get
                ' CBool maps Nothing to False. A string such as "True" converts, but an unparsable
                ' string throws InvalidCastException.
                Return CBool(Getter("AttendanceFlag"))
            End Get
        End Property

        Public Overridable ReadOnly Property RateStructure As ICode Implements IOrderDetailMeetingAttendanceView.RateStructure
            Get
                ' CType to ICode lets Nothing pass through unchanged. It throws
                ' InvalidCastException if Getter returns an object that does not implement ICode.
                ' The same holds for RateCode, ProductTypeCode and GradeCode.
                Return CType(Getter("RateStructure"), ICode)
            End Get
        End Property

        Public ReadOnly Property RateStructureString As String
            Get
                ' Reads the same RateStructure column but passes True as Getter's second argument
                ' and converts with CStr. This property is not Overridable, is outside the
                ' interface, and is absent from the PropertyDescriptors name list.
                Return CStr(Getter("RateStructure", True))
            End Get
        End Property

        Public Overridable ReadOnly Property RateCode As ICode Implements IOrderDetailMeetingAttendanceView.RateCode
            Get
                Return CType(Getter("RateCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property RateCodeString As String
            Get
                ' Same pattern as RateStructureString, applied to the RateCode column.
                Return CStr(Getter("RateCode", True))
            End Get
        End Property

        Public Overridable ReadOnly Property Employer As String Implements IOrderDetailMeetingAttendanceView.Employer
            Get
                Return CStr(Getter("Employer"))
            End Get
        End Property

        Public Overridable ReadOnly Property Orderdate As Date Implements IOrderDetailMeetingAttendanceView.Orderdate
            Get
                ' CDate maps Nothing to Date.MinValue. A string is parsed using the current
                ' culture, so the same text may convert differently on another machine.
                Return CDate(Getter("Orderdate"))
            End Get
        End Property

        Public Overridable ReadOnly Property Balancedue As String Implements IOrderDetailMeetingAttendanceView.Balancedue
            Get
                ' Returned as String, not Decimal, so callers receive whatever text form CStr
                ' produces from the stored value.
                Return CStr(Getter("Balancedue"))
            End Get
        End Property

        Public Overridable ReadOnly Property Ordernumber_lineno As String Implements IOrderDetailMeetingAttendanceView.Ordernumber_lineno
            Get
                Return CStr(Getter("Ordernumber_lineno"))
            End Get
        End Property

        Public Overridable ReadOnly Property Registrantid As String Implements IOrderDetailMeetingAttendanceView.Registrantid
            Get
                Return CStr(Getter("Registrantid"))
            End Get
        End Property

        Public Overridable ReadOnly Property Employerid As String Implements IOrderDetailMeetingAttendanceView.Employerid
            Get
                Return CStr(Getter("Employerid"))
            End Get
        End Property

        Public Overridable ReadOnly Property ProductTypeCode As ICode Implements IOrderDetailMeetingAttendanceView.ProductTypeCode
            Get
                Return CType(Getter("ProductTypeCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property ProductTypeCodeString As String
            Get
                ' Same pattern as RateStructureString, for ProductTypeCode.
                Return CStr(Getter("ProductTypeCode", True))
            End Get
        End Property

        Public Overridable ReadOnly Property TranscriptCreatedFlag As Boolean Implements IOrderDetailMeetingAttendanceView.TranscriptCreatedFlag
            Get
                Return CBool(Getter("TranscriptCreatedFlag"))
            End Get
        End Property

        Public Overridable ReadOnly Property OrderInfo As IOrderDetail Implements IOrderDetailMeetingAttendanceView.OrderInfo
            Get
                ' Cast to IOrderDetail the same way the ICode properties are cast. OrderInfo is
                ' not in the PropertyDescriptors name list, so Sort places it among the
                ' alphabetical trailing entries.
                Return CType(Getter("OrderInfo"), IOrderDetail)
            End Get
        End Property

        Public Overridable ReadOnly Property ProductInfo As IProduct Implements IOrderDetailMeetingAttendanceView.ProductInfo
            Get
                ' ProductInfo, like OrderInfo, is missing from the name list and ends up among the
                ' alphabetically sorted trailing descriptors.
                Return CType(Getter("ProductInfo"), IProduct)
            End Get
        End Property

        Public Overridable ReadOnly Property GradeCode As ICode Implements IOrderDetailMeetingAttendanceView.GradeCode
            Get
                Return CType(Getter("GradeCode"), ICode)
            End Get
        End Property

        Public ReadOnly Property GradeCodeString As String
            Get
                ' Same pattern as RateStructureString, for GradeCode.
                Return CStr(Getter("GradeCode", True))
            End Get
        End Property

        Public Overridable ReadOnly Property ExamID As String Implements IOrderDetailMeetingAttendanceView.ExamID
            Get
                Return CStr(Getter("ExamID"))
            End Get
        End Property

        Public Overridable ReadOnly Property ProgramID As String Implements IOrderDetailMeetingAttendanceView.ProgramID
            Get
                Return CStr(Getter("ProgramID"))
            End Get
        End Property

        Public Overridable ReadOnly Property CourseCode As String Implements IOrderDetailMeetingAttendanceView.CourseCode
            Get
                Return CStr(Getter("CourseCode"))
            End Get
        End Property

        Public Overridable ReadOnly Property ExamCode As String Implements IOrderDetailMeetingAttendanceView.ExamCode
            Get
                Return CStr(Getter("ExamCode"))
            End Get
        End Property

        Public Overridable ReadOnly Property ProgramTitle As String Implements IOrderDetailMeetingAttendanceView.ProgramTitle
            Get
                Return CStr(Getter("ProgramTitle"))
            End Get
        End Property

        Public Overridable ReadOnly Property LocationName As String Implements IOrderDetailMeetingAttendanceView.LocationName
            Get
                Return CStr(Getter("LocationName"))
            End Get
        End Property

        Public Overridable ReadOnly Property StartDate As Date Implements IOrderDetailMeetingAttendanceView.StartDate
            Get
                Return CDate(Getter("StartDate"))
            End Get
        End Property

        Public Overridable ReadOnly Property EndDate As Date Implements IOrderDetailMeetingAttendanceView.EndDate
            Get
                Return CDate(Getter("EndDate"))
            End Get
        End Property

        Public Overridable ReadOnly Property TestCode As String Implements IOrderDetailMeetingAttendanceView.TestCode
            Get
                Return CStr(Getter("TestCode"))
            End Get
        End Property

        Public Overridable ReadOnly Property MtgStartDate As Date Implements IOrderDetailMeetingAttendanceView.MtgStartDate
            Get
                ' MtgStartDate and MtgEndDate read their own columns, separate from StartDate and
                ' EndDate, with the same CDate conversion.
                Return CDate(Getter("MtgStartDate"))
            End Get
        End Property

        Public Overridable ReadOnly Property MtgEndDate As Date Implements IOrderDetailMeetingAttendanceView.MtgEndDate
            Get
                Return CDate(Getter("MtgEndDate"))
            End Get
        End Property

        Public Shared Function PropertyDescriptors() As PropertyDescriptorCollection
            Dim attributes As Attribute()
            Dim descriptors As PropertyDescriptorCollection
            ' A VB array bound is the last index, so New String(36) holds 37 slots, filled as
            ' indexes 0 through 36. Adding a column means raising this bound and appending a name.
            ' A skipped slot stays Nothing.
            Dim names As String() = New String(36) {}
            ' Holds exactly one attribute, set just before the descriptor lookup.
            attributes = New Attribute(0) {}
            names(0) = "OrganizationId"
            names(1) = "OrganizationUnitId"
            names(2) = "OrderNumber"
            names(3) = "OrderLineNumber"
            names(4) = "ProductId"
            names(5) = "ProductCode"
            names(6) = "ParentProduct"
            names(7) = "ShipMasterCustomerId"
            names(8) = "ShipSubCustomerId"
            names(9) = "Productshortname"
            names(10) = "Parentshortname"
            names(11) = "FirstName"
            names(12) = "LastName"
            names(13) = "LastFirstName"
            names(14) = "AttendanceFlag"
            names(15) = "RateStructure"
            names(16) = "RateCode"
            names(17) = "Employer"
            names(18) = "Orderdate"
            names(19) = "Balancedue"
            names(20) = "Ordernumber_lineno"
            names(21) = "Registrantid"
            names(22) = "Employerid"
            names(23) = "ProductTypeCode"
            names(24) = "TranscriptCreatedFlag"
            names(25) = "GradeCode"
            names(26) = "ExamID"
            names(27) = "ProgramID"
            names(28) = "CourseCode"
            names(29) = "ExamCode"
            names(30) = "ProgramTitle"
            names(31) = "LocationName"
            names(32) = "StartDate"
            names(33) = "EndDate"
            names(34) = "TestCode"
            names(35) = "MtgStartDate"
            names(36) = "MtgEndDate"
            ' BindableAttribute(True) is the only attribute passed to TypeCache.GetProperties
            ' along with the type.
            attributes(0) = New BindableAttribute(True)
            ' The type comes from GetAPITypeForInterface applied to the interface, not from
            ' GetType of this class. Descriptors therefore follow whatever type that call maps the
            ' interface to.
            descriptors = [Global].App.TypeCache.GetProperties([Global].App.GetAPITypeForInterface(GetType(IOrderDetailMeetingAttendanceView)), attributes)
            ' PropertyDescriptorCollection.Sort(String()) puts the named properties first in array
            ' order, then sorts any others alphabetically. For example, OrganizationId comes first
            ' and MtgEndDate is 37th. Unlisted properties such as OrderInfo and ProductInfo follow
            ' after it.
            Return descriptors.Sort(names)
        End Function
    End Class
End Namespace
