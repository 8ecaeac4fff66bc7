''' <summary>
''' Root of the element hierarchy, holding the caption, description, health state, install date,
''' name and status shared by every derived element. HealthState is a raw number with an enum view
''' over the same field. Status is kept as text, and its enum view converts by member name instead
''' of by number. The enum views carry XmlIgnore, so only HealthState and Status travel through XML
''' serialization.
''' </summary>
<System.CLSCompliant(False)> Public Class CIM_ManagedSystemElement

    Private captionField As String

    Private descriptionField As String

    Private healthStateField As UShort

    Private installDateField As Date

    Private nameField As String

    Private statusField As String

    Public Property Caption() As String
        Get
            Return Me.captionField
        End Get
        Set(value As String)
            Me.captionField = value
        End Set
    End Property

    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set(value As String)
            Me.descriptionField = value
        End Set
    End Property

    Public Property HealthState() As UShort
        Get
            Return Me.healthStateField
        End Get
        Set(value As UShort)
            Me.healthStateField = value
        End Set
    End Property

    <Xml.Serialization.XmlIgnore()> _
    Public Property HealthStateAsEnum() As HealthStateEnum
        Get
            ' Health values are multiples of 5 from 0 to 30; anything else, such as 7, casts to an
            ' unnamed value without error.
            Return CType(Me.healthStateField, HealthStateEnum)
        End Get
        Set(value As HealthStateEnum)
            Me.healthStateField = CType(value, System.UInt16)
        End Set
    End Property

    Public Property InstallDate() As Date
        Get
            Return Me.installDateField
        End Get
        Set(value As Date)
            Me.installDateField = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(value As String)
            Me.nameField = value
        End Set
    End Property

    Public Property Status() As String
        Get
            Return Me.statusField
        End Get
        Set(value As String)
            Me.statusField = value
        End Set
    End Property

    ''' <summary>
    ''' Status is stored as text, so a read parses the member name case-sensitively, without its
    ''' spaces ("Pred Fail" is PredFail). Nothing or an empty string reads as Unknown; an unknown
    ''' name shows a message box and returns Unknown. A numeric string such as "3" parses to
    ''' Unknown. A write stores the member name.
    ''' </summary>
    <Xml.Serialization.XmlIgnore()> _
    Public Property StatusAsEnum() As StatusEnum
        Get
            Try
                Return CType([Enum].Parse(GetType(StatusEnum), If(String.IsNullOrEmpty(Status), StatusEnum.Unknown.ToString(), Status.Replace(" ", ""))), StatusEnum)
            Catch ex As Exception
                ' The message box is modal, so the getter returns Unknown only after the user
                ' closes it.
                MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return StatusEnum.Unknown
            End Try
        End Get
        Set(value As StatusEnum)
            ' Writes the member name, so PredFail is stored as "PredFail". A value with no member
            ' is stored as its digits: 20 becomes "20" and reads back as the unnamed value 20 with
            ' no message box.
            Me.Status = value.ToString()
        End Set
    End Property

    Public Enum HealthStateEnum As UShort

        Unknown = 0

        OK = 5

        DegradedWarning = 10

        MinorFailure = 15

        MajorFailure = 20

        CriticalFailure = 25

        NonRecoverableError = 30
    End Enum

    ''' <summary>
    ''' No underlying type is given, so members are Integer; Error is bracketed because it is a
    ''' Visual Basic keyword.
    ''' </summary>
    Public Enum StatusEnum

        OK = 0

        [Error] = 1

        Degraded = 2

        Unknown = 3

        PredFail = 4

        Starting = 5

        Stopping = 6

        Service = 7

        Stressed = 8

        NonRecover = 9

        NoContact = 10

        LostComm = 11
    End Enum
End Class
