''' <summary>
''' Describes which images a scan should produce and how, and turns that into an XML element.
''' ImageOptions holds one image's color, resolution, compression, file type and side. Its shared
''' presets each build a fresh instance. ImageSettings gathers a list of ImageOptions together with
''' filter offsets, JPEG qualities, a SHA1 flag and two LED bitmasks. Its Compile method writes all
''' of these as child text elements of an ImageOptions element, using CreateTextElement and the Get*
''' converters, and the caller appends the returned element.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ImageOptions
    Private _Color As ImageColor
    Private _Resolution As ImageResolution
    Private _Compression As ImageCompression
    Private _FileType As ImageFileType
    Private _Side As ImageSide

    Public Property Color() As ImageColor
        Get
            Return _Color
        End Get

        Set(ByVal value As ImageColor)
            _Color = value
        End Set
    End Property

    Public Property Resolution() As ImageResolution
        Get
            Return _Resolution
        End Get

        Set(ByVal value As ImageResolution)
            _Resolution = value
        End Set
    End Property

    Public Property Compression() As ImageCompression
        Get
            Return _Compression
        End Get

        Set(ByVal value As ImageCompression)
            _Compression = value
        End Set
    End Property

    Public Property FileType() As ImageFileType
        Get
            Return _FileType
        End Get

        Set(ByVal value As ImageFileType)
            _FileType = value
        End Set
    End Property

    Public Property Side() As ImageSide
        Get
            Return _Side
        End Get

        Set(ByVal value As ImageSide)
            _Side = value
        End Set
    End Property

    ''' <summary>
    ''' All five values are required because there is no parameterless constructor; each one is
    ''' assigned through its property setter.
    ''' </summary>
    Public Sub New(ByVal Color As ImageColor, ByVal Resolution As ImageResolution, ByVal Compression As ImageCompression, ByVal FileType As ImageFileType, ByVal Side As ImageSide)
        Me.Color = Color
        Me.Resolution = Resolution
        Me.Compression = Compression
        Me.FileType = FileType
        Me.Side = Side
    End Sub

    ''' <summary>
    ''' Each preset property builds a new ImageOptions on every read, so a caller may change the
    ''' returned object without affecting later reads. The presets pair Bmp with no compression,
    ''' Tiff with Group4 and Jpeg with JPEG, across three color modes and both sides.
    ''' </summary>
    Public Shared ReadOnly Property ColorBitmapFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Color, ImageResolution.High, ImageCompression.None, ImageFileType.Bmp, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property ColorBitmapBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Color, ImageResolution.High, ImageCompression.None, ImageFileType.Bmp, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property ColorTiffFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Color, ImageResolution.High, ImageCompression.Group4, ImageFileType.Tiff, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property ColorTiffBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Color, ImageResolution.High, ImageCompression.Group4, ImageFileType.Tiff, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property ColorJpegFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Color, ImageResolution.High, ImageCompression.JPEG, ImageFileType.Jpeg, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property ColorJpegBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Color, ImageResolution.High, ImageCompression.JPEG, ImageFileType.Jpeg, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property GreyBitmapFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Greyscale, ImageResolution.High, ImageCompression.None, ImageFileType.Bmp, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property GreyBitmapBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Greyscale, ImageResolution.High, ImageCompression.None, ImageFileType.Bmp, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property GreyTiffFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Greyscale, ImageResolution.High, ImageCompression.Group4, ImageFileType.Tiff, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property GreyTiffBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Greyscale, ImageResolution.High, ImageCompression.Group4, ImageFileType.Tiff, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property GreyJpegFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Greyscale, ImageResolution.High, ImageCompression.JPEG, ImageFileType.Jpeg, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property GreyJpegBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Greyscale, ImageResolution.High, ImageCompression.JPEG, ImageFileType.Jpeg, ImageSide.Back)
        End Get
    End Property

    ''' <summary>
    ''' The Mono presets use the same file type and compression pairing as the color and greyscale
    ''' ones; only ImageColor differs.
    ''' </summary>
    Public Shared ReadOnly Property MonoBitmapFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Monochrome, ImageResolution.High, ImageCompression.None, ImageFileType.Bmp, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property MonoBitmapBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Monochrome, ImageResolution.High, ImageCompression.None, ImageFileType.Bmp, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property MonoTiffFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Monochrome, ImageResolution.High, ImageCompression.Group4, ImageFileType.Tiff, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property MonoTiffBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Monochrome, ImageResolution.High, ImageCompression.Group4, ImageFileType.Tiff, ImageSide.Back)
        End Get
    End Property

    Public Shared ReadOnly Property MonoJpegFrontHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Monochrome, ImageResolution.High, ImageCompression.JPEG, ImageFileType.Jpeg, ImageSide.Front)
        End Get
    End Property

    Public Shared ReadOnly Property MonoJpegBackHighRes() As ImageOptions
        Get
            Return New ImageOptions(ImageColor.Monochrome, ImageResolution.High, ImageCompression.JPEG, ImageFileType.Jpeg, ImageSide.Back)
        End Get
    End Property

