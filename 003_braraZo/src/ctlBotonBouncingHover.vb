' A Windows Forms button that paints itself when its FlatStyle is BouncingHover. It draws a
' two-color fill chosen from the click, hover, selected or normal state, an optional border, an
' image and text; the image and text move up slightly while the cursor is over the button and the
' left button is up. The mouse handlers keep two flags, mMouseHover and blnClicked, and call
' Invalidate so that OnPaint redraws from them; most property setters also invalidate. Check-type
' buttons toggle Selected on click. Alternative-type buttons act like radio buttons: selecting one
' calls UnselectOtherButtons, which clears Selected on sibling buttons with the same
' AlternativeGroup string. In Standard style the base Button painting is used unchanged.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Windows
Imports Microsoft
Imports funGDI

Public Class ctlBotonBouncingHover
    Inherits System.Windows.Forms.Button
#Region "Enums"

    ''' <summary>
    ''' Standard hands painting to the base Button; BouncingHover turns on the custom drawing in
    ''' OnPaint.
    ''' </summary>
    Public Enum FltStyle
        Standard
        BouncingHover
    End Enum

    ''' <summary>
    ''' Normal ignores selection on click and in the Selected setter; Check flips Selected on each
    ''' click; Alternative only selects on click and deselects the other buttons in the same
    ''' AlternativeGroup.
    ''' </summary>
    Public Enum BouncingHoverButtonType
        Normal
        Check
        Alternative
    End Enum
#End Region

#Region "Declaraciones"

    ''' <summary>
    ''' OnPaint reads the border settings only when DrawBorder is True; the hover color replaces the
    ''' normal one only when BorderHover is also True and the mouse is over the button.
    ''' </summary>
    Private blnDrawBorder As Boolean = False
    Private blnBorderHover As Boolean = False
    Private mBorderNormalColor As Color = Color.FromKnownColor(KnownColor.ControlDark)
    Private mBorderHoverColor As Color = Color.FromKnownColor(KnownColor.Highlight)
    ''' <summary>
    ''' Pairs of start and end colors passed to funRelleno.devuelveBrocha; on each repaint OnPaint
    ''' picks one pair by the priority click, then hover, then selected, then normal.
    ''' </summary>
    Private mBackColor1 As Color = Color.FromKnownColor(KnownColor.Control)
    Private mBackColor2 As Color = Color.FromKnownColor(KnownColor.ControlDark)
    Private mHoverColor1 As Color = Color.FromKnownColor(KnownColor.Window)
    Private mHoverColor2 As Color = Color.FromKnownColor(KnownColor.Highlight)
    Private mClickColor1 As Color = Color.FromKnownColor(KnownColor.Highlight)
    Private mClickColor2 As Color = Color.FromKnownColor(KnownColor.Window)
    Private mGradiente As funRelleno.tipoGradiente = funGDI.funRelleno.tipoGradiente.Vertical
    Private mHoverForeColor As Color = Color.FromKnownColor(KnownColor.ControlText)
    Private mSelectedForeColor As Color = Color.FromKnownColor(KnownColor.ControlText)
    ''' <summary>
    ''' Fallback used by the BackColor, HoverColor and ClickColor setters when Color.Empty is
    ''' assigned.
    ''' </summary>
    Private mDefaultColor As Color = Color.FromKnownColor(KnownColor.Control)
    ''' <summary>
    ''' True between MouseDown and MouseUp; OnPaint also clears it right after the background fill,
    ''' so the click colors last for one repaint.
    ''' </summary>
    Private blnClicked As Boolean = False
    ''' <summary>
    ''' Set by MouseEnter and cleared by MouseLeave; unlike the mouseOverControl local in OnPaint,
    ''' it does not test the cursor position or Enabled.
    ''' </summary>
    Private mMouseHover As Boolean = False
    ''' <summary>
    ''' Not initialised, so it starts at Standard, the first enum member, and the button paints as a
    ''' plain Button until FlatStyle is changed.
    ''' </summary>
    Private mFltStyle As FltStyle
    Private mButtonType As BouncingHoverButtonType = BouncingHoverButtonType.Normal
    Private mSelected As Boolean = False
    ''' <summary>
    ''' Nothing or an empty string makes UnselectOtherButtons do nothing, so an ungrouped
    ''' Alternative button never clears others.
    ''' </summary>
    Private mAlternativeGroup As String
    Private mSelectedColor1 As Color = color.Khaki
    Private mSelectedColor2 As Color = color.DarkGoldenrod
    Private mSelectedHoverColor1 As Color = Color.DarkGoldenrod
    Private mSelectedHoverColor2 As Color = Color.Khaki
    ''' <summary>
    ''' Fallback used by the four Selected color setters when Color.Empty is assigned.
    ''' </summary>
    Private mColorDefault As color = color.Blue
