' Declares the shared enumerations and one histogram record used across the program. The types
' hold values only and carry no behavior. Several of them give explicit numbers, so the integer
' value of each member matters wherever it is stored or cast.
Option Explicit On
Option Strict On
Public enum eCorrectType
    LinearTilt
    Spline
    Polynomial2
    Polynomial3
End enum
Public Enum eCorrentionMethod
    Division
    Substruction
    SubstructionOffset
    ''' <summary>
    ''' These aliases share the integer values of Division and Substruction, so comparing either
    ''' name gives the same result.
    ''' </summary>
    _Division = Division
    _Substruction = Substruction
End Enum
REM EnumDragMode.HandScroll:スクロールモード、
REM EnumDragMode.SelectTrimArea:切り取りモード、
REM EnumDragMode.SmallArea:部分表示モード、
REM EnumDragMode.MaskPen:マスクモード
Public Enum EnumDragMode
    HandScroll = 0
    SelectTrimArea = 1
    SmallArea = 2
    MaskPen = 3
    BlurPen = 4
    StarRemovePen = 5
    Other = 6
End Enum

Public Enum eMaskMode
    UnMask
    Mask
    UnProtect
    Protect
End Enum
Public Enum eBayerPattern
    ''' <summary>
    ''' The explicit values 0 to 3 fix the integer that each Bayer layout converts to and from.
    ''' </summary>
    RGGB = 0
    BGGR = 1
    GRBG = 2
    GBRG = 3
End Enum

Public Enum eLicense
    Invalid
    Valid
    Denied
    OverExpireDate
End Enum

Public Enum eRGB
    ''' <summary>
    ''' Because None is -1, Red, Green, Blue and Luminance take 0, 1, 2 and 3 in order.
    ''' </summary>
    None = -1
    Red
    Green
    Blue
    Luminance
End Enum

Public Enum ePenStyle
    Solid
    Spray
End Enum

Public Enum eFlatCorrectionMode
    Division
    Substruction
End Enum

Public Enum eZoomWindowAlignment
    None
    LeftTop
    LeftBottom
    RightTop
    RightBottom
    External
End Enum

Public Enum eCopyMode
    Normal
    Add
    Substruct
    Substruct2
    Brighter
    Darker
End Enum

Public Enum eIndicatorType
    Brightness
    Hue
    ScaleLine
    HORatio
End Enum

Public Enum eDDPMEthod
    none
    DDP
    DDPL
    DDPBoth
End Enum

Public Enum eDBEMaskColor
    Unmask
    Mask
    Done
    MaskDone
    Border
End Enum

Public Enum eDirection
    Up
    Down
    Left
    Right
End Enum
Public Enum eMask
    Normal
    Edge
    Threshold
    Expand
    Expand2
    Extended
    Ditect2
    ProtectMask
    ''' <summary>
    ''' The values 16, 32 and 128 are single bits above the sequential values 0 to 7, so they share
    ''' no bit with those values.
    ''' </summary>
    ditect = 16
    done = 32
    put = 128
End Enum
Public Enum eImageBoxMouseMode
    DefaultMode = 0
    RectangleMode = 1
    SpoitMode = 2
    ZoomBoxMode = 3
End Enum
Public Enum eRepairMode
    Auto          ' 明暗両用
    Bright        ' 明るい点の修復
    Dark          ' 暗い点の修復
End Enum
Public Structure cHistogramData
    Dim TrueX As Double
    Dim FinalX As Double
    Dim Count As Integer
End Structure
