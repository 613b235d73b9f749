''' <summary>
''' Values count from zero in declaration order, so inserting or reordering members changes their
''' numbers.
''' </summary>
Public Enum PreviewLocation
    TopLeft
    TopRight
    BottomLeft
    BottomRight
    Centre
End Enum

Public Enum ApplicationMode
    SingleUser
    MultiUser
    TerminalServices
    SingleUserSilent
End Enum

''' <summary>
''' Disabled is zero, so an unassigned AifMode field defaults to it.
''' </summary>
Public Enum AifMode
    Disabled
    AifRaw
    AifAggregated
End Enum

Public Enum AifSequenceNumberSource
    Settings
    External
End Enum

Public Enum CaptureFieldsEnum
    Amount
    Account
    Both
End Enum

Public Enum MicrDispositionEnum
    GoodRead
    BadRead
    NoRead
    MissingFields
End Enum

''' <summary>
''' Specifies the scanneraction for Image Pocket 080917.
''' </summary>
Public Enum ScanActionEnum
    PreviewThenOutput
    OutputThenPreview
End Enum

Public Enum DocumentTypeEnum
    Debit
    Credit
    Cheque
End Enum

''' <summary>
''' The side of a MICR field that is filled or truncated, numbered as the fill direction and the
''' truncate combos number them.
''' </summary>
Public Enum Direction
    Left
    Right
    Both
End Enum
