' Models one palette swatch whose displayed colour is a Color value, and the CMYK and HSB
' subclasses keep their own model that is converted to sRGB and pushed into the base channels
' whenever it is set. The Lab subclass does the same through the D65 white point. The base channel
' setters rebuild the whole Color, so every channel write also makes alpha opaque. For XML, ARGB
' round-trips the Color as an A;R;G;B string. Save and Load wrap an XmlSerializer built for the
' base type, and the XmlInclude list lets subclass instances be written and read back as
' themselves.
Imports System.IO
Imports System.Xml.Serialization

''' <summary>
''' Swatch whose colour is held as a System.Drawing.Color. Subclasses keep another colour model
''' and derive the RGB channels from it. Only Name and ARGB are written to XML, with the
''' subclass's type and colour value for a subclass.
''' </summary>
<XmlInclude(GetType(PaletteColorCMYK)), XmlInclude(GetType(PaletteColorLab)), XmlInclude(GetType(PaletteColorHSB))>
Public Class PaletteColor
    ''' <summary>
    ''' A fresh Guid per instance. It is not serialised, so an object returned by Load gets a new id
    ''' rather than the one it had when saved.
    ''' </summary>
    Private _id As Guid = Guid.NewGuid()
    Public Sub New()
        _Color = Color.Black
        ' Color.Black.Name is "Black", so a new swatch is named after its colour until a caller
        ' renames it.
        _Name = _Color.Name
    End Sub
    <XmlIgnore>
    Public ReadOnly Property UniqueId As Guid
        Get
            Return _id
        End Get
    End Property
    ''' <summary>
    ''' The numeric codes are explicit, and 9 has no member, so casting 9 to this enum yields an
    ''' unnamed value.
    ''' </summary>
    Public Enum AcoColorTypeEnum
        RGB = 0
        HSB = 1
        CMYK = 2
        Pantone = 3
        Focoltone = 4
        Trumatch = 5
        Toyo88Colorfinder1050 = 6
        Lab = 7
        Grayscale = 8
        HKS = 10
    End Enum

    ''' <summary>
    ''' Each subclass overrides this to report its own model.
    ''' </summary>
    Public Overridable ReadOnly Property AcoColorType As AcoColorTypeEnum
        Get
            Return AcoColorTypeEnum.RGB
        End Get
    End Property
    ''' <summary>
    ''' True for the base, CMYK and HSB, and only PaletteColorLab returns False here, as it alone
    ''' returns True from IsLab.
    ''' </summary>
    Public Overridable ReadOnly Property IsRGB As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overridable ReadOnly Property IsLab As Boolean
        Get
            Return False
        End Get
    End Property
    <XmlIgnore>
    Public Property Color As Color
    <XmlIgnore>
    Public Property PaletteName As String
    Public Property Name As String
    ''' <summary>
    ''' Weighted sum with weights 39/50/11 adding to 100, so the result stays within 0..255. "/" is
    ''' floating division and CByte rounds, e.g. pure red gives 9945/100 = 99.45, which becomes 99,
    ''' and white gives 25500/100 = 255.
    ''' </summary>
    Public ReadOnly Property Intensity As Long
        Get
            Return CByte(((Green * 50L) + (Red * 39L) + (Blue * 11L)) / 100)
        End Get
    End Property
    ''' <summary>
    ''' Serialised form of Color. Both directions go through the shared ToString/FromString pair, so
    ''' a malformed value in the XML becomes Black instead of failing deserialisation.
    ''' </summary>
    Public Property ARGB As String
        Get
            Return ToString(Color)
        End Get
        Set(value As String)
            Color = FromString(value)
        End Set
    End Property
    <XmlIgnore>
    Public Property Blue As Integer
        Get
            Return _Color.B
        End Get
        Set(value As Integer)
            ' The three-argument FromArgb sets alpha to 255, and And &HFF keeps only the low byte,
            ' so 256 becomes 0 and 300 becomes 44 rather than being clamped.
            Color = Color.FromArgb(Red, Green, value And &HFF)
        End Set
    End Property
    <XmlIgnore>
    Public Property Green As Integer
        Get
            Return _Color.G
        End Get
        Set(value As Integer)
            Color = Color.FromArgb(Red, value And &HFF, Blue)
        End Set
    End Property
    <XmlIgnore>
    Public Property Red As Integer
        Get
            Return _Color.R
        End Get
        Set(value As Integer)
            Color = Color.FromArgb(value And &HFF, Green, Blue)
        End Set
    End Property

    Public Overloads Shared Function ToString(Color As Color) As String
        ' Comparing with Nothing tests for the default empty Color, which is written as opaque
        ' black, "255;0;0;0", instead of all zeros.
        If Color = Nothing Then
            Color = System.Drawing.Color.Black
        End If
        ' Alpha comes first, e.g. opaque red gives "255;255;0;0", and FromString reads the fields
        ' back in this same order.
        Return String.Join(";", { _
                           Color.A.ToString(), _
                           Color.R.ToString(), _
                           Color.G.ToString(), _
                           Color.B.ToString()})
    End Function
    ''' <summary>
    ''' Returns the swatch's name, while the shared overload above formats a Color.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return _Name
    End Function
    Public Function ToColor() As Color
        ' Always opaque: the alpha held in Color, which ARGB can set below 255, is dropped here.
        Return Color.FromArgb(255, Red, Green, Blue)
    End Function
    Public Overloads Shared Function FromString(ColorString As String) As Color
        ' A null string, fewer than four fields, non-numeric text or a channel outside 0..255
        ' rejected by FromArgb all land in the Catch and yield Black. Fields after the fourth are
        ' ignored.
        Try
            Dim decode() As String = ColorString.Split(";"c)
            Return Color.FromArgb(CInt(decode(0)), CInt(decode(1)), CInt(decode(2)), CInt(decode(3)))
        Catch ex As Exception
            Return Drawing.Color.Black
        End Try
    End Function

    Public Overloads Shared Function Save(PaletteColor As PaletteColor, FileName As String) As Boolean
        ' Nothing converts to False in a Boolean function, so a null swatch reports failure
        ' without a message.
        If PaletteColor Is Nothing Then Return Nothing

        If String.IsNullOrEmpty(FileName) Then Return False

        Try
            ' Built for the base type in both Save and Load. A subclass instance is still written
            ' with its type marker because of the XmlInclude attributes, and deserialising it
            ' returns that subclass.
            Dim xs As New XmlSerializer(GetType(PaletteColor))
            ' StreamWriter creates the file or overwrites an existing one.
            Using tw As TextWriter = New StreamWriter(FileName)
                xs.Serialize(tw, PaletteColor)
                tw.Close()
            End Using
        Catch ex As Exception
            ' Write errors are shown to the user and not rethrown; the file is not saved.
            MessageBox.Show(ex.ToString(), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

        Return True

    End Function
    Public Overloads Shared Function Load(FileName As String) As PaletteColor
        If (String.IsNullOrEmpty(FileName)) Then Return Nothing
        ' A missing file is reported to the user and yields Nothing, as an empty name does
        ' silently.
        If Not My.Computer.FileSystem.FileExists(FileName) Then
            MessageBox.Show(String.Format(My.Resources.ResourceManager.GetString("MsgBox_FileNotFound"), FileName), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Dim xs As New XmlSerializer(GetType(PaletteColor))
        Dim palette As PaletteColor
        ' Unlike Save, read and deserialisation errors are not caught here and reach the caller.
        Using tr As TextReader = New StreamReader(FileName)
            palette = xs.Deserialize(tr)
            tr.Close()
        End Using

        Return palette

    End Function

End Class

''' <summary>
''' Keeps a CMYK value and mirrors it into the base RGB channels, and its shadowing channel setters
''' convert an edited RGB triple back to CMYK so both stay in step.
''' </summary>
Public Class PaletteColorCMYK
    Inherits PaletteColor
    Public Overrides ReadOnly Property AcoColorType As AcoColorTypeEnum
        Get
            Return AcoColorTypeEnum.CMYK
        End Get
    End Property
    Public Overrides ReadOnly Property IsLab As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property IsRGB As Boolean
        Get
            Return True
        End Get
    End Property
    Private _CMYK As CMYK
    Public Property CMYK As CMYK
        Get
            Return _CMYK
        End Get
        Set(value As CMYK)
            _CMYK = value
            ' Writes go to MyBase rather than Me, because the shadowing setters below call back
            ' into this setter and using them here would recurse without end.
            Dim RGB = ColorHelper.CMYKtosRGB(value.Cyan, value.Magenta, value.Yellow, value.Black)
            MyBase.Red = RGB.Red
            MyBase.Green = RGB.Green
            MyBase.Blue = RGB.Blue
        End Set
    End Property
    ''' <summary>
    ''' Overloads shadows rather than overrides, so a write made through a PaletteColor-typed
    ''' reference reaches the base setter and changes Color without touching CMYK.
    ''' </summary>
    Public Overloads Property Red As Integer
        Get
            Return MyBase.Red
        End Get
        Set(value As Integer)
            ' Rebuilds CMYK from the new triple, and the CMYK setter then rederives all three
            ' channels, so the stored channels are the round-tripped values.
            Me.CMYK = ColorHelper.sRGBtoCMYK(value, Me.Green, Me.Blue)
        End Set

    End Property
    Public Overloads Property Green As Integer
        Get
            Return MyBase.Green
        End Get
        Set(value As Integer)
            Me.CMYK = ColorHelper.sRGBtoCMYK(Me.Red, value, Me.Blue)
        End Set
    End Property
    Public Overloads Property Blue As Integer
        Get
            Return MyBase.Blue
        End Get
        Set(value As Integer)
            Me.CMYK = ColorHelper.sRGBtoCMYK(Me.Red, Me.Green, value)
        End Set
    End Property
End Class
''' <summary>
''' The colour is set through Lab, converted with the D65 white point. There are no shadowing
''' channel setters, so writing Red, Green or Blue changes Color but leaves Lab as it was.
''' </summary>
Public Class PaletteColorLab
    Inherits PaletteColor
    Public Overrides ReadOnly Property AcoColorType As AcoColorTypeEnum
        Get
            Return AcoColorTypeEnum.Lab
        End Get
    End Property
    Public Overrides ReadOnly Property IsLab As Boolean
        Get
            Return True
        End Get
    End Property
    Public Overrides ReadOnly Property IsRGB As Boolean
        Get
            Return False
        End Get
    End Property
    Private _Lab As CIELab
    Public Property Lab As CIELab
        Get
            Return _Lab
        End Get
        Set(value As CIELab)
            _Lab = value
            Dim RGB = ColorHelper.LabtosRGB(value.L, value.a, value.b, ColorHelper.WhitePointD65)
            ' Me.Red resolves to the base setter because this class does not shadow it, so there
            ' is no recursion. Each write rebuilds Color with alpha 255.
            Me.Red = RGB.Red
            Me.Green = RGB.Green
            Me.Blue = RGB.Blue
        End Set
    End Property
End Class
''' <summary>
''' Follows the CMYK subclass pattern with HSB as the stored model: MyBase writes in the setter, and
''' shadowing channel setters that convert back through sRGBtoHSB.
''' </summary>
Public Class PaletteColorHSB
    Inherits PaletteColor
    Public Overrides ReadOnly Property AcoColorType As AcoColorTypeEnum
        Get
            Return AcoColorTypeEnum.HSB
        End Get
    End Property
    Public Overrides ReadOnly Property IsLab As Boolean
        Get
            Return False
        End Get
    End Property
    Public Overrides ReadOnly Property IsRGB As Boolean
        Get
            Return True
        End Get
    End Property
    Private _HSB As HSB
    Public Property HSB As HSB
        Get
            Return _HSB
        End Get
        Set(value As HSB)
            _HSB = value
            Dim RGB = ColorHelper.HSBtosRGB(value)
            MyBase.Red = RGB.Red
            MyBase.Green = RGB.Green
            MyBase.Blue = RGB.Blue
        End Set
    End Property
    ''' <summary>
    ''' As in the CMYK subclass, writes through a base-typed reference bypass this and leave HSB
    ''' unchanged.
    ''' </summary>
    Public Overloads Property Red As Integer
        Get
            Return MyBase.Red
        End Get
        Set(value As Integer)
            Me.HSB = ColorHelper.sRGBtoHSB(value, Me.Green, Me.Blue)
        End Set

    End Property
    Public Overloads Property Green As Integer
        Get
            Return MyBase.Green
        End Get
        Set(value As Integer)
            Me.HSB = ColorHelper.sRGBtoHSB(Me.Red, value, Me.Blue)
        End Set
    End Property
    Public Overloads Property Blue As Integer
        Get
            Return MyBase.Blue
        End Get
        Set(value As Integer)
            Me.HSB = ColorHelper.sRGBtoHSB(Me.Red, Me.Green, value)
        End Set
    End Property
End Class
