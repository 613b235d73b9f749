Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' Shows a bitmap either stretched to fill the control (FullView) or at 1:1 with drag-to-pan
''' (OneToOne). Drawing goes through a back buffer that is rebuilt on every change.
''' </summary>
Public Class InspectionControl

    Inherits Control

#Region " Declarations "

    Public Enum ZoomMode As Integer
        FullView
        OneToOne
    End Enum

    Private Shared ReadOnly CursorHandOpen As Cursor = LoadCursor(My.Resources.HandOpen)
    Private Shared ReadOnly CursorHandClosed As Cursor = LoadCursor(My.Resources.HandClosed)
    Private m_bmpBitmap As Bitmap
    Private m_bmpBackBuffer As Bitmap 'Used to double-buffer the control
    Private m_pMaxPan As Point 'The maximum X and Y pan values
    Private m_blnDragging As Boolean 'Whether the user is currently panning the image by dragging
    Private m_pDragStart As Point 'The position where the drag started
    Private m_pDragPanStart As Point 'The pan values at the start of the drag
    Private m_zmMode As ZoomMode = ZoomMode.FullView
    Private m_intPanX As Integer = 0
    Private m_intPanY As Integer = 0

    ''' <summary>
    ''' Falls back to the default cursor if the resource bytes can't be read as a cursor, so the
    ''' shared field setup never throws.
    ''' </summary>
    Private Shared Function LoadCursor(ByVal abytData() As Byte) As Cursor
        Try
            Using ms As New System.IO.MemoryStream(abytData)
                Return New Cursor(ms)
            End Using
        Catch ex As Exception
            Return Cursors.Default
        End Try
    End Function

#End Region

    <System.ComponentModel.DefaultValue(CObj(Nothing))>
    Public Property Bitmap As Bitmap
        Get
            Return m_bmpBitmap
        End Get
        Set(value As Bitmap)
            ' The control never disposes a bitmap it is given. The caller keeps ownership.
            If m_bmpBitmap IsNot value Then
                m_bmpBitmap = value
                ' Pan values are not reset here. The drawing step clamps them to the new maximum.
                m_pMaxPan = GetMaxPan()
                RegenerateBackBuffer()
            End If
        End Set
    End Property

    <System.ComponentModel.DefaultValue(GetType(ZoomMode), "FullView")>
    Public Property Mode() As ZoomMode
        Get
            Return m_zmMode
        End Get
        Set(ByVal value As ZoomMode)
            If m_zmMode <> value Then
                m_zmMode = value

                Select Case m_zmMode
                    Case ZoomMode.FullView
                        'If we are in full view, set X and Y to 0, 0
                        m_intPanX = 0
                        m_intPanY = 0

                    Case ZoomMode.OneToOne
                        'If we are at one-to-one, centre the image
                        m_intPanX = m_pMaxPan.X / 2
                        m_intPanY = m_pMaxPan.Y / 2
                End Select

                RegenerateBackBuffer()

            End If
        End Set
    End Property

    ''' <summary>
    ''' The setter ignores assignments so the open and closed hand cursors, set through
    ''' MyBase.Cursor, stay in control.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    <[ReadOnly](True)>
    Public Overrides Property Cursor() As Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal value As Cursor)
            'Do nothing - cursor is controlled by mode
        End Set
    End Property

    Public Overrides Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
        Set(ByVal value As Color)
            MyBase.BackColor = value
            ' The background colour is painted into the back buffer, so a change needs a rebuild.
            RegenerateBackBuffer()
        End Set
    End Property

#Region " Setup and Events "

    Public Sub New()

        'We are our own drawing surface!
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.ResizeRedraw, True)

        'Force the creation of the back buffer
        RegenerateBackBuffer()

        'Set the initial cursors
        MyBase.Cursor = CursorHandOpen

    End Sub

    ''' <summary>
    ''' The maximum pan depends on the client size. It is never below 0, so the clamp only needs to
    ''' reduce the pan.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As EventArgs)

        'Redetermine the maximum pan values
        m_pMaxPan = GetMaxPan()

        'Reduce the pan position if required
        If m_intPanX > m_pMaxPan.X Then m_intPanX = m_pMaxPan.X
        If m_intPanY > m_pMaxPan.Y Then m_intPanY = m_pMaxPan.Y

        'Regenerate the back buffer
        RegenerateBackBuffer()

        MyBase.OnResize(e)

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal pevent As PaintEventArgs)
        'Do nothing - background is drawn when back buffer is rendered
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        'If we have a back buffer, copy it to the screen
        If m_bmpBackBuffer IsNot Nothing Then
            'Quick copy of the back buffer with no interpolation
            e.Graphics.InterpolationMode = InterpolationMode.NearestNeighbor
            ' The buffer is exactly the client size, so an unscaled copy covers the whole control.
            e.Graphics.DrawImageUnscaled(m_bmpBackBuffer, 0, 0)
        Else
            'Clear the control to black if we have no buffer
            e.Graphics.Clear(System.Drawing.Color.Black)
        End If

    End Sub

    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)

        'Start dragging the mouse
        m_blnDragging = True
        m_pDragStart = New Point(e.X, e.Y)
        ' Pan is computed from the drag start and the pan at that moment, not step by step, so the
        ' image stays under the pointer.
        m_pDragPanStart = New Point(m_intPanX, m_intPanY)

        'Change the cursor to closed hand
        MyBase.Cursor = CursorHandClosed

    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        If m_blnDragging = True Then
            ' Moving the pointer left gives a positive offset and a larger pan, so the image
            ' follows the hand. In FullView pan still changes but drawing ignores it, and
            ' switching to OneToOne re-centres.
            ProcessDrag(m_pDragStart.X - e.X, m_pDragStart.Y - e.Y)
        End If
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        If m_blnDragging = True Then
            ' The release position is applied as well. A mouse-up without a mouse-down only
            ' restores the cursor.
            ProcessDrag(m_pDragStart.X - e.X, m_pDragStart.Y - e.Y)
        End If
        MyBase.Cursor = CursorHandOpen
        m_blnDragging = False
    End Sub

