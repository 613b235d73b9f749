''' <summary>
''' Values the device reports and takes, mapped to and from its strings by modHelpers.
''' </summary>
Public Enum FrontBackCaps
    ''' <summary>
    ''' None must stay 0 so that a value with neither side set compares equal to it;
    ''' DeviceSupportsColorScan treats any other value as colour capable.
    ''' </summary>
    None = 0
    Front = 1
    Back = 2
    ''' <summary>
    ''' Both is the bitwise Or of Front and Back, 1 Or 2 = 3, so testing a value with And Front is
    ''' true for both Front and Both.
    ''' </summary>
    Both = Front Or Back
End Enum

Public Enum DeviceState
    ''' <summary>
    ''' Members without an explicit value are numbered from 0, so the first member, here Online, is
    ''' what an unset field of this type holds.
    ''' </summary>
    Online
    [Error]
End Enum

Public Enum FeederState
    NotSupported
    Empty
    DocumentPresent
End Enum

Public Enum LampState
    Ok
    NotSupported
    [Dim]
    Failed
End Enum

Public Enum InkState
    Ok
    NotSupported
    Low
    Empty
End Enum

Public Enum PathState
    Ok
    [Error]
End Enum

Public Enum PrinterCartState
    None
    Present
End Enum

Public Enum RTCBattState
    Ok
    NotSupported
    Low
End Enum

Public Enum ScanCalibState
    None
    Factory
    User
    [Error]
End Enum

Public Enum SensorCalibState
    None
    Factory
    [Error]
End Enum

Public Enum AccessGuideState
    Unknown
    Latched
    Unlatched
End Enum

Public Enum UsbSpeedState
    Low
    High
End Enum

Public Enum DocumentUnits
    Metric
    Imperial
End Enum

Public Enum MICRFont
    E13B
    CMC7
End Enum

Public Enum CardType
    None
    ISO
    CaDL
    AAMVA
End Enum

Public Enum TrackStatus
    None
    OK
    [Error]
End Enum

Public Enum TransferMethod
    HTTP
    FTP
End Enum

Public Enum ProcessReadMICR
    None
    E13B
    CMC7
    All
End Enum

Public Enum ProcessEndorse
    None = 0
    Front = 1
    Back = 2
    ''' <summary>
    ''' Laid out like FrontBackCaps: Both = 3, and None must stay 0, meaning neither side is
    ''' endorsed.
    ''' </summary>
    Both = Front Or Back
End Enum

Public Enum ProcessDocumentFeed
    Manual
    Autofeed
    IDCard
    MagStripe
    Any
End Enum

Public Enum PrintFont
    Small
    Large
    MICR
End Enum

Public Enum FontType
    Internal
    External
End Enum

Public Enum PrintStyle
    Normal
    Bold
    Wide
    DoubleHigh
End Enum

Public Enum ImageColor
    Monochrome
    Greyscale
    Color
End Enum

Public Enum ImageResolution
    Low
    High
End Enum

Public Enum ImageCompression
    None
    Group4
    JPEG
End Enum

Public Enum ImageFileType
    Tiff
    Jpeg
    Bmp
End Enum

Public Enum ImageSide
    None
    Front
    Back
End Enum
