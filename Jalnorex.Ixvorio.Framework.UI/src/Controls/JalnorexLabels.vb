Imports System.ComponentModel
Imports System.Drawing.Imaging
Imports Infragistics.Win
Imports Infragistics.Win.Misc

Namespace UI

    ''' <summary>The framework's label: a Label that shows an Appearance (colours, image, alignment).</summary>
    Public Class JalnorexLabel
        Inherits Label

        Private _appearance As Appearance
        Private _borderStyleOuter As UIElementBorderStyle = UIElementBorderStyle.Default

        Public Shadows Property Appearance As Appearance
            Get
                ' Creating the missing Appearance through the property setter rather than the
                ' field sends it through Attach and ShowAppearance, just as an assigned Appearance
                ' would be.
                If _appearance Is Nothing Then Me.Appearance = New Appearance()
                Return _appearance
            End Get
            Set(ByVal value As Appearance)
                ' Whatever Attach returns becomes the stored appearance. Appearance_Changed is the
                ' handler given to it, and that handler re-applies the appearance to the label.
                _appearance = AppearanceHelper.Attach(_appearance, value, AddressOf Appearance_Changed)
                ShowAppearance()
            End Set
        End Property

        Public Property HotTrackAppearance As Appearance

        ''' <summary>The back colour where the Appearance sets none.</summary>
        Public Property BackColorInternal As Color
            Get
                Return Me.BackColor
            End Get
            Set(ByVal value As Color)
                ' An empty colour leaves BackColor as it is. ShowAppearance still runs, so the
                ' appearance is re-applied on top of whichever back colour is current.
                If Not value.IsEmpty Then Me.BackColor = value
                ShowAppearance()
            End Set
        End Property

        Public Property BorderStyleOuter As UIElementBorderStyle
            Get
                Return _borderStyleOuter
            End Get
            Set(ByVal value As UIElementBorderStyle)
                _borderStyleOuter = value
                ' OnPaint reads this field to decide whether to draw the border, so a change must
                ' trigger a repaint.
                Invalidate()
            End Set
        End Property

        Public Property ImageSize As Size
        Public Property InnerBorderPadding As Size
        Public Property JustifyFull As Boolean
        Public Property WrapText As Boolean = True

        Private Sub Appearance_Changed(ByVal sender As Object, ByVal e As EventArgs)
            ShowAppearance()
        End Sub

        Private Sub ShowAppearance()
            ' While no appearance exists (the getter has never run and nothing was assigned),
            ' nothing is applied.
            If _appearance IsNot Nothing Then _appearance.ApplyTo(Me)
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            ' Only Solid adds a border; every other style leaves the base label painting
            ' unchanged.
            If _borderStyleOuter = UIElementBorderStyle.Solid Then
                ' The colour falls back to black when there is no appearance or its BorderColor is
                ' empty.
                Dim border As Color = If(_appearance IsNot Nothing AndAlso Not _appearance.BorderColor.IsEmpty, _appearance.BorderColor, Color.Black)
                ' DrawBorder traces the edge of the client rectangle, so the border covers the
                ' outermost pixels of the text area instead of sitting outside it.
                ControlPaint.DrawBorder(e.Graphics, Me.ClientRectangle, border, ButtonBorderStyle.Solid)
            End If
        End Sub

    End Class

    ''' <summary>A label whose background shows its parent through.</summary>
    Public Class JalnorexTransparentLabel
        Inherits Label

        Public Sub New()
            ' This style must be set before BackColor becomes Transparent, because a Control
            ' rejects a transparent back colour while the style is off.
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Me.BackColor = Color.Transparent
        End Sub

    End Class

    ''' <summary>The framework's link label.</summary>
    Public Class JalnorexLinkLabel
        Inherits LinkLabel
    End Class

    ''' <summary>A plain line (the borders of the menus).</summary>
    Public Class JalnorexLine
        Inherits Control

        ''' <summary>
        ''' OnPaint checks for Vertical only; every other value paints the same horizontal bar along
        ''' the top edge.
        ''' </summary>
        Public Enum LineTypes
            Horizontal
            HorizontalLine
            Vertical
            Plane
            Solid
            Thin
        End Enum

        Private _lineColor As Color = Color.Black
        Private _lineType As LineTypes = LineTypes.Horizontal
        Private _lineWidth As Integer = 1

        Public Sub New()
            ' ResizeRedraw repaints the bar whenever the control is resized.
            ' SupportsTransparentBackColor lets the area around the bar take a Transparent back
            ' colour.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            Me.TabStop = False
        End Sub

        Public Property LineColor As Color
            Get
                Return _lineColor
            End Get
            Set(ByVal value As Color)
                _lineColor = value
                Invalidate()
            End Set
        End Property

        Public Property LineType As LineTypes
            Get
                Return _lineType
            End Get
            Set(ByVal value As LineTypes)
                _lineType = value
                Invalidate()
            End Set
        End Property

        Public Property LineWidth As Integer
            Get
                Return _lineWidth
            End Get
            Set(ByVal value As Integer)
                ' Values below one are clamped, so 0 or -3 both become a one-pixel line.
                _lineWidth = Math.Max(1, value)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            Using brush As New SolidBrush(_lineColor)
                If _lineType = LineTypes.Vertical Then
                    ' The bar starts at the left edge and its thickness is capped by the control's
                    ' width. For example, LineWidth 5 on a control 3 pixels wide fills 3 pixels.
                    e.Graphics.FillRectangle(brush, 0, 0, Math.Min(_lineWidth, Me.Width), Me.Height)
                Else
                    ' The horizontal case works the same way: the bar lies along the top edge and
                    ' is no thicker than the control's height.
                    e.Graphics.FillRectangle(brush, 0, 0, Me.Width, Math.Min(_lineWidth, Me.Height))
                End If
            End Using
        End Sub

    End Class

    ''' <summary>The framework's panel.</summary>
    Public Class JalnorexPanel
        Inherits Panel
    End Class

    ''' <summary>The framework's splitter.</summary>
    Public Class JalnorexSplitter
        Inherits Splitter
    End Class

    ''' <summary>The framework's progress bar.</summary>
    Public Class JalnorexProgressBar
        Inherits ProgressBar
    End Class

    ''' <summary>A group box with a caption colour (HeaderAppearance) and a content background.</summary>
    Public Class JalnorexGroupBox
        Inherits GroupBox
        Implements ISupportInitialize

        ''' <summary>The space between the frame and the content (each side settable).</summary>
        Public Class PaddingSides
            Public Property Left As Integer
            Public Property Top As Integer
            Public Property Right As Integer
            Public Property Bottom As Integer
        End Class

        Private _headerAppearance As Appearance
        Private _contentAreaAppearance As Appearance
        ''' <summary>
        ''' The instance is created once and is never replaced, so callers and the designer change
        ''' its sides in place.
        ''' </summary>
        Private ReadOnly _contentPadding As New PaddingSides()

        Public Sub New()
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
        End Sub

        Public Property HeaderAppearance As Appearance
            Get
                ' Like the label's Appearance, a missing HeaderAppearance is created through the
                ' setter, so it is attached with the repaint handler.
                If _headerAppearance Is Nothing Then Me.HeaderAppearance = New Appearance()
                Return _headerAppearance
            End Get
            Set(ByVal value As Appearance)
                _headerAppearance = AppearanceHelper.Attach(_headerAppearance, value, AddressOf Appearance_Changed)
                ' OnPaint draws the caption colour itself, so a new appearance needs a repaint.
                Invalidate()
            End Set
        End Property

        Public Property ContentAreaAppearance As Appearance
            Get
                If _contentAreaAppearance Is Nothing Then Me.ContentAreaAppearance = New Appearance()
                Return _contentAreaAppearance
            End Get
            Set(ByVal value As Appearance)
                _contentAreaAppearance = AppearanceHelper.Attach(_contentAreaAppearance, value, AddressOf Appearance_Changed)
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Content serialization makes the designer write the individual sides into this existing
        ''' object, because the property has no setter.
        ''' </summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ContentPadding As PaddingSides
            Get
                Return _contentPadding
            End Get
        End Property

        Public Property BackColorInternal As Color
            Get
                Return Me.BackColor
            End Get
            Set(ByVal value As Color)
                If Not value.IsEmpty Then Me.BackColor = value
            End Set
        End Property

        ''' <summary>
        ''' OnPaint reads this value only to choose the frame pen: RectangularSolid gives black and
        ''' every other value gives dark gray.
        ''' </summary>
        Public Shadows Property BorderStyle As GroupBoxBorderStyle = GroupBoxBorderStyle.Default
        Public Property CaptionAlignment As GroupBoxCaptionAlignment = GroupBoxCaptionAlignment.Default
        Public Property SupportThemes As Boolean = True
        ''' <summary>
        ''' This property shadows the base one, and it is this value that OnPaint checks when
        ''' drawing the caption.
        ''' </summary>
        Public Shadows Property UseMnemonic As Boolean = True

        Private Sub Appearance_Changed(ByVal sender As Object, ByVal e As EventArgs)
            Invalidate()
        End Sub

        ''' <summary>
        ''' The base GroupBox painting is never called; the background fill, frame and caption are
        ''' all drawn here.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim textSize As Size = TextRenderer.MeasureText(If(Me.Text, ""), Me.Font)
            ' The frame starts half a caption-height down so that the caption text straddles its
            ' top line.
            Dim top As Integer = textSize.Height \ 2
            ' Width-1 and height-1 keep the right and bottom lines inside the control. For
            ' example, text 16 high in a 200×100 box gives top 8 and a frame of (0, 8, 199, 91).
            Dim frame As New Rectangle(0, top, Me.Width - 1, Me.Height - top - 1)
            If _contentAreaAppearance IsNot Nothing Then
                If Not _contentAreaAppearance.BackColor.IsEmpty Then
                    Using back As New SolidBrush(_contentAreaAppearance.BackColor)
                        g.FillRectangle(back, frame)
                    End Using
                End If
                ' The background image is drawn after the back colour, so it covers that colour
                ' and is stretched to the frame.
                If _contentAreaAppearance.ImageBackground IsNot Nothing Then
                    g.DrawImage(_contentAreaAppearance.ImageBackground, frame)
                End If
            End If
            Using pen As New Pen(If(BorderStyle = GroupBoxBorderStyle.RectangularSolid, Color.Black, Color.DarkGray))
                g.DrawRectangle(pen, frame)
            End Using
            If Not String.IsNullOrEmpty(Me.Text) Then
                Dim fore As Color = Me.ForeColor
                If _headerAppearance IsNot Nothing AndAlso Not _headerAppearance.ForeColor.IsEmpty Then fore = _headerAppearance.ForeColor
                ' The caption sits 8 pixels from the left. Filling it with the control's BackColor
                ' hides the frame line that runs behind the text.
                Dim caption As New Rectangle(8, 0, textSize.Width, textSize.Height)
                Using back As New SolidBrush(Me.BackColor)
                    g.FillRectangle(back, caption)
                End Using
                Dim flags As TextFormatFlags = TextFormatFlags.Left
                ' With UseMnemonic off, an ampersand in the text is shown literally instead of
                ' underlining the next letter.
                If Not UseMnemonic Then flags = flags Or TextFormatFlags.NoPrefix
                TextRenderer.DrawText(g, Me.Text, Me.Font, caption, fore, flags)
            End If
        End Sub

        ''' <summary>
        ''' BeginInit and EndInit do nothing, so property values set during designer initialization
        ''' take effect immediately.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

    End Class

    ''' <summary>A picture box that scales its image and keys out one colour.</summary>
    Public Class JalnorexPictureBox
        Inherits PictureBox

        Private _imageTransparentColor As Color = Color.Empty
        ''' <summary>
        ''' By default the image is scaled only when it does not fit, and it keeps its proportions.
        ''' </summary>
        Private _scaleImage As ScaleImage = ScaleImage.OnlyWhenNeeded
        Private _maintainAspectRatio As Boolean = True

        Public Property BorderShadowColor As Color

        Public Property ImageTransparentColor As Color
            Get
                Return _imageTransparentColor
            End Get
            Set(ByVal value As Color)
                _imageTransparentColor = value
                Invalidate()
            End Set
        End Property

        Public Property ScaleImage As ScaleImage
            Get
                Return _scaleImage
            End Get
            Set(ByVal value As ScaleImage)
                _scaleImage = value
                Invalidate()
            End Set
        End Property

        Public Property MaintainAspectRatio As Boolean
            Get
                Return _maintainAspectRatio
            End Get
            Set(ByVal value As Boolean)
                _maintainAspectRatio = value
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
            Dim img As Image = Me.Image
            If img Is Nothing Then
                ' Without an image, the base PictureBox painting runs unchanged.
                MyBase.OnPaint(pe)
                Return
            End If
            Dim area As Rectangle = Me.ClientRectangle
            Dim w As Double = img.Width
            Dim h As Double = img.Height
            ' The image is too big when either of its sides exceeds the client area.
            Dim tooBig As Boolean = w > area.Width OrElse h > area.Height
            ' Scaling happens with Always, or with OnlyWhenNeeded when the image is too big. In
            ' every other case the image keeps its own size and is only centred, so a larger one
            ' is cropped equally on both sides.
            If _scaleImage = ScaleImage.Always OrElse (_scaleImage = ScaleImage.OnlyWhenNeeded AndAlso tooBig) Then
                If _maintainAspectRatio Then
                    ' The smaller ratio makes both sides fit. For example, a 400×200 image in a
                    ' 200×200 area gives min(0.5, 1) = 0.5, so the image is drawn at 200×100.
                    Dim factor As Double = Math.Min(area.Width / w, area.Height / h)
                    w *= factor
                    h *= factor
                Else
                    w = area.Width
                    h = area.Height
                End If
            End If
            ' The image is centred, so the 200×100 result above lands at (0, 50). A 100×50 image
            ' that is not scaled lands at (50, 75) in the same area.
            Dim target As New Rectangle(CInt((area.Width - w) / 2), CInt((area.Height - h) / 2), CInt(w), CInt(h))
            Using attributes As New ImageAttributes()
                ' Using the same colour as both the low and the high key makes only that exact
                ' colour transparent.
                If Not _imageTransparentColor.IsEmpty Then attributes.SetColorKey(_imageTransparentColor, _imageTransparentColor)
                ' The whole source image, measured in pixels, is mapped onto the target rectangle,
                ' so the colour key and the scaling are applied in a single draw.
                pe.Graphics.DrawImage(img, target, 0, 0, img.Width, img.Height, GraphicsUnit.Pixel, attributes)
            End Using
        End Sub

    End Class

    ''' <summary>Lays the controls of ContainerControl out in rows, left to right.</summary>
    Public Class JalnorexFlowLayoutManager
        Inherits UltraFlowLayoutManager
    End Class

End Namespace
