' Managed copy of the native view record (scale, scale flags and view rectangle), with the
' rectangle converted through Rect.CopyData in both directions.
Imports System.Runtime.InteropServices

Public Structure ViewInfo
    Public ScaleFlags As ScaleFlagEnum
    Public View As Rect
    Public Scale As Double

    Friend Shared Function CopyData(ViewInfo As ViewInfo) As FACE_VIEWINFO
        Dim mfvi As FACE_VIEWINFO
        mfvi = New FACE_VIEWINFO
        mfvi.dwSize = CUInt(Marshal.SizeOf(mfvi))
        mfvi.eScale = ViewInfo.Scale
        ' The flags are stored as an unsigned number in the native record and are cast back to the
        ' enum unchecked.
        mfvi.nScaleFlags = CUInt(ViewInfo.ScaleFlags)
        mfvi.rcView = Rect.CopyData(ViewInfo.View)

        Return mfvi
    End Function

    Friend Shared Function CopyData(pFVI As FACE_VIEWINFO) As ViewInfo
        Return New ViewInfo With {
            .Scale = pFVI.eScale,
            .ScaleFlags = CType(pFVI.nScaleFlags, ScaleFlagEnum),
            .View = Rect.CopyData(pFVI.rcView)
        }
    End Function
End Structure
