''' <summary>
''' A user control that paints a banner on its panel pnlMain: a two-colour gradient background, a
''' main and a secondary line of text, optional one-pixel drop shadows and an optional icon in the
''' top-right corner. Most properties only store a value; the panel's Paint handler reads them all
''' and does the drawing, keeping the panel's Graphics in MyGraphics so that the measuring and
''' positioning helpers can use it. Text positions come from the integer alignment properties,
''' EdgeBuffer and the measured string size. Only MainText and a panel resize trigger a repaint;
''' other property changes show at the next paint.
''' </summary>
Public Class ctlValriNo

    ' Values of the alignment properties: 0 left or top, 1 centre or middle, 2 right or bottom.
    Public Enum CtlImageHorizontalAlignment
        ''' <summary>
        ''' The alignment properties are typed Integer, not these enums, so a member must be
        ''' converted to Integer when assigned; 2 here selects the right-hand case in the position
        ''' helpers.
        ''' </summary>
        ImageAlignRight = 2
    End Enum
    Public Enum CtlImageVerticalAlignment
        ImageAlignCentre = 1
    End Enum
    Public Enum CtlMainTextHorizontalAlignment
        TextAlignLeft = 0
    End Enum
    Public Enum CtlMainTextVerticalAlignment
        MainTextAlignTopAlign = 0
    End Enum
    Public Enum CtlSecondaryTextHorizontalAlignement
        SecondaryTextAlignLeft = 0
    End Enum
    Public Enum CtlSecondaryTextVerticalAlignment
        SecondaryTextAlignBottom = 2
    End Enum

    'General Settings
    Private _TextRenderStyle As System.Drawing.Text.TextRenderingHint

    'Text and Font For Each Label
    Private _MainText As String
    Private _SecondaryText As String
    Private _MainTextColour As Color
    Private _DropShadow As Boolean

    'Images
    Private _Image As Image
    Private _Icon As Icon

    'Gradient Settings
    Private _GradientColourOne As Color
    Private _EdgeBuffer As Integer
    Private _GradientColourTwo As Color

    'Fonts
    Private _SecondaryFont As Font
    'Icon Buffer
    Dim _MainFont As Font
    Private _IconBuffer As Integer

    Sub New()

        InitializeComponent()
        MainFont = New Font("Tahoma", 10, FontStyle.Regular)
        SecondaryFont = New Font("Tahoma", 10, FontStyle.Regular)
        ' Properties are set through their setters; MainText and SecondaryText are left unset, so
        ' their getters return the "Illegal Use" fallback until text is assigned.
        DropShadow = True

        TextColour = Color.White

        ' This later assignment is the colour that stays after construction.
        TextColour = System.Drawing.SystemColors.WindowText

        TextRenderStyle = System.Drawing.Text.TextRenderingHint.SystemDefault

        GradientColourOne = SystemColors.AppWorkspace
        GradientColourTwo = SystemColors.ControlDark

        IconBuffer = 3

        ' With a gradient angle of 90 degrees, GradientColourOne sits at the top of the gradient
        ' rectangle and GradientColourTwo at the bottom.
        BlendAngle = 90

    End Sub
    Private _BlendAngle As Integer
    Public Property ImageVerticalAlign() As Integer

        Get
            Return _ImageVerticalAlign
        End Get
        Set(ByVal value As Integer)
            _ImageVerticalAlign = value
        End Set
    End Property

    Private _ImageVerticalAlign As Integer
    Public Property ImageHorizontalAlign() As Integer
        Get
            Return _ImageHorizontalAlign
        End Get
        Set(ByVal value As Integer)
            _ImageHorizontalAlign = value
        End Set
    End Property

    Private _ImageHorizontalAlign As Integer

    Public Property SecondaryTextHorizontalAlign() As Integer
        Get
            Return _SecondaryTextHorizontalAlign
        End Get
        Set(ByVal value As Integer)
            _SecondaryTextHorizontalAlign = value
        End Set
    End Property

    Private _SecondaryTextHorizontalAlign As Integer
    Public Property SecondaryTextVerticalAlign() As Integer

        Get
            Return _SecondaryTextVerticalAlign
        End Get
        Set(ByVal value As Integer)
            _SecondaryTextVerticalAlign = value
        End Set
    End Property

    Private _SecondaryTextVerticalAlign As Integer
    Public Property MainTextHorizontalAlign() As Integer

        Get
            Return _MainTextHorizontalAlign
        End Get
        Set(ByVal value As Integer)
            _MainTextHorizontalAlign = value
        End Set
    End Property

    Private _MainTextHorizontalAlign As Integer
    Public Property MainTextVerticalAlign() As Integer
        Get
            Return _MainTextVerticalAlign
        End Get
        Set(ByVal value As Integer)
            _MainTextVerticalAlign = value
        End Set
    End Property

    Private _MainTextVerticalAlign As Integer
    Public Property SecondaryText() As String
        Get
            If _SecondaryText Is Nothing Then
                ' Substituting text for Nothing means MeasureString and DrawString in the paint
                ' path always receive a string.
                Return "Illegal Use"
            End If
            Return _SecondaryText
        End Get
        Set(ByVal value As String)
            _SecondaryText = value

        End Set
    End Property

    Public Property SecondaryFont() As Font
        Get
            Return _SecondaryFont
        End Get
        Set(ByVal value As Font)
            _SecondaryFont = value
        End Set
    End Property
    Public Property MainFont() As Font
        Get
            Return _MainFont
        End Get
        Set(ByVal value As Font)
            _MainFont = value

        End Set
    End Property
    Public Property MainText() As String
        Get
            If _MainText Is Nothing Then
                Return "Illegal Use"
            End If

            Return _MainText
        End Get
        Set(ByVal value As String)
            _MainText = value
            ' Of the setters, only this one repaints immediately.
            Refresh()
        End Set
    End Property

    Public Property DropShadow() As Boolean
        Get
            Return _DropShadow
        End Get
        Set(ByVal value As Boolean)
            _DropShadow = value
        End Set
    End Property

    Public Property Image() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            _Image = value

        End Set
    End Property

    Public Property BannerIcon() As Icon
        Get
            Return _Icon
        End Get
        Set(ByVal value As Icon)
            _Icon = value

        End Set
    End Property

    Public Property TextColour() As Color
        Get
            Return _MainTextColour
        End Get
        Set(ByVal value As Color)
            _MainTextColour = value

        End Set
    End Property
    Public Property GradientColourOne() As Color
        Get
            Return _GradientColourOne
        End Get
        Set(ByVal value As Color)
            _GradientColourOne = value
        End Set
    End Property


    Public Property GradientColourTwo() As Color
        Get

            Return _GradientColourTwo
        End Get
        Set(ByVal value As Color)
            _GradientColourTwo = value
        End Set
    End Property

    Public Property TextRenderStyle() As System.Drawing.Text.TextRenderingHint
        Get
            Return _TextRenderStyle
        End Get
        Set(ByVal value As System.Drawing.Text.TextRenderingHint)
            _TextRenderStyle = value

        End Set
    End Property

    Public Property BlendAngle() As Integer
        Get
            Return _BlendAngle
        End Get
        Set(ByVal value As Integer)
            _BlendAngle = value
            ' Only one wrap is applied: 450 becomes 90, but 800 becomes 440, and negative angles
            ' pass through unchanged.
            If _BlendAngle > 360 Then
                _BlendAngle = _BlendAngle - 360
            End If
        End Set
    End Property

    Private Sub ctlValriNo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Set at the start of each paint from the event's Graphics; the measuring helpers depend on
    ''' it, so they only give meaningful results while a paint is running.
    ''' </summary>
    Private MyGraphics As Graphics

    Private Function GetPointForSecondaryString() As PointF

        Dim PointReturn As PointF

        ' An alignment value outside 0 to 2 matches no case and leaves the coordinate at 0. Centre
        ' example: panel width 200 and text width 60 give 100 - 30 = 70; right with EdgeBuffer 0
        ' gives 200 - 60 = 140. CInt rounds to the nearest whole number, so the X stays whole.
        Select Case SecondaryTextHorizontalAlign
            Case 0
                ' Left alignment for the secondary text sits 4 pixels further in than the main
                ' text's left position.
                PointReturn.X = (EdgeBuffer + 4) 'Left Align'
            Case 1
                PointReturn.X = CInt((pnlMain.Width / 2) - (GetSecondaryStringDimensions.Width / 2)) 'Center Align'
            Case 2
                PointReturn.X = CInt(pnlMain.Width - (GetSecondaryStringDimensions.Width + EdgeBuffer)) 'RightAlign'
        End Select

        Select Case SecondaryTextVerticalAlign
            Case 0
                PointReturn.Y = EdgeBuffer 'Top Align'
            Case 1
                PointReturn.Y = CInt((pnlMain.Height / 2) - (GetSecondaryStringDimensions.Height / 2)) 'Center Align'
            Case 2
                PointReturn.Y = CInt(pnlMain.Height - (GetSecondaryStringDimensions.Height + EdgeBuffer)) 'Bottom Align'
        End Select

        Return PointReturn
    End Function

    Public Property EdgeBuffer() As Integer
        Get
            Return _EdgeBuffer
        End Get
        Set(ByVal value As Integer)
            _EdgeBuffer = value
        End Set
    End Property


    Private Function GetSecondaryStringDimensions() As SizeF
        ' Measured with the secondary font, so the measured size matches the size of the drawn
        ' text.
        Return MyGraphics.MeasureString(SecondaryText, SecondaryFont)
    End Function

    Private Function GetMainStringDimensions() As SizeF
        Return MyGraphics.MeasureString(MainText, MainFont)
    End Function

    Private Function GetPointForMainString() As PointF
        Dim PointReturn As PointF
        ' Same layout rules as the secondary text, using the main font's measured size, except
        ' that left alignment uses EdgeBuffer alone.
        Select Case MainTextHorizontalAlign
            Case 0
                PointReturn.X = EdgeBuffer 'Left Align'
            Case 1
                PointReturn.X = CInt((pnlMain.Width / 2) - (GetMainStringDimensions.Width / 2)) 'Center Align'
            Case 2
                PointReturn.X = CInt(pnlMain.Width - (GetMainStringDimensions.Width + EdgeBuffer)) 'RightAlign'
        End Select
        Select Case MainTextVerticalAlign
            Case 0
                PointReturn.Y = EdgeBuffer 'Top Align'
            Case 1
                PointReturn.Y = CInt((pnlMain.Height / 2) - (GetMainStringDimensions.Height / 2)) 'Center Align'
            Case 2
                PointReturn.Y = CInt(pnlMain.Height - (GetMainStringDimensions.Height + EdgeBuffer)) 'Bottom Align'

        End Select
        Return PointReturn
    End Function

    Private Function GetDropShadowOffset(ByVal OrigPoint As PointF) As PointF
        ' PointF is a structure passed ByVal, so the caller's point is not changed; the shadow
        ' lands one pixel right and one pixel down.
        OrigPoint.X = OrigPoint.X + 1
        OrigPoint.Y = OrigPoint.Y + 1
        Return OrigPoint

    End Function

    Private Sub pnlMain_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlMain.Paint

        MyGraphics = e.Graphics

        ' The gradient rectangle is sized from the control rather than the panel, so the blend
        ' runs across the control's bounds while only the panel's area is filled.
        Dim gRect As New Rectangle(0, 0, Width + 1, Height + 1)
        Dim gBrush As New System.Drawing.Drawing2D.LinearGradientBrush(gRect, GradientColourOne, GradientColourTwo, BlendAngle, True)

        e.Graphics.FillRectangle(gBrush, 0, 0, pnlMain.Width, pnlMain.Height)

        Dim sp As StringFormat

        Dim SBrush As New SolidBrush(TextColour)
        Dim SBrushShadow As SolidBrush = New SolidBrush(Color.Black)

        sp = New StringFormat
        sp.FormatFlags = StringFormatFlags.NoWrap
        sp.LineAlignment = StringAlignment.Near
        ' Applied before any DrawString so that both text lines and their shadows use the chosen
        ' rendering hint.
        e.Graphics.TextRenderingHint = TextRenderStyle

        ' The shadow is drawn before its text so the coloured text paints over it and only the
        ' offset edge of the black copy stays visible.
        If DropShadow = True Then
            e.Graphics.DrawString(MainText, MainFont, SBrushShadow, GetDropShadowOffset(GetPointForMainString), sp)
        End If


        e.Graphics.DrawString(MainText, MainFont, SBrush, GetPointForMainString, sp)

        If DropShadow = True Then
            e.Graphics.DrawString(SecondaryText, SecondaryFont, SBrushShadow, GetDropShadowOffset(GetPointForSecondaryString), sp)
        End If

        ' Each position helper is called again here and measures the string again, so position and
        ' size come from the same paint's Graphics.
        e.Graphics.DrawString(SecondaryText, SecondaryFont, SBrush, GetPointForSecondaryString, sp)

        Dim r As Rectangle
        ' With IconBuffer 3 the threshold is 38: at panel height 50 the icon is drawn at its own
        ' size at (width - 35, 3); at height 30 it is scaled to a 24 by 24 square at (width - 27,
        ' 3).
        If Not BannerIcon Is Nothing Then
            'Has Icon'
            If pnlMain.Height > IconBuffer * 2 + 32 Then
                ' The X position assumes an icon 32 pixels wide, leaving IconBuffer pixels to the
                ' right edge.
                e.Graphics.DrawIcon(BannerIcon, (pnlMain.Width - (32 + IconBuffer)), IconBuffer)

            Else

                r.Y = IconBuffer
                ' Width and height are equal, so the scaled icon stays square and fills the
                ' panel's height minus a buffer top and bottom.
                r.Width = pnlMain.Height - IconBuffer * 2
                r.Height = pnlMain.Height - IconBuffer * 2
                r.X = (pnlMain.Width - (r.Width + IconBuffer))
                e.Graphics.DrawIcon(BannerIcon, r)
            End If

        End If

        ' These GDI objects are created on every paint, so they are released here each time.
        gBrush.Dispose()
        SBrush.Dispose()
        SBrushShadow.Dispose()
        sp.Dispose()
    End Sub

    Public Property IconBuffer() As Integer
        Get
            Return _IconBuffer
        End Get
        Set(ByVal value As Integer)
            _IconBuffer = value
        End Set
    End Property

    Private Sub pnlMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlMain.Resize
        ' Positions depend on the panel's width and height, so a resize needs a full repaint.
        Refresh()
    End Sub

End Class
