' Bundles the four option groups of a processing request and turns them into one DeviceSettings
' XML element. A caller can pass its own ApplicationOptions, ProcessOptions, Printing and
' ImageSettings to the constructor, or pick a shared preset that pairs a process mode with image
' options. Compile is the output path. It asks each group in turn to build its own element for the
' given document and machine type, then nests whatever comes back under DeviceSettings.
Imports System.Xml

''' <summary>
''' Represents all settings for a typical image/barcode processing request.
''' </summary>
<System.ComponentModel.TypeConverter(GetType(System.ComponentModel.ExpandableObjectConverter))> _
Public Class DocumentProcess
    ''' <summary>
    ''' The properties are settable, so a caller can take a preset and replace one group before
    ''' compiling.
    ''' </summary>
    Public Property Application As ApplicationOptions
    Public Property Process As ProcessOptions
    Public Property Printing As Printing
    Public Property Images As ImageSettings

    ''' <summary>
    ''' No argument is checked here. Compile calls a method on each of the four groups, so all of
    ''' them must be non-Nothing by then.
    ''' </summary>
    Public Sub New(ByVal Application As ApplicationOptions, ByVal Process As ProcessOptions, ByVal Printing As Printing, ByVal Images As ImageSettings)
        Me.Application = Application
        Me.Process = Process
        Me.Printing = Printing
        Me.Images = Images
    End Sub

#Region "Static - Document Options"

    ''' <summary>
    ''' Every preset getter builds a new instance on each read, so changing a returned object does
    ''' not affect later reads of the same preset. Front-only presets pair ProcessOptions.CheckFront
    ''' with a single high-resolution front image option.
    ''' </summary>
    Public Shared ReadOnly Property ColorCheckJpegFront() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFront, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorJpegFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property ColorCheckJpegFrontAndBack() As DocumentProcess
        Get
            ' Front-and-back presets pair CheckFrontAndBack with two image options, always given
            ' front first and then the matching back option of the same color and format.
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorJpegFrontHighRes, ImageOptions.ColorJpegBackHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GrayCheckJpegFront() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFront, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyJpegFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GrayCheckJpegFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyJpegFrontHighRes, ImageOptions.GreyJpegBackHighRes))
        End Get
    End Property

    ''' <summary>
    ''' The bitmap presets follow the same front and front-and-back pattern as the JPEG ones,
    ''' changing only the image options passed.
    ''' </summary>
    Public Shared ReadOnly Property ColorCheckBitmapFront() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFront, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorBitmapFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property ColorCheckBitmapFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorBitmapFrontHighRes, ImageOptions.ColorBitmapBackHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GrayCheckBitmapFront() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFront, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyBitmapFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GrayCheckBitmapFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyBitmapFrontHighRes, ImageOptions.GreyBitmapBackHighRes))
        End Get
    End Property

    ''' <summary>
    ''' The Mono presets use TIFF image options instead of JPEG or bitmap, with the same process
    ''' modes.
    ''' </summary>
    Public Shared ReadOnly Property MonoCheckTiffFront() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFront, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.MonoTiffFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property MonoCheckTiffFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.CheckFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.MonoTiffFrontHighRes, ImageOptions.MonoTiffBackHighRes))
        End Get
    End Property

    ''' <summary>
    ''' ID presets use ProcessOptions.IDCard and pass only a front image option. No ID preset here
    ''' requests a back image.
    ''' </summary>
    Public Shared ReadOnly Property ColorIDJpeg() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.IDCard, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorJpegFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GrayIDJpeg() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.IDCard, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyJpegFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property ColorIDBitmap() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.IDCard, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorBitmapFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GrayIDBitmap() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.IDCard, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyBitmapFrontHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property MonoIDTiff() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.IDCard, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.MonoTiffFrontHighRes))
        End Get
    End Property

    ''' <summary>
    ''' MagStripe is the only preset that passes ImageSettings.Default instead of calling
    ''' GetDefaultWithImage, so it names no image option.
    ''' </summary>
    Public Shared ReadOnly Property MagStripe() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.MagStripe, Printing.Default, ImageSettings.Default)
        End Get
    End Property

#End Region

#Region "ALL"

    ''' <summary>
    ''' The presets in this region use ProcessOptions.AnyFrontAndBack and always request both a
    ''' front and a back image. There are no front-only variants.
    ''' </summary>
    Public Shared ReadOnly Property ColorAllJpegFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.AnyFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorJpegFrontHighRes, ImageOptions.ColorJpegBackHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GreyAllJpegFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.AnyFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyJpegFrontHighRes, ImageOptions.GreyJpegBackHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property ColorAllBitmapFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.AnyFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.ColorBitmapFrontHighRes, ImageOptions.ColorBitmapBackHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property GreyAllBitmapFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.AnyFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.GreyBitmapFrontHighRes, ImageOptions.GreyBitmapBackHighRes))
        End Get
    End Property

    Public Shared ReadOnly Property MonoAllTiffFrontAndBack() As DocumentProcess
        Get
            Return New DocumentProcess(ApplicationOptions.Default, ProcessOptions.AnyFrontAndBack, Printing.Default, ImageSettings.GetDefaultWithImage(ImageOptions.MonoTiffFrontHighRes, ImageOptions.MonoTiffBackHighRes))
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Creates the element through xdDocument but does not attach it to that document, so the
    ''' caller has to insert the returned node. Children appear in call order: application, process,
    ''' printing, then images.
    ''' </summary>
    Friend Function Compile(ByVal xdDocument As XmlDocument, ByVal strMachineType As String) As XmlElement
        Dim xeNode As XmlElement = xdDocument.CreateElement("DeviceSettings")
        ' Each group receives this whole request along with the machine type, so its Compile can
        ' read the other groups when building its own element.
        Dim xeElement As XmlElement = Application.Compile(xdDocument, Me, strMachineType)
        ' A group that returns Nothing adds no child, so DeviceSettings can come back with fewer
        ' than four children or none at all.
        If Not xeElement Is Nothing Then xeNode.AppendChild(xeElement)
        xeElement = Process.Compile(xdDocument, Me, strMachineType)
        If Not xeElement Is Nothing Then xeNode.AppendChild(xeElement)
        xeElement = Printing.Compile(xdDocument, Me, strMachineType)
        If Not xeElement Is Nothing Then xeNode.AppendChild(xeElement)
        xeElement = Images.Compile(xdDocument, Me, strMachineType)
        If Not xeElement Is Nothing Then xeNode.AppendChild(xeElement)
        Return xeNode
    End Function

End Class
