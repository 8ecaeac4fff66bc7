<System.Serializable()> _
Public Class Palette


    Public Sub New()
    End Sub

    ''' <summary>
    ''' This is the largest value a uint16 field can hold (65535). It caps the colour count and
    ''' every 16-bit field.
    ''' </summary>
    Private Const MaxUnsignedShortValue As Integer = &HFFFF

    ''' <summary>
    ''' Gets or sets the file name from which the palette was loaded.
    ''' </summary>
    ''' <value>A <see cref="System.String"/> containing the file name of the file from which the
    ''' palette was loaded, without the parent directory path.</value>
    Public Property FileName() As String

    ''' <summary>
    ''' Gets a count of the color values in the palette.
    ''' </summary>
    ''' <value><see cref="System.Int32"/> value representing how many colors are in the palette.</value>
    <System.Xml.Serialization.XmlIgnore()> _
    Public ReadOnly Property ColorCount() As Integer
        Get
            Return Colors.Count
        End Get
    End Property


    ''' <summary>
    ''' Holds the colors of the palette.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnore()> _
    Public Property Colors() As Dictionary(Of Integer, PaletteColor)
        Get
            ' The getter never returns Nothing. Setting Nothing just makes the next read create a
            ' new empty dictionary.
            If _PaletteColor Is Nothing Then
                _PaletteColor = New Dictionary(Of Integer, PaletteColor)
            End If
            Colors = _PaletteColor
        End Get
        Set(ByVal Dict As Dictionary(Of Integer, PaletteColor))
            _PaletteColor = Dict
        End Set
    End Property
    Private _PaletteColor As Dictionary(Of Integer, PaletteColor)


    ''' <summary>
    ''' Gets or sets a specific <see cref="PaletteColor"/> by its index.
    ''' </summary>
    ''' <param name="Index">The index value of the color to access.</param>
    ''' <value>Color value at selected index.</value>
    <System.Xml.Serialization.XmlIgnore()> _
    Default Public Property Color(ByVal Index As Integer) As PaletteColor
        Get
            Dim retVal As PaletteColor = Nothing
            Me.Colors.TryGetValue(Index, retVal)
            Return retVal
        End Get
        Set(ByVal value As PaletteColor)
            ' Assigning to an existing index replaces its colour instead of throwing on a
            ' duplicate key.
            If Me.Colors.ContainsKey(Index) AndAlso Not Me.Colors.Remove(Index) Then
                Throw New Exception(String.Format("Failed to remove element at '{0}'.", Index))
            Else
                Me.Colors.Add(Index, value)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the array of palette colors.
    ''' </summary>
    Public Property ArrayOfColors() As PaletteColor()
        Get
            Dim Count As Integer
            ' The array follows dictionary enumeration order. An empty palette gives an empty
            ' array.
            Dim retVal(Me.Colors.Count - 1) As PaletteColor
            Count = 0
            For Each KVP As KeyValuePair(Of Integer, PaletteColor) In Me.Colors
                retVal(Count) = KVP.Value
                Count += 1
            Next
            Return retVal
        End Get
        Set(ByVal value As PaletteColor())
            ' This property is what the XML holds, because Colors, Color and ColorCount are
            ' ignored by the serializer. Loading renumbers the keys from 0 in array order, so the
            ' original keys are not kept.
            Me.Colors = New Dictionary(Of Integer, PaletteColor)
            For Each P As PaletteColor In value
                Me.Colors.Add(Me.Colors.Count, P)
            Next
        End Set
    End Property

    ''' <summary>
    ''' Saves the palette.
    ''' </summary>
    Public Shared Function Save(ByVal Palette As Palette, ByVal FileName As String, ByVal OverWrite As Boolean) As Boolean

        If Palette Is Nothing Then Return False

        If String.IsNullOrEmpty(FileName) Then Return False

        If My.Computer.FileSystem.FileExists(FileName) Then
            ' The old file is deleted first, and kept when it may not be overwritten.
            If OverWrite Then
                'Remove existing file
                My.Computer.FileSystem.DeleteFile(FileName)
            Else
                Return False
            End If
        End If
        Try
            ' XmlSerializer writes only the public read/write properties that are not ignored:
            ' FileName, ArrayOfColors, Description and Name.
            Dim writer As New System.Xml.Serialization.XmlSerializer(GetType(Palette))
            Using textWriter As System.IO.TextWriter = New System.IO.StreamWriter(FileName)
                writer.Serialize(textWriter, Palette)
                textWriter.Close()
            End Using
        Catch ex As Exception
            MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
        Return True
    End Function

    Private Shared Sub WriteUint16(ByVal fs As System.IO.FileStream, ByVal Value As KnownVersion)
        ' Only versions 1 and 2 may be written as a header.
        If Value <> KnownVersion.V1 And Value <> KnownVersion.V2 Then
            Throw New ArgumentOutOfRangeException("Value")
        End If
        ' Write the file header
        fs.WriteByte(CByte((CInt(Value) >> 8) And &HFF))
        fs.WriteByte(CByte((CInt(Value) >> 0) And &HFF))
    End Sub

    Private Shared Sub WriteUint16(ByVal fs As System.IO.FileStream, ByVal Value As Integer)
        If Value > MaxUnsignedShortValue Then Throw New ArgumentOutOfRangeException(String.Format("Value should not be greater than '{0}'.", MaxUnsignedShortValue))

        fs.WriteByte(CByte((Value >> 8) And &HFF))
        fs.WriteByte(CByte((Value >> 0) And &HFF))
    End Sub

    Private Shared Sub WriteAcoColorType(ByVal fs As System.IO.FileStream, ByVal Value As PaletteColor)
        ' This value ( 0 = RGB ) specifies the method of specifying color/intensity(in this case RGB). 
        fs.WriteByte(CByte((CInt(Value.AcoColorType) >> 8) And &HFF))
        fs.WriteByte(CByte((CInt(Value.AcoColorType) >> 0) And &HFF))
    End Sub

    Private Shared Sub WriteRGBColor(ByVal fs As System.IO.FileStream, ByVal Value As PaletteColor)
        ' The colour components: Red, Green, Blue, Unused scaled from (0-255) to (0-65535) 
        ' 2 bytes each
        Dim bytes() As Byte
        Dim RedUSI, GreenUSI, BlueUSI As UInt16
        ' For example, 128 / 255 * 65535 = 32896. Reading scales back to exactly 128.
        RedUSI = CUShort(Value.Red / 255 * 65535)
        bytes = BitConverter.GetBytes(RedUSI)
        ' BitConverter returns host byte order, which is little-endian on Windows x86/x64. Writing
        ' bytes(1) first makes each component big-endian as the file format requires.
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        GreenUSI = CUShort(Value.Green / 255 * 65535)
        bytes = BitConverter.GetBytes(GreenUSI)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        BlueUSI = CUShort(Value.Blue / 255 * 65535)
        bytes = BitConverter.GetBytes(BlueUSI)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        ' add 0 at the end of the record, 2 chars at the end
        fs.WriteByte(0) : fs.WriteByte(0)
    End Sub

    Private Shared Sub WriteHSBColor(ByVal fs As System.IO.FileStream, ByVal Value As PaletteColorHSB)
        ' The colour components: Hue, Saturation, Brightness, Unused scaled to (0-65535)
        Dim hsbValue As HSB = Value.HSB
        Dim bytes() As Byte
        '
        Dim xHue As UInt16 = CUShort((hsbValue.Hue / 360D) * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xHue)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        Dim xSaturation As UInt16 = CUShort(hsbValue.Saturation * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xSaturation)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        Dim xBrightness As UInt16 = CUShort(hsbValue.Brightness * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xBrightness)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        ' add 0 at the end of the record, 2 chars at the end
        fs.WriteByte(0) : fs.WriteByte(0)
    End Sub

    Private Shared Sub WriteCMYKColor(ByVal fs As System.IO.FileStream, ByVal Value As PaletteColorCMYK)
        ' The colour components: Cyan, Magenta, Yellow, Black scaled to (0-65535), where 0 means 100% ink
        Dim cmykValue As CMYK = Value.CMYK
        Dim bytes() As Byte
        '
        Dim xCyan As UInt16 = CUShort((1D - cmykValue.Cyan) * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xCyan)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        Dim xMagenta As UInt16 = CUShort((1D - cmykValue.Magenta) * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xMagenta)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        Dim xYellow As UInt16 = CUShort((1D - cmykValue.Yellow) * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xYellow)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        Dim xBlack As UInt16 = CUShort((1D - cmykValue.Black) * UInt16.MaxValue)
        bytes = BitConverter.GetBytes(xBlack)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
    End Sub

    Private Shared Sub WriteLabColor(ByVal fs As System.IO.FileStream, ByVal Value As PaletteColorLab)
        Dim LabaStar As Int16
        Dim Labb As Int16
        Dim labValue As CIELab = Value.Lab
        Dim bytes() As Byte
        ' The colour components: L* (0...100), a (-128...127), b (-128...127), each multiplied by 100
        Dim xL As UInt16 = CUShort(labValue.L * 100)
        bytes = BitConverter.GetBytes(xL)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        LabaStar = CShort(labValue.a * 100)
        bytes = BitConverter.GetBytes(LabaStar)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        '
        Labb = CShort(labValue.b * 100)
        bytes = BitConverter.GetBytes(Labb)
        fs.WriteByte(bytes(1)) : fs.WriteByte(bytes(0))
        ' add 0 at the end of the record, 2 chars at the end
        fs.WriteByte(0) : fs.WriteByte(0)
    End Sub

    Private Shared Sub WriteGrayScaleColor(ByVal fs As System.IO.FileStream, ByVal Value As PaletteColor)
        ' The gray component is scaled from (0 - 255) to (0 - 10000) 
        Dim Gray As UInt16 = CUShort(Value.Red / 255 * 10000)
        Dim bytes() As Byte = BitConverter.GetBytes(Gray)
        fs.WriteByte(bytes(1))
        fs.WriteByte(bytes(0))
        ' Filling the record with 0 values, the record has to be 10 bytes
        fs.WriteByte(0) : fs.WriteByte(0) : fs.WriteByte(0)
        fs.WriteByte(0) : fs.WriteByte(0) : fs.WriteByte(0)
    End Sub

    ''' <summary>
    ''' Version 1 records get no name, so they stay exactly 10 bytes, which the reader's skip logic
    ''' depends on.
    ''' </summary>
    Private Shared Sub WriteColorName(ByVal fs As System.IO.FileStream, ByVal K As KnownVersion, ByVal Value As PaletteColor)
        ' Name of color is stored in the following format:
        ' uint32 length of UNICODE string
        ' uint16  UNICODE string
        If K = KnownVersion.V2 Then
            Dim bytes() As Byte = System.Text.Encoding.BigEndianUnicode.GetBytes(Value.Name)
            ' The length is counted in UTF-16 code units including the terminating null written
            ' below. For example, "Red" is 6 bytes, giving (6 + 2) >> 1 = 4.
            Dim uint32Length As Integer = (bytes.Length + 2) >> 1
            fs.WriteByte((uint32Length >> 24) And &HFF)
            fs.WriteByte((uint32Length >> 16) And &HFF)
            fs.WriteByte((uint32Length >> 8) And &HFF)
            fs.WriteByte((uint32Length >> 0) And &HFF)
            For Each B As Byte In bytes
                fs.WriteByte(B)
            Next
            fs.WriteByte(&H0)
            fs.WriteByte(&H0)
        End If
    End Sub


    Private Overloads Shared Function Write(ByVal fs As System.IO.FileStream, ByVal pal As Palette, ByVal v As KnownVersion) As Boolean
        If fs Is Nothing Then Throw New ArgumentNullException("fs")
        If pal Is Nothing Then Throw New ArgumentNullException("pal")
        ' Write the file header
        WriteUint16(fs, v)
        ' The count fits in a uint16 because SaveAcoPalette rejects larger palettes before
        ' writing.
        WriteUint16(fs, pal.ColorCount)
        'In ASE format this is:
        'uint16 Color space model. Usual ones would be 1=CMYK, 2=RGB but there are alot more and obscure ones.
        'uint16 Color value component 1
        'uint16 Color value component 2
        'uint16 Color value component 3
        'uint16 Color value component 4
        'uint16 Tint indicator. Usually 0, 1 for spot-colors          
        For Each C As PaletteColor In pal.Colors.Values
            ' Write the fix-header of a color record
            WriteAcoColorType(fs, C)
            ' Write the component data for each type of colorspace
            Select Case C.AcoColorType
                Case PaletteColor.AcoColorTypeEnum.RGB
                    WriteRGBColor(fs, C)
                Case PaletteColor.AcoColorTypeEnum.HSB
                    WriteHSBColor(fs, DirectCast(C, PaletteColorHSB))
                Case PaletteColor.AcoColorTypeEnum.CMYK
                    WriteCMYKColor(fs, DirectCast(C, PaletteColorCMYK))
                Case PaletteColor.AcoColorTypeEnum.Pantone
                    Throw New Exception("Pantone defined colors not supported in ASE files.")
                Case PaletteColor.AcoColorTypeEnum.Focoltone
                    Throw New Exception("Focoltone defined colors not supported in ASE files.")
                Case PaletteColor.AcoColorTypeEnum.Trumatch
                    Throw New Exception("Trumatch defined colors not supported in ASE files.")
                Case PaletteColor.AcoColorTypeEnum.Toyo88Colorfinder1050
                    Throw New Exception("Toyo 88 Colorfinder 1050 defined colors not supported in ASE files.")
                Case PaletteColor.AcoColorTypeEnum.Lab
                    WriteLabColor(fs, DirectCast(C, PaletteColorLab))
                Case PaletteColor.AcoColorTypeEnum.Grayscale
                    WriteGrayScaleColor(fs, C)
                Case PaletteColor.AcoColorTypeEnum.HKS
                    Throw New Exception("HKS defined colors not supported in ASE files.")
                Case Else
                    Throw New Exception(String.Format("Unknown colour type '{0}'.", C.AcoColorType))
            End Select
            ' Write the name of color
            WriteColorName(fs, v, C)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Saves the selected <see cref="Palette"/> in the Adobe Color Swatch (ACO) palette file format.
    ''' </summary>
    ''' <param name="Palette">The <see cref="Palette"/> to save.</param>
    ''' <param name="FileName">The name of the file.</param>
    ''' <remarks><para>ACO file format is described in the following document:</para>
    ''' <para>http://www.adobe.com/devnet-apps/photoshop/fileformatashtml/#50577411_filecompression</para></remarks>
    Public Shared Function SaveAcoPalette(ByVal FileName As String, ByVal Palette As Palette) As Boolean
        If Palette Is Nothing Then
            Throw New ArgumentNullException("pal")
        ElseIf Palette.ColorCount > MaxUnsignedShortValue Then
            Throw New ArgumentOutOfRangeException(String.Format("The number of color values in the palette should not be greater than {0}.", MaxUnsignedShortValue))
        End If
        ' CreateNew throws if the file already exists. That exception, like any failure opening
        ' the stream, is raised outside the Try and reaches the caller instead of the message box.
        Using fs As New System.IO.FileStream(FileName, System.IO.FileMode.CreateNew, System.IO.FileAccess.Write)
            Try
                ' A version-1 file is written for legacy compatibility.
                Dim Result As Boolean = Write(fs, Palette, KnownVersion.V1)
                ' A version-2 file is written for backward compatibility.
                Result = Write(fs, Palette, KnownVersion.V2)
                Return True
            Catch ex As Exception
                MessageBox.Show(ex.ToString, My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
        End Using
    End Function

    Private Shared Function ReadAseRgbColor(ByVal fs As System.IO.FileStream) As PaletteColor
        Dim bytes(1) As Byte
        fs.Read(bytes, 0, 2)
        Dim ur As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim ug As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim ub As UInt16 = bytes(0) * 256 + bytes(1)
        'CIF ColorType is ("0x00 0x00")
        fs.Position += 2
        Dim R As New PaletteColor
        R.Red = CInt(ur / UInt16.MaxValue * 255)
        R.Green = CInt(ug / UInt16.MaxValue * 255)
        R.Blue = CInt(ub / UInt16.MaxValue * 255)
        Return R
    End Function

    Private Shared Function ReadAseHsbColor(ByVal fs As System.IO.FileStream) As PaletteColorHSB
        Dim bytes(1) As Byte
        fs.Read(bytes, 0, 2)
        Dim uHue As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim uSaturation As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim uBrightness As UInt16 = bytes(0) * 256 + bytes(1)
        'CIF ColorType is ("0x00 0x00")
        fs.Position += 2
        Dim R As New PaletteColorHSB
        ' Hue is scaled back to degrees (0 to 360). Saturation and brightness are scaled back to 0
        ' to 1.
        R.HSB = New HSB With {.Hue = CDec(uHue / UInt16.MaxValue * 360),
                              .Saturation = CDec(uSaturation / UInt16.MaxValue),
                              .Brightness = CDec(uBrightness / UInt16.MaxValue)}
        Return R
    End Function

    Private Shared Function ReadAseCmykColor(ByVal fs As System.IO.FileStream) As PaletteColorCMYK
        Dim bytes(1) As Byte
        fs.Read(bytes, 0, 2)
        Dim uCyan As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim uMagenta As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim uYellow As UInt16 = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        Dim uBlack As UInt16 = bytes(0) * 256 + bytes(1)
        Dim R As New PaletteColorCMYK
        ' A stored 0 means full ink, so each value is inverted back. For example, 0 gives 1.0.
        R.CMYK = New CMYK With {.Cyan = CDec(1 - (uCyan / UInt16.MaxValue)),
                                .Magenta = CDec(1 - (uMagenta / UInt16.MaxValue)),
                                .Yellow = CDec(1 - (uYellow / UInt16.MaxValue)),
                                .Black = CDec(1 - (uBlack / UInt16.MaxValue))}
        Return R
    End Function

    Private Shared Function ReadAseLabColor(ByVal fs As System.IO.FileStream) As PaletteColorLab
        Dim bytes(1) As Byte
        Dim ul As UInt16, ua As UInt16, ub As UInt16
        '
        fs.Read(bytes, 0, 2)
        ul = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        ua = bytes(0) * 256 + bytes(1)
        fs.Read(bytes, 0, 2)
        ub = bytes(0) * 256 + bytes(1)
        'CIF ColorType is ("0x00 0x00")
        fs.Position += 2
        ' L is stored unsigned as L * 100. For example, 5000 gives 50.00.
        Dim L As Decimal = CDec(ul) / 100D
        ' Decodes a 16-bit two's-complement value. For example, 0xFF38 Xor 0xFFFF is 199, plus 1
        ' is 200, so it gives -200 / 100 = -2.00. 0x8000 gives 32768, which still fits CUShort.
        Dim a As Decimal = If((ua And &H8000) > 0, -1D * CUShort((ua Xor MaxUnsignedShortValue) + 1), CDec(ua)) / 100D
        Dim b As Decimal = If((ub And &H8000) > 0, -1D * CUShort((ub Xor MaxUnsignedShortValue) + 1), CDec(ub)) / 100D
        Dim R As New PaletteColorLab
        R.Lab = New CIELab(L, a, b)
        Return R
    End Function

    Private Shared Function ReadAseGreyScaleColor(ByVal fs As System.IO.FileStream) As PaletteColor
        Dim bytes(1) As Byte
        '
        fs.Read(bytes, 0, 2)
        ' Valid grey values (0 to 10000) fit Int16. Above 32767 the assignment throws
        ' OverflowException, which LoadAcoPalette does not catch.
        Dim value As Int16 = bytes(0) * 256 + bytes(1)
        ' Skip 6 bytes. The ASE file is defined as 10 bytes per record.
        fs.Position += 6
        Dim R As New PaletteColor
        ' For example, 5000 / 10000 * 255 = 127.5, which CInt rounds to even, giving 128.
        R.Red = CInt(value / 10000 * 255)
        R.Green = CInt(value / 10000 * 255)
        R.Blue = CInt(value / 10000 * 255)
        Return R
    End Function

    Private Shared Function ReadKnownVersion(ByVal fs As System.IO.FileStream) As KnownVersion
        Dim buf(1) As Byte
        fs.Read(buf, 0, 2)
        ' Any number is cast without checking. An unknown version only fails later in
        ' ReadAseColorName, and that exception is not caught here.
        Return CType(CUShort(256 * buf(0) + buf(1)), KnownVersion)
    End Function

    Private Shared Function ReadGenericUInt16(ByVal fs As System.IO.FileStream) As UInt16
        Dim buf(1) As Byte
        fs.Read(buf, 0, 2)
        Return CUShort(256 * buf(0) + buf(1))
    End Function

    Private Shared Function ReadAcoColorType(ByVal fs As System.IO.FileStream) As PaletteColor.AcoColorTypeEnum
        Dim buf(1) As Byte
        fs.Read(buf, 0, 2)
        Return CType(CUShort(CInt(buf(0)) * 256 + CInt(buf(1))), PaletteColor.AcoColorTypeEnum)
    End Function

    Private Shared Function ReadAseColorName(ByVal fs As System.IO.FileStream, ByVal v As KnownVersion, ByVal PaletteColorIndex As Integer) As String
        Dim length As Integer
        If v = KnownVersion.V1 Then
            ' Version 1 records carry no name, so a name is made from the color index.
            Return String.Format("Palette{0}", PaletteColorIndex)
        ElseIf v = KnownVersion.V2 Then
            Dim bytes(3) As Byte
            fs.Read(bytes, 0, 4)
            Dim nameLength As Long = (CLng(bytes(0)) << 24) Or (CLng(bytes(1)) << 16) Or (CLng(bytes(2)) << 8) Or CLng(bytes(3))
            ' Rejects a name longer than the bytes left before allocating. The cap at
            ' Integer.MaxValue also keeps CInt(nameLength) and length * 2 from overflowing.
            If nameLength * 2 > Math.Min(fs.Length - fs.Position, CLng(Integer.MaxValue)) Then
                Throw New System.IO.InvalidDataException(String.Format("Color name length {0} exceeds the remaining file data.", nameLength))
            End If
            length = CInt(nameLength)
        Else
            ' The exception propagates out of LoadAcoPalette, because only FileNotFoundException
            ' is caught there.
            Throw New ArgumentOutOfRangeException(String.Format("Version #{0} not known.", v))
        End If
        length = length * 2
        'Now we can read the colorname
        Dim bytes2(length - 1) As Byte
        fs.Read(bytes2, 0, length)
        Return New String(System.Text.Encoding.BigEndianUnicode.GetChars(bytes2)).TrimEnd(ChrW(0))
    End Function

    ''' <summary>
    ''' Loads a palette from an ACO palette file.
    ''' </summary>
    ''' <param name="Filename">The name of the file to be loaded.</param>
    ''' <returns>A <see cref="Palette"/> representing the colors that were loaded from the file, if successful.</returns>
    Public Shared Function LoadAcoPalette(ByVal FileName As String) As Palette

        Try
            Dim fi As System.IO.FileInfo = My.Computer.FileSystem.GetFileInfo(FileName)
            ' The palette name is the file name without its extension. For example, "Warm.aco"
            ' gives "Warm".
            Dim Pal As New Palette With {.FileName = FileName, .Name = fi.Name.Substring(0, fi.Name.Length - fi.Extension.Length)},
                fs As New System.IO.FileStream(FileName, IO.FileMode.Open, System.IO.FileAccess.Read)
            Using fs
                Dim version As KnownVersion = ReadKnownVersion(fs)
                Dim count As UInt16 = ReadGenericUInt16(fs)
                ' If known version is V1, and we are not at end of stream, then we will re-read as V2.
                If version = KnownVersion.V1 AndAlso ((count * 10) + 4) < fs.Length Then
                    version = KnownVersion.V2
                    fs.Position += (count * 10) + 4
                End If
                ' With a count of 0 the loop does not run and an empty palette is returned.
                For I As Integer = 0 To count - 1
                    Dim rec As PaletteColor.AcoColorTypeEnum = ReadAcoColorType(fs),
                        C As PaletteColor
                    ' A single unsupported or unknown record type makes the whole load return
                    ' Nothing. No partial palette is returned.
                    Select Case rec
                        Case PaletteColor.AcoColorTypeEnum.RGB
                            C = ReadAseRgbColor(fs)
                        Case PaletteColor.AcoColorTypeEnum.HSB
                            C = ReadAseHsbColor(fs)
                        Case PaletteColor.AcoColorTypeEnum.CMYK
                            C = ReadAseCmykColor(fs)
                        Case PaletteColor.AcoColorTypeEnum.Pantone
                            ' Not supported.
                            Return Nothing
                        Case PaletteColor.AcoColorTypeEnum.Focoltone
                            ' Not supported.
                            Return Nothing
                        Case PaletteColor.AcoColorTypeEnum.Trumatch
                            ' Not supported.
                            Return Nothing
                        Case PaletteColor.AcoColorTypeEnum.Toyo88Colorfinder1050
                            ' Not supported.
                            Return Nothing
                        Case PaletteColor.AcoColorTypeEnum.Lab
                            C = ReadAseLabColor(fs)
                        Case PaletteColor.AcoColorTypeEnum.Grayscale
                            C = ReadAseGreyScaleColor(fs)
                        Case PaletteColor.AcoColorTypeEnum.HKS
                            ' Not supported.
                            Return Nothing
                        Case Else
                            Return Nothing
                    End Select
                    ' Version 1 names are 1-based, so the first colour becomes "Palette1".
                    C.Name = ReadAseColorName(fs, version, Pal.Colors.Count + 1)
                    C.PaletteName = Pal.Name
                    Pal.Colors.Add(I, C)
                Next
            End Using
            Return Pal
        Catch ex As System.IO.FileNotFoundException
            Console.WriteLine(ex.Message)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads a palette from an XML palette file, or from an ACO palette file if the XML cannot be read.
    ''' </summary>
    ''' <param name="FileName">The name of the file containing the palette.</param>
    ''' <returns>A <see cref="Palette"/> object containing the loaded palette.</returns>
    Public Shared Function Load(ByVal FileName As String) As Palette

        If String.IsNullOrEmpty(FileName) Then Return Nothing

        If Not My.Computer.FileSystem.FileExists(FileName) Then
            MessageBox.Show(String.Format(My.Resources.ResourceManager.GetString("FileNotFound"), FileName), My.Application.Info.AssemblyName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return Nothing
        End If
        Dim R As Palette
        Dim reader As New System.Xml.Serialization.XmlSerializer(GetType(Palette))
        Try
            Using textReader As System.IO.TextReader = New System.IO.StreamReader(FileName)
                ' Any failure here, including reading a binary ACO file as XML, falls through to
                ' the ACO loader.
                R = CType(reader.Deserialize(textReader), Palette)
                ' The stored file name is replaced with the path actually loaded.
                R.FileName = FileName
                For Each C In R.Colors.Values
                    C.PaletteName = R.Name
                Next
                textReader.Close()
            End Using
        Catch ex As Exception
            ' Exceptions thrown by the ACO loader are not caught here and reach the caller.
            R = LoadAcoPalette(FileName)
        End Try
        Return R
    End Function

    ''' <summary>
    ''' Gets or sets the optional description for the <see cref="Palette"/>.
    ''' </summary>
    ''' <value>A <see cref="System.String"/> value containing the palette description.</value>
    Public Property Description As String

    ''' <summary>
    ''' Gets or sets the name of the <see cref="Palette"/>. The Name value may be different from the
    ''' local file name.
    ''' </summary>
    ''' <value>A <see cref="System.String"/> value containing the palette name.</value>
    Public Property Name As String

End Class
