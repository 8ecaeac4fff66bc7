Option Strict On

Public Enum TransformationEnum
    '''<summary>
    ''' Direct X assumes Columns = Horizontal,Rows = Vertical 
    '''</summary>
    Normal = 0
    Rotate180 = 1
    Rotate90CCW = 2
    Rotate90CW = 3
    FlipVertical = 4
    FlipHorizontal = 5
    FlipHorizontalRotate90CCW = 6
    FlipHorizontalRotate90CW = 7
End Enum

Public Enum ScaleFlagEnum
    ''' <summary>
    ''' If the image is scaled, smoothing will trigger. Be careful to always scale if you 
    ''' use smoothing or you will trigger texture stretching
    ''' </summary>
    ''' <remarks>NoAntiAliasScaling = just plain images > texture</remarks>
    NoAntiAliasScaling = 0
    ''' <summary>
    ''' Same value as TextureScalingEnum.ScaleAntiAlias, so the antialias bit keeps its meaning if
    ''' one enum is converted numerically to the other.
    ''' </summary>
    ScaleAntiAlias = 4
End Enum

Public Enum TextureTypeEnum
    ''' <summary>
    ''' Converts an internal picture bitmap into a texture
    ''' </summary>
    DIB = 0
    ''' <summary>
    ''' Treats source as a file and attempts to load it
    ''' </summary>
    File = 1
    ''' <summary>
    ''' Just colors the source image. Source = &HRRGGBBAA as signed integer
    ''' </summary>
    Color = 2
End Enum

''' <summary>
''' These texture scaling enums work out on possible values, you will get garbage if incorrect 
''' bit pattern values are passed into it
''' </summary>
<Flags()>
Public Enum TextureScalingEnum
    ''' <summary>
    ''' Zero sets no bits, so HasFlag(Nearest) is true for every value; test Nearest by equality.
    ''' </summary>
    Nearest = 0 '000
    ScaleUp = 1 '001 (1)
    ScaleDown = 2 '010 (2)
    ''' <summary>
    ''' Combines with a direction bit, e.g. ScaleUp Or ScaleAntiAlias = 5.
    ''' </summary>
    ScaleAntiAlias = 4 '100 
End Enum