#End Region

#Region " Panning "

    ''' <summary>
    ''' A drag that starts at pan (100, 50) and moves the pointer 30 left and 20 up gives (130, 70),
    ''' clamped to 0..maximum.
    ''' </summary>
    Private Sub ProcessDrag(ByVal intDragOffsetX As Integer, ByVal intDragOffsetY As Integer)

        'Set the pan values
        Dim intNewPanX As Integer = m_pDragPanStart.X + intDragOffsetX
        Dim intNewPanY As Integer = m_pDragPanStart.Y + intDragOffsetY

        'Limit to valid range
        m_intPanX = Math.Min(Math.Max(intNewPanX, 0), m_pMaxPan.X)
        m_intPanY = Math.Min(Math.Max(intNewPanY, 0), m_pMaxPan.Y)

        'Re-draw the back buffer and display
        RegenerateBackBuffer()

    End Sub

#End Region

#Region " Back Buffer "

    Private Sub RegenerateBackBuffer()

        'If there is a current back buffer, destroy it
        If m_bmpBackBuffer IsNot Nothing Then
            m_bmpBackBuffer.Dispose()
            m_bmpBackBuffer = Nothing
        End If

        'Ensure there is room on screen to draw the buffer
        If ClientSize.Width <= 0 Then Exit Sub
        If ClientSize.Height <= 0 Then Exit Sub

        'Create a new back buffer
        m_bmpBackBuffer = New Bitmap(ClientSize.Width, ClientSize.Height, PixelFormat.Format24bppRgb)

        'Draw the back buffer
        Using g As Graphics = Graphics.FromImage(m_bmpBackBuffer)

            'Clear the back buffer with the control background colour
            g.Clear(MyBase.BackColor)

            'If we have bitmap data to draw...
            If m_bmpBitmap IsNot Nothing Then

                'Set the high-quality interpolation mode
                g.InterpolationMode = InterpolationMode.HighQualityBicubic

                'Define the various points and sizes
                Dim pDestPoint As New Point(0, 0)
                Dim szDestSize As New Size(m_bmpBackBuffer.Width, m_bmpBackBuffer.Height)
                Dim pSourcePoint As Point
                Dim szSourceSize As Size
                If m_zmMode = ZoomMode.FullView Then
                    'Cut out the top-left of the image
                    pSourcePoint = New Point(0, 0)
                    szSourceSize = m_bmpBitmap.Size
                Else
                    'Cut out based on the pan values
                    pSourcePoint = New Point( _
                        Math.Min(Math.Max(m_intPanX, 0), m_pMaxPan.X), _
                        Math.Min(Math.Max(m_intPanY, 0), m_pMaxPan.Y) _
                    )
                    ' Along an axis where the image is larger, the source equals the client size,
                    ' giving a 1:1 copy. Where it is smaller, the whole axis is stretched. A
                    ' 1000x400 image in a 600x500 client copies 600x400 into 600x500.
                    szSourceSize = New Size( _
                        m_bmpBitmap.Size.Width - m_pMaxPan.X, _
                        m_bmpBitmap.Size.Height - m_pMaxPan.Y _
                    )
                End If

                'Draw the image
                g.DrawImage( _
                        m_bmpBitmap, _
                    New Rectangle(pDestPoint, szDestSize), _
                    New Rectangle(pSourcePoint, szSourceSize), _
                    GraphicsUnit.Pixel _
                )

            End If

        End Using

        'Redraw the control
        Me.Invalidate()

    End Sub

#End Region

    Private Function GetMaxPan() As Point

        'The maximum X and Y pan values will be the amount by which the image 
        'is greater than the control size
        Dim intX As Integer
        Dim intY As Integer

        If m_bmpBitmap IsNot Nothing Then

            'Calculate the X
            If m_bmpBitmap.Width <= ClientSize.Width Then
                intX = 0
            Else
                intX = m_bmpBitmap.Width - ClientSize.Width
            End If

            'Calculate the Y
            If m_bmpBitmap.Height <= ClientSize.Height Then
                intY = 0
            Else
                intY = m_bmpBitmap.Height - ClientSize.Height
            End If

        End If

        Return New Point(intX, intY)

    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        ' Only the back buffer is disposed. The assigned Bitmap and the shared cursors are not.
        If disposing AndAlso m_bmpBackBuffer IsNot Nothing Then
            'Destroy the back buffer
            m_bmpBackBuffer.Dispose()
            m_bmpBackBuffer = Nothing
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