End Class

''' <summary>
''' Holds the whole image section of a request: the list of images to produce, plus settings shared
''' by all of them, which Compile turns into XML.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class ImageSettings
    ''' <summary>
    ''' Starts as an empty list, so an instance built without images still compiles to Number 0. The
    ''' setter can replace it with Nothing, which Compile handles the same way.
    ''' </summary>
    Private _Images As New List(Of ImageOptions)
    ''' <summary>
    ''' Compile writes this as FilterB, and GreyscaleFilterOffset as FilterG.
    ''' </summary>
    Private _MonochromeFilterOffset As Integer
    Private _GreyscaleFilterOffset As Integer
    ''' <summary>
    ''' Compile writes this as JPEGQG and ColorJpegQuality as JPEGQC. The constructors take the
    ''' greyscale quality before the color quality, but Compile writes color first.
    ''' </summary>
    Private _GreyscaleJpegQuality As UInt32
    Private _ColorJpegQuality As UInt32
    Private _CalculateSHA1 As Boolean
    ''' <summary>
    ''' Compile writes this and BackScanLEDBitmask unchanged as ScanLED1 and ScanLED2, except for
    ''' one machine type. The defaults set both to 7.
    ''' </summary>
    Private _FrontScanLEDBitmask As Byte
    Private _BackScanLEDBitmask As Byte

    ''' <summary>
    ''' Returns the live list, not a copy, so adding or removing entries changes what the next
    ''' Compile emits.
    ''' </summary>
    Public Property Images() As List(Of ImageOptions)
        Get
            Return _Images
        End Get

        Set(ByVal value As List(Of ImageOptions))
            _Images = value
        End Set
    End Property

    Public Property MonochromeFilterOffset() As Integer
        Get
            Return _MonochromeFilterOffset
        End Get

        Set(ByVal value As Integer)
            _MonochromeFilterOffset = value
        End Set
    End Property

    Public Property GreyscaleFilterOffset() As Integer
        Get
            Return _GreyscaleFilterOffset
        End Get

        Set(ByVal value As Integer)
            _GreyscaleFilterOffset = value
        End Set
    End Property

    Public Property GreyscaleJpegQuality() As UInt32
        Get
            Return _GreyscaleJpegQuality
        End Get

        Set(ByVal value As UInt32)
            _GreyscaleJpegQuality = value
        End Set
    End Property

    Public Property ColorJpegQuality() As UInt32
        Get
            Return _ColorJpegQuality
        End Get

        Set(ByVal value As UInt32)
            _ColorJpegQuality = value
        End Set
    End Property

    Public Property CalculateSHA1() As Boolean
        Get
            Return _CalculateSHA1
        End Get

        Set(ByVal value As Boolean)
            _CalculateSHA1 = value
        End Set
    End Property

    Public Property FrontScanLEDBitmask() As Byte
        Get
            Return _FrontScanLEDBitmask
        End Get

        Set(ByVal value As Byte)
            _FrontScanLEDBitmask = value
        End Set
    End Property

    Public Property BackScanLEDBitmask() As Byte
        Get
            Return _BackScanLEDBitmask
        End Get

        Set(ByVal value As Byte)
            _BackScanLEDBitmask = value
        End Set
    End Property

    ''' <summary>
    ''' Leaves Images as the empty list from the field initializer. Both quality arguments are
    ''' UInt32, so passing color and greyscale in swapped order still compiles and silently
    ''' exchanges JPEGQC and JPEGQG.
    ''' </summary>
    Public Sub New(ByVal MonochromeFilterOffset As Integer, ByVal GreyscaleFilterOffset As Integer, ByVal GreyscaleJpegQuality As UInt32, ByVal ColorJpegQuality As UInt32, ByVal CalculateSHA1 As Boolean, ByVal FrontScanLEDBitmask As Byte, ByVal BackScanLEDBitmask As Byte)
        Me.MonochromeFilterOffset = MonochromeFilterOffset
        Me.GreyscaleFilterOffset = GreyscaleFilterOffset
        Me.GreyscaleJpegQuality = GreyscaleJpegQuality
        Me.ColorJpegQuality = ColorJpegQuality
        Me.CalculateSHA1 = CalculateSHA1

        Me.FrontScanLEDBitmask = FrontScanLEDBitmask
        Me.BackScanLEDBitmask = BackScanLEDBitmask
    End Sub

    ''' <summary>
    ''' Otherwise the same as the other constructor, but it copies the ParamArray into a new list,
    ''' so later changes to the caller's array do not reach Images. Called with no trailing
    ''' arguments, the array is empty and Images is an empty list.
    ''' </summary>
    Public Sub New(ByVal MonochromeFilterOffset As Integer, ByVal GreyscaleFilterOffset As Integer, ByVal GreyscaleJpegQuality As UInt32, ByVal ColorJpegQuality As UInt32, ByVal CalculateSHA1 As Boolean, ByVal FrontScanLEDBitmask As Byte, ByVal BackScanLEDBitmask As Byte, ByVal ParamArray ImageOptions() As ImageOptions)
        Me.MonochromeFilterOffset = MonochromeFilterOffset
        Me.GreyscaleFilterOffset = GreyscaleFilterOffset
        Me.GreyscaleJpegQuality = GreyscaleJpegQuality
        Me.ColorJpegQuality = ColorJpegQuality
        Me.CalculateSHA1 = CalculateSHA1

        Me.FrontScanLEDBitmask = FrontScanLEDBitmask
        Me.BackScanLEDBitmask = BackScanLEDBitmask
        Me.Images = New List(Of ImageOptions)(ImageOptions)
    End Sub

    ''' <summary>
    ''' Builds a new instance on each read: filter offsets 4 and 4, both JPEG qualities 100, SHA1
    ''' off, both LED masks 7, and no images. To request images, add them to Images or use
    ''' GetDefaultWithImage.
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As ImageSettings
        Get
            Return New ImageSettings(4, 4, 100, 100, False, 7, 7)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same defaults as Default plus the given images. For example, passing
    ''' GreyTiffFrontHighRes and GreyTiffBackHighRes gives two entries in Images and Number 2 when
    ''' compiled.
    ''' </summary>
    Public Shared Function GetDefaultWithImage(ByVal ParamArray ImageOptions() As ImageOptions) As ImageSettings
        Return New ImageSettings(4, 4, 100, 100, False, 7, 7, ImageOptions)
    End Function

    ''' <summary>
    ''' Produces an ImageOptions element created by xdDocument but not yet attached; the caller must
    ''' append it. strMachineType must not be Nothing because ToUpper is called on it, and the
    ''' comparison ignores case.
    ''' </summary>
    Friend Function Compile(ByVal xdDocument As System.Xml.XmlDocument, ByVal dpProcess As DocumentProcess, ByVal strMachineType As String) As System.Xml.XmlElement

        Dim xeElement As System.Xml.XmlElement = xdDocument.CreateElement("ImageOptions")

        ' A Nothing list gives the same output as an empty list: Number 0 and no per-image
        ' elements.
        If Not Me.Images Is Nothing Then
            xeElement.AppendChild(CreateTextElement("Number", CStr(Me.Images.Count), xdDocument))
            ' Per-image element names carry a 1-based suffix. Because & binds looser than +,
            ' intIndex 0 gives ImageColor1. Two images give Number 2, then ImageColor1,
            ' Resolution1, Compression1, FileType1 and ImageSide1, then the same five names ending
            ' in 2.
            For intIndex As Integer = 0 To Me.Images.Count - 1
                With Me.Images(intIndex)
                    xeElement.AppendChild(CreateTextElement("ImageColor" & intIndex + 1, GetImageColor(.Color), xdDocument))
                    xeElement.AppendChild(CreateTextElement("Resolution" & intIndex + 1, GetImageResolution(.Resolution), xdDocument))
                    xeElement.AppendChild(CreateTextElement("Compression" & intIndex + 1, GetImageCompression(.Compression), xdDocument))
                    xeElement.AppendChild(CreateTextElement("FileType" & intIndex + 1, GetImageFileType(.FileType), xdDocument))
                    xeElement.AppendChild(CreateTextElement("ImageSide" & intIndex + 1, GetImageSide(.Side), xdDocument))
                End With
            Next
        Else
            xeElement.AppendChild(CreateTextElement("Number", CStr(0), xdDocument))
        End If

        xeElement.AppendChild(CreateTextElement("FilterB", CStr(Me.MonochromeFilterOffset), xdDocument))
        xeElement.AppendChild(CreateTextElement("FilterG", CStr(Me.GreyscaleFilterOffset), xdDocument))
        xeElement.AppendChild(CreateTextElement("JPEGQC", CStr(Me.ColorJpegQuality), xdDocument))
        xeElement.AppendChild(CreateTextElement("JPEGQG", CStr(Me.GreyscaleJpegQuality), xdDocument))
        ' IIf returns Object, hence the CStr; the flag is written as YES or NO.
        xeElement.AppendChild(CreateTextElement("CalculateSHA1", CStr(IIf(Me.CalculateSHA1, "YES", "NO")), xdDocument))

        ' For one machine type, matched without regard to case, the two LED masks are left out of
        ' the element entirely.
        If strMachineType.ToUpper <> "EXCELLAIMAGESAFE" Then
            xeElement.AppendChild(CreateTextElement("ScanLED1", CStr(Me.FrontScanLEDBitmask), xdDocument))
            xeElement.AppendChild(CreateTextElement("ScanLED2", CStr(Me.BackScanLEDBitmask), xdDocument))
        End If

        Return xeElement

    End Function
End Class