''' <summary>
''' Used by OnPaint in place of Image and Text while mSelected is True.
''' </summary>
Private mSelectedImage As Image
    Private mSelectedText As String
    ''' <summary>
    ''' Passed to funRelleno.devuelveBrocha together with the gradient colors.
    ''' </summary>
    Private bDegradado As Boolean
    Private almacenImagen1 As Image
    Private almacenImagen2 As Image
    Private almacenImagen3 As Image
#End Region

#Region "Métodos ó Funciones"
    ''' <summary>
    ''' Draws in a fixed order: fill, border, image, text, so each later step paints over the
    ''' earlier ones.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
        If FlatStyle <> FltStyle.BouncingHover Then
            MyBase.OnPaint(e)
            Return
        End If

        ' MousePosition is in screen coordinates; converting it lets baseRect.Contains test the
        ' live cursor position, which together with the live left-button state decides the raised
        ' or pressed look below.
        Dim mouseObject As Point = Me.PointToClient(MousePosition)
        Dim baseRect As Rectangle = Me.ClientRectangle
        Dim g As Graphics = e.Graphics
        Dim mouseOverControl As Boolean = ((Me.Enabled AndAlso baseRect.Contains(mouseObject)))
        Dim leftMouseClick As Boolean = (MouseButtons = Windows.Forms.MouseButtons.Left)
        Dim textPoint As New Point
        Dim color1, color2 As Color

        ' Example: a selected button under the mouse with no press takes the hover branch and,
        ' because mSelected is True, gets SelectedHoverColor1 to SelectedHoverColor2; after
        ' MouseLeave it falls to SelectedColor1 and SelectedColor2.
        If blnClicked Then
            color1 = mClickColor1
            color2 = mClickColor2
        ElseIf mMouseHover Then
            If mSelected Then
                color1 = mSelectedHoverColor1
                color2 = mSelectedHoverColor2
            Else
                color1 = mHoverColor1
                color2 = mHoverColor2
            End If
        ElseIf mSelected Then
            color1 = mSelectedColor1
            color2 = mSelectedColor2
        Else
            color1 = mBackColor1
            color2 = mBackColor2
        End If

        ' The brush comes from the funRelleno helper, given the client rectangle, the fill type
        ' from Relleno, the chosen color pair, bDegradado and 20.
        Dim miBrocha As Brush = funRelleno.devuelveBrocha(baseRect, mGradiente, color1, color2, bDegradado, 20)
         g.FillRectangle(miBrocha, baseRect)
        
        ' Clearing the flag here means the click colors are painted once per MouseDown; the next
        ' repaint uses hover or normal colors even if the button is still held.
        If blnClicked Then blnClicked = False

        Dim useImage As Image
        If Not (Image Is Nothing) Then
            useImage = Image
        End If

        ' Dibujamos el borde del control
        If blnDrawBorder Then
            ' color1 is reused as the border color; since OnPaint returned earlier for other
            ' styles, the normal border color is always set here, and the hover color overrides it
            ' while hovering with BorderHover on.
            If FlatStyle = FltStyle.BouncingHover Then
                color1 = mBorderNormalColor
            End If
            If mMouseHover AndAlso blnBorderHover Then
                color1 = mBorderHoverColor
            End If
            Dim borderPen As Pen = New Pen(color1)
            ' DrawRectangle with a one-pixel pen covers width plus one pixels, so Width - 1 and
            ' Height - 1 keep the right and bottom edges inside the client area.
            g.DrawRectangle(borderPen, 0, 0, Width - 1, Height - 1)
            borderPen.Dispose()
        End If

        useImage = Nothing

        ' Image is used when the button is not selected or when SelectedImage is unset;
        ' SelectedImage is used when the button is selected and it is set. If only SelectedImage
        ' exists and the button is not selected, no image is drawn.
        If Not Image Is Nothing AndAlso SelectedImage Is Nothing Then
            useImage = Image
        ElseIf Not Image Is Nothing AndAlso Not SelectedImage Is Nothing Then
            If mSelected = False Then
                useImage = Image
            Else
                useImage = SelectedImage
            End If
        ElseIf Image Is Nothing AndAlso Not SelectedImage Is Nothing Then
            If mSelected Then
                useImage = SelectedImage
            End If
        End If

        If Not useImage Is Nothing Then
            ' A zero-width image leaves textPoint at (0, 0). Margins are 5 pixels from the sides
            ' and top and 3 from the bottom. Example: for a centered image 32 wide in a 101-pixel
            ' button, 101 / 2 - 16 = 34.5, which Convert.ToInt32 rounds to the even value 34.
            If useImage.Width > 0 Then
                Select Case ImageAlign
                    Case ContentAlignment.BottomCenter
                        textPoint = New Point(Convert.ToInt32((Width / 2) - useImage.Width / 2), Height - useImage.Height - 3)
                    Case ContentAlignment.BottomLeft
                        textPoint = New Point(5, Height - useImage.Height - 3)
                    Case ContentAlignment.BottomRight
                        textPoint = New Point(Width - useImage.Width - 5, Height - useImage.Height - 3)
                    Case ContentAlignment.MiddleCenter
                        textPoint = New Point(Convert.ToInt32((Width / 2) - useImage.Width / 2), Convert.ToInt32((Height / 2) - useImage.Height / 2))
                    Case ContentAlignment.MiddleLeft
                        textPoint = New Point(5, Convert.ToInt32((Height / 2) - useImage.Height / 2))
                    Case ContentAlignment.MiddleRight
                        textPoint = New Point(Width - useImage.Width - 5, Convert.ToInt32((Height / 2) - useImage.Height / 2))
                    Case ContentAlignment.TopCenter
                        textPoint = New Point(Convert.ToInt32((Width / 2) - useImage.Width / 2), 5)
                    Case ContentAlignment.TopLeft
                        textPoint = New Point(5, 5)
                    Case ContentAlignment.TopRight
                        textPoint = New Point(Width - useImage.Width - 5, 5)
                End Select
            End If

            If Not Me.Enabled Then
                ControlPaint.DrawImageDisabled(g, useImage, textPoint.X, textPoint.Y, Color.Transparent)
            Else
                ControlPaint.DrawImageDisabled(g, useImage, textPoint.X, textPoint.Y, Color.Transparent)
                ' The image is drawn one pixel higher when the cursor is inside the enabled
                ' control with the left button up; with the left button down it is drawn at
                ' textPoint, which reads as a press.
                If mouseOverControl AndAlso Not leftMouseClick Then
                    'Draw raised image 
                    e.Graphics.DrawImage(useImage, textPoint.X - 0, textPoint.Y - 1, useImage.Width - 0, useImage.Height - 0)
                ElseIf mouseOverControl AndAlso leftMouseClick Then
                    'Draw normal image 
                    g.DrawImage(useImage, textPoint.X, textPoint.Y)
                ElseIf mouseOverControl AndAlso Not blnClicked Then
                    'Draw raised image 
                    e.Graphics.DrawImage(useImage, textPoint.X - 0, textPoint.Y - 1, useImage.Width - 0, useImage.Height - 0)
                ElseIf Not mouseOverControl Then
                    'Draw normal image 
                    g.DrawImage(useImage, textPoint.X, textPoint.Y)
                End If
            End If
        End If

        ' The size is measured for Text, and the same size also positions SelectedText when that
        ' is drawn instead.
        Dim textSize As SizeF = g.MeasureString(Text, Font)

        Dim pf As New PointF
        ' Example: for MiddleCenter in a 23-pixel-high button with text 13 high,
        ' Convert.ToInt32(11.5) gives 12 by rounding to even, and subtracting 6.5 puts the top at
        ' 5.5. Only BottomLeft keeps a 2-pixel left margin; the other left and right alignments
        ' touch the edge.
        Select Case TextAlign
            Case ContentAlignment.BottomCenter
                pf.Y = Height
                pf.Y -= textSize.Height
                pf.X = Convert.ToInt32(Width / 2)
                pf.X -= textSize.Width / 2
            Case ContentAlignment.BottomLeft
                pf.Y = Height
                pf.Y -= textSize.Height
                pf.X = 2
            Case ContentAlignment.BottomRight
                pf.Y = Height
                pf.Y -= textSize.Height
                pf.X = Width
                pf.X -= textSize.Width
            Case ContentAlignment.MiddleCenter
                pf.Y = Convert.ToInt32(Height / 2)
                pf.Y -= textSize.Height / 2
                pf.X = Convert.ToInt32(Width / 2)
                pf.X -= textSize.Width / 2
            Case ContentAlignment.MiddleLeft
                pf.Y = Convert.ToInt32(Height / 2)
                pf.Y -= textSize.Height / 2
                pf.X = 0
            Case ContentAlignment.MiddleRight
                pf.Y = Convert.ToInt32(Height / 2)
                pf.Y -= textSize.Height / 2
                pf.X = Width
                pf.X -= textSize.Width
            Case ContentAlignment.TopCenter
                pf.Y = 0
                pf.X = Convert.ToInt32(Width / 2)
                pf.X -= textSize.Width / 2
            Case ContentAlignment.TopLeft
                pf.Y = 0
                pf.X = 0
            Case ContentAlignment.TopRight
                pf.Y = 0
                pf.X = Width
                pf.X -= textSize.Width
        End Select

        ' Same choice as for the image; when only SelectedText is set and the button is not
        ' selected, an empty string is drawn.
        Dim usetext As String = ""

        If Not Text Is Nothing AndAlso SelectedText Is Nothing Then
            usetext = Text
        ElseIf Not Text Is Nothing AndAlso Not SelectedText Is Nothing Then
            If mSelected = False Then
                usetext = Text
            Else
                usetext = SelectedText
            End If
        ElseIf Text Is Nothing AndAlso Not SelectedText Is Nothing Then
            If mSelected Then
                usetext = SelectedText
            End If
        End If

        ' ForeColor is used unless the button is selected and SelectedForeColor is not
        ' Color.Empty; if both are Empty the variable keeps its default Color value.
        Dim usetextColor As Color

        If Not ForeColor.Equals(Color.Empty) AndAlso SelectedForeColor.Equals(Color.Empty) Then
            usetextColor = ForeColor
        ElseIf Not ForeColor.Equals(Color.Empty) AndAlso Not SelectedForeColor.Equals(Color.Empty) Then
            If mSelected = False Then
                usetextColor = ForeColor
            Else
                usetextColor = SelectedForeColor
            End If
        ElseIf ForeColor.Equals(Color.Empty) AndAlso Not SelectedForeColor.Equals(Color.Empty) Then
            If mSelected Then
                usetextColor = SelectedForeColor
            End If
        End If

        ' rectText is used only for the disabled embossed text; the enabled paths draw at pf.
        Dim rectText As RectangleF = New RectangleF(pf.X, pf.Y, textSize.Width, textSize.Height)
        ' Both brushes are created before the branch and disposed after it, whichever path drew
        ' the text.
        Dim hoverBrush As New SolidBrush(HoverForeColor)
        Dim textBrush As New SolidBrush(usetextColor)

        ' Disabled text is drawn with DrawStringDisabled in the Control system color, so the
        ' chosen text color is not used.
        If Not Me.Enabled Then
            'Draw text embossed
            ControlPaint.DrawStringDisabled(g, usetext, Font, Color.FromKnownColor(KnownColor.Control), rectText, StringFormat.GenericTypographic)
        Else
            'Draw hover-text forecolor
            If mMouseHover Then
                ' While hovering, HoverForeColor takes precedence over the chosen text color
                ' unless it is Color.Empty. Raised text moves 1 pixel left and 3 up, a larger
                ' shift than the image's one pixel.
                If Not HoverForeColor.Equals(Color.Empty) Then
                    If mouseOverControl AndAlso Not leftMouseClick Then
                        'Draw raised text
                        e.Graphics.DrawString(usetext, Font, hoverBrush, pf.X - 1, pf.Y - 3)
                    ElseIf mouseOverControl AndAlso leftMouseClick Then
                        'Draw normal text
                        g.DrawString(usetext, Font, hoverBrush, pf)
                    ElseIf mouseOverControl AndAlso Not blnClicked Then
                        'Draw raised text
                        e.Graphics.DrawString(usetext, Font, hoverBrush, pf.X - 1, pf.Y - 3)
                    ElseIf Not mouseOverControl Then
                        'Draw normal text
                        g.DrawString(usetext, Font, hoverBrush, pf)
                    End If
                Else
                    ' Same raised or pressed placement as above, using the selected or normal text
                    ' color.
                    If mouseOverControl AndAlso Not leftMouseClick Then
                        'Draw raised text
                        e.Graphics.DrawString(usetext, Font, textBrush, pf.X - 1, pf.Y - 3)
                    ElseIf mouseOverControl AndAlso leftMouseClick Then
                        'Draw normal text
                        g.DrawString(usetext, Font, textBrush, pf)
                    ElseIf mouseOverControl AndAlso Not blnClicked Then
                        'Draw raised text
                        e.Graphics.DrawString(usetext, Font, textBrush, pf.X - 1, pf.Y - 3)
                    ElseIf Not mouseOverControl Then
                        'Draw normal text
                        g.DrawString(usetext, Font, textBrush, pf)
                    End If
                End If
            Else
                'Draw forecolor text
                g.DrawString(usetext, Font, textBrush, pf)
            End If
        End If
        hoverBrush.Dispose()
        textBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Clears Selected on every other control in mBtn's parent that has the same type name and the
    ''' same AlternativeGroup. Only direct siblings in Parent.Controls are checked, not nested
    ''' containers. If the button has no parent, the exception from Parent.Controls is caught and
    ''' nothing changes.
    ''' </summary>
    Public Shared Sub UnselectOtherButtons(ByRef mBtn As ctlBotonBouncingHover)
        Dim ctrl As Control
        Dim ctrlCollection As Control.ControlCollection
        Try
            ctrlCollection = mBtn.Parent.Controls
            ' A group of Nothing or an empty string means the button is not grouped.
            If Not mBtn.AlternativeGroup Is Nothing AndAlso mBtn.AlternativeGroup <> "" Then
                For Each ctrl In ctrlCollection
                    ' TypeName compares runtime type names, so a control of a derived class with
                    ' another name is not matched; the DirectCast below relies on this check.
                    If TypeName(ctrl) = TypeName(mBtn) Then
                        If Not ctrl Is mBtn Then
                            ' Assigning through the Selected property repaints the sibling, except
                            ' when its ButtonType is Normal, where the setter exits before
                            ' Invalidate.
                            If DirectCast(ctrl, ctlBotonBouncingHover).AlternativeGroup = mBtn.AlternativeGroup Then DirectCast(ctrl, ctlBotonBouncingHover).Selected = False
                        End If
                    End If
                Next
            End If
        Catch exc As Exception

        End Try
    End Sub
#End Region

#Region "Propiedades y Eventos"
    ''' <summary>
    ''' Like most appearance setters here, it calls Invalidate so the change is repainted at once.
    ''' </summary>
    <Description("Defines whether to view the border or not."), DefaultValue(False)> _
    Public Property DrawBorder() As Boolean
        Get
            Return blnDrawBorder
        End Get
        Set(ByVal value As Boolean)
            blnDrawBorder = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' This property has the same name as Button's own FlatStyle and hides it; OnPaint tests only
    ''' this one, and setting Standard returns painting to the base Button.
    ''' </summary>
    <Description("Determines the display of the control when users move mouse over the control and click."), DefaultValue("Standard")> _
    Public Property FlatStyle() As FltStyle
        Get
            Return mFltStyle
        End Get
        Set(ByVal Value As FltStyle)
            mFltStyle = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines whether to hover the border when mouse is over the control."), DefaultValue(GetType(Boolean), "False")> _
    Public Property BorderHover() As Boolean
        Get
            Return blnBorderHover
        End Get
        Set(ByVal Value As Boolean)
            blnBorderHover = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Assigning Color.Empty restores the ControlDark default instead of storing Empty.
    ''' </summary>
    <Description("Defines the BorderNormalColor when DrawBorder = True."), DefaultValue(6)> _
   Public Property BorderNormalColor() As Color
        Get
            Return mBorderNormalColor
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = Color.FromKnownColor(KnownColor.ControlDark)
            mBorderNormalColor = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the BorderColor when mouse hovers."), DefaultValue(13)> _
    Public Property BorderHoverColor() As Color
        Get
            Return mBorderHoverColor
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = Color.FromKnownColor(KnownColor.Highlight)
            mBorderHoverColor = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Example: assigning Color.Empty to BackColor1 stores mDefaultColor, the Control system color,
    ''' so the fill never receives an Empty color.
    ''' </summary>
    <Description("Defines the startColor in selected LinearGradientMode for BackColor."), DefaultValue(5)> _
    Public Property BackColor1() As Color
        Get
            Return mBackColor1
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mDefaultColor
            mBackColor1 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the endColor in selected LinearGradientMode for BackColor."), DefaultValue(6)> _
    Public Property BackColor2() As Color
        Get
            Return mBackColor2
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mDefaultColor
            mBackColor2 = Value
            Invalidate()
        End Set
    End Property
    <Description("Defines the startColor in selected LinearGradientMode when mouse hovers."), DefaultValue(24)> _
    Public Property HoverColor1() As Color
        Get
            Return mHoverColor1
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mDefaultColor
            mHoverColor1 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the endColor in selected LinearGradientMode when mouse hovers."), DefaultValue(13)> _
    Public Property HoverColor2() As Color
        Get
            Return mHoverColor2
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mDefaultColor
            mHoverColor2 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the startColor in selected LinearGradientMode when mouse is clicked."), DefaultValue(13)> _
    Public Property ClickColor1() As Color
        Get
            Return mClickColor1
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mDefaultColor
            mClickColor1 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the endColor in selected LinearGradientMode when mouse is clicked."), DefaultValue(24)> _
    Public Property ClickColor2() As Color
        Get
            Return mClickColor2
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mDefaultColor
            mClickColor2 = Value
            Invalidate()
        End Set
    End Property

    <Description("Define el tipo de relleno."), DefaultValue(GetType(funRelleno.tipoGradiente), "Vertical")> _
Public Property Relleno() As funRelleno.tipoGradiente
        Get
            Return mGradiente
        End Get
        Set(ByVal Value As funRelleno.tipoGradiente)
            mGradiente = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Color.Empty here makes hovered text use the normal text color. The setter does not
    ''' invalidate, so a change appears at the next repaint.
    ''' </summary>
    <Description("Defines the ForeColor for the Font when mouse hovers."), DefaultValue(10)> _
    Public Property HoverForeColor() As Color
        Get
            Return mHoverForeColor
        End Get
        Set(ByVal Value As Color)
            mHoverForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Color.Empty keeps selected text in ForeColor; like HoverForeColor, this setter does not
    ''' repaint.
    ''' </summary>
    <Description("Defines the ForeColor for the Font when button is selected."), DefaultValue(10)> _
    Public Property SelectedForeColor() As Color
        Get
            Return mSelectedForeColor
        End Get
        Set(ByVal Value As Color)
            mSelectedForeColor = Value
        End Set
    End Property

    ''' <summary>
    ''' Switching to Alternative clears Selected on the other buttons of the group, whether or not
    ''' this one is selected.
    ''' </summary>
    <Description("Defines the type of button."), DefaultValue("Normal")> _
    Public Property ButtonType() As BouncingHoverButtonType
        Get
            Return mButtonType
        End Get
        Set(ByVal Value As BouncingHoverButtonType)
            mButtonType = Value
            If mButtonType = BouncingHoverButtonType.Alternative Then
                UnselectOtherButtons(Me)
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' For Normal buttons the value is stored but the setter returns before Invalidate; Check
    ''' buttons just repaint; selecting an Alternative button first deselects the rest of its group.
    ''' </summary>
    <Description("Defines whether to select the button or not.")> _
    <DefaultValue(GetType(Boolean), "False")> _
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
            If mButtonType = BouncingHoverButtonType.Normal Then Exit Property
            If mSelected AndAlso mButtonType = BouncingHoverButtonType.Alternative Then UnselectOtherButtons(Me)
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Buttons in a group match by string equality of this value; the setter does not repaint
    ''' because the group does not affect drawing.
    ''' </summary>
    <Description("Defines the group of like-buttons with unselect behavior when ButtonType=Alternative."), DefaultValue(GetType(String), "Nothing")> _
    Public Property AlternativeGroup() As String
        Get
            Return mAlternativeGroup
        End Get
        Set(ByVal Value As String)
            mAlternativeGroup = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning Color.Empty to this or the other three Selected colors stores mColorDefault
    ''' instead.
    ''' </summary>
    <Description("Defines the startColor in chosen LinearGradientMode when button is selected."), DefaultValue(GetType(Color), "color.Khaki")> _
    Public Property SelectedColor1() As Color
        Get
            Return mSelectedColor1
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mColorDefault
            mSelectedColor1 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the endColor in chosen LinearGradientMode when button is selected."), DefaultValue(GetType(Color), "color.DarkGoldenrod")> _
    Public Property SelectedColor2() As Color
        Get
            Return mSelectedColor2
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mColorDefault
            mSelectedColor2 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the startColor in chosen LinearGradientMode when button is selected and mouse hovers."), DefaultValue(GetType(Color), "color.DarkGoldenrod")> _
    Public Property SelectedHoverColor1() As Color
        Get
            Return mSelectedHoverColor1
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mColorDefault
            mSelectedHoverColor1 = Value
            Invalidate()
        End Set
    End Property

    <Description("Defines the endColor in chosen LinearGradientMode when button is selected and mouse hovers."), DefaultValue(GetType(Color), "color.Khaki")> _
    Public Property SelectedHoverColor2() As Color
        Get
            Return mSelectedHoverColor2
        End Get
        Set(ByVal Value As Color)
            If Value.Equals(Color.Empty) Then Value = mColorDefault
            mSelectedHoverColor2 = Value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Drawn in place of Image only while Selected is True; with no Image set, an unselected button
    ''' shows no image.
    ''' </summary>
    <Description("Define la imagen que se muestra cuando el botón está seleccionado."), DefaultValue(GetType(Image), "Nothing")> _
Public Property SelectedImage() As Image
        Get
            Return mSelectedImage
        End Get
        Set(ByVal value As Drawing.Image)
            mSelectedImage = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shown in place of Text while Selected is True.
    ''' </summary>
    <Description("Defines the text that is shown when the button is selected."), DefaultValue(GetType(String), "Nothing")> _
    Public Property SelectedText() As String
        Get
            Return mSelectedText
        End Get
        Set(ByVal Value As String)
            mSelectedText = Value
            Invalidate()
        End Set
    End Property

    <Description("Imagen almacenada en el botón para asignarla desde código."), DefaultValue(GetType(Image), "Nothing")> _
    Public Property Imagen1() As Image
        Get
            Return almacenImagen1
        End Get
        Set(ByVal Value As Image)
            almacenImagen1 = Value
            Me.Invalidate()
        End Set
    End Property

    <Description("Imagen almacenada en el botón para asignarla desde código."), DefaultValue(GetType(Image), "Nothing")> _
    Public Property Imagen2() As Image
        Get
            Return almacenImagen2
        End Get
        Set(ByVal Value As Image)
            almacenImagen2 = Value
            Me.Invalidate()
        End Set
    End Property

    <Description("Imagen almacenada en el botón para asignarla desde código."), DefaultValue(GetType(Image), "Nothing")> _
    Public Property Imagen3() As Image
        Get
            Return almacenImagen3
        End Get
        Set(ByVal Value As Image)
            almacenImagen3 = Value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The hover flag drives the hover colors, the border hover and the hover text color; the
    ''' raised offsets depend instead on the live cursor test in OnPaint.
    ''' </summary>
    Private Sub BouncingHoverButton_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) _
        Handles Me.MouseEnter
        mMouseHover = True
        Invalidate()
    End Sub

    Private Sub BouncingHoverButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) _
        Handles Me.MouseLeave
        mMouseHover = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' MouseDown selects the click colors for the next repaint; MouseUp clears the flag and
    ''' repaints again.
    ''' </summary>
    Private Sub BouncingHoverButton_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles Me.MouseDown
        blnClicked = True
        Invalidate()
    End Sub

    Private Sub BouncingHoverButton_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) _
        Handles Me.MouseUp
        blnClicked = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' For Alternative, the first click selects the button and deselects the rest of the group, and
    ''' further clicks do nothing, so it is cleared only by another button of the group or by code.
    ''' For Check, each click flips the state. mSelected is written directly, bypassing the Selected
    ''' setter, so no Invalidate happens here.
    ''' </summary>
    Private Sub BouncingHoverButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        If mButtonType = BouncingHoverButtonType.Normal Then Exit Sub
        If mButtonType = BouncingHoverButtonType.Alternative Then
            If Not mSelected Then
                mSelected = True
                UnselectOtherButtons(Me)
            Else
                Exit Sub
            End If
        Else
            mSelected = Not mSelected
        End If
    End Sub

    ''' <summary>
    ''' In Standard style HoverForeColor follows ForeColor, so a later switch to BouncingHover
    ''' starts with hover text in the same color.
    ''' </summary>
    Private Sub BouncingHoverButton_ForeColorChanged(ByVal sender As Object, ByVal e As EventArgs) _
        Handles Me.ForeColorChanged
        If FlatStyle = FltStyle.Standard Then HoverForeColor = Me.ForeColor
    End Sub

#End Region
End Class
