' Extends the WinForms ToolTip so that one chosen control's tooltip is painted with a diagonal
' gradient, an optional title band with a scaled image, and custom fonts, and is sized to fit.
' Constructors, property setters and the Show overloads only store settings in fields. The Popup
' handler then sets the tooltip size and the Draw handler paints it, both reading those same
' fields. Both handlers act only when the event's control is the one held in AssociatedControl,
' which the constructors and the SetToolTip overload set, so tooltips of other controls keep the
' standard size and look.
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text


Public Class ToolTipEx
    Inherits ToolTip

#Region "DECLARATIONS & PROPRIETES"
    ''' <summary>
    ''' Chooses the text that Popup measures and Draw paints: AssociatedControlToolTipContent takes
    ''' the caption registered for the control, while UserDefinedToolTipContent takes Content, but
    ''' only when Content is not empty.
    ''' </summary>
    Public Enum eContentPriority
        AssociatedControlToolTipContent = 1
        UserDefinedToolTipContent = 2
    End Enum

    Public Property Content() As String
        Get
            Return _Content
        End Get
        Set(ByVal Value As String)
            _Content = Value
        End Set
    End Property
    ''' <summary>
    ''' The default is non-empty, yet with the default ContentPriority it is still not shown; the
    ''' control's caption is painted instead until ContentPriority is set to
    ''' UserDefinedToolTipContent.
    ''' </summary>
    Private _Content As String = "Votre contenu ici"

    ''' <summary>
    ''' Drawn at the top left of the title band and scaled to TitleHeight; its scaled width also
    ''' shifts the centred title to the right and widens the popup.
    ''' </summary>
    Public Property TitleImage() As Image
        Get
            Return _TitleImage
        End Get
        Set(ByVal Value As Image)
            _TitleImage = Value
        End Set
    End Property
    Private _TitleImage As Image

    Public Property ContentImage() As Image
        Get
            Return _ContentImage
        End Get
        Set(ByVal Value As Image)
            _ContentImage = Value
        End Set
    End Property
    Private _ContentImage As Image

    Public Property TitleFont() As Font
        Get
            Return _TitleFont
        End Get
        Set(ByVal Value As Font)
            ' Nothing is ignored, so once set the font can never be cleared; the Show overloads
            ' also rely on this to keep the previous font when they pass Nothing.
            If Value IsNot Nothing Then _TitleFont = Value
        End Set
    End Property
    Private _TitleFont As New Font("Arial", 8.25, FontStyle.Bold, GraphicsUnit.Point, 0)

    Public Property ContentFont() As Font
        Get
            Return _ContentFont
        End Get
        Set(ByVal Value As Font)
            If Value IsNot Nothing Then _ContentFont = Value
        End Set
    End Property
    Private _ContentFont As New Font("Arial", 8.25, FontStyle.Regular, GraphicsUnit.Point, 0)

    ''' <summary>
    ''' Read by Popup only when AutoSize is False and the value is not 0 by 0; a 0 by 0 value, which
    ''' is what assigning Nothing gives, means the size is computed from the text instead.
    ''' </summary>
    Public Property Size() As Size
        Get
            Return _Size
        End Get
        Set(ByVal Value As Size)
            _Size = Value
        End Set
    End Property
    Private _Size As Size

    Public Property AssociatedControl() As Control
        Get
            Return _AssociatedControl
        End Get
        Set(ByVal Value As Control)
            _AssociatedControl = Value
        End Set
    End Property
    ''' <summary>
    ''' Draw and Popup compare the event's control to this reference by identity, so only this one
    ''' control gets the custom painting and sizing.
    ''' </summary>
    Private _AssociatedControl As Control

    Public Property TitleHeight() As Integer
        Get
            Return _TitleHeight
        End Get
        Set(ByVal Value As Integer)
            _TitleHeight = Value
        End Set
    End Property
    ''' <summary>
    ''' Height in pixels of the title band: the y of the separator line, the height the title image
    ''' is scaled to, and an amount Popup always adds to the tooltip height. Draw skips the band
    ''' when it is 0 or less.
    ''' </summary>
    Private _TitleHeight As Integer = 40

    Public Property Margin() As Integer
        Get
            Return _Margin
        End Get
        Set(ByVal Value As Integer)
            _Margin = Value
        End Set
    End Property
    ''' <summary>
    ''' Padding in pixels: Draw offsets the content text by it from the left and from the top (or
    ''' from the separator line), and Popup adds it twice to each dimension.
    ''' </summary>
    Private _Margin As Integer = 15

    Public Property AutoSize() As Boolean
        Get
            Return _AutoSize
        End Get
        Set(ByVal Value As Boolean)
            _AutoSize = Value
        End Set
    End Property
    ''' <summary>
    ''' When True, Popup sizes the tooltip from the measured text; when False, Popup uses Size if it
    ''' is non-zero and otherwise still measures.
    ''' </summary>
    Private _AutoSize As Boolean = True

    Public Property ContentPriority() As eContentPriority
        Get
            Return _ContentPriority
        End Get
        Set(ByVal Value As eContentPriority)
            _ContentPriority = Value
        End Set
    End Property
    Private _ContentPriority As eContentPriority = eContentPriority.AssociatedControlToolTipContent

    Public Property GradientColor() As Color
        Get
            Return _GradientColor
        End Get
        Set(ByVal Value As Color)
            _GradientColor = Value
        End Set
    End Property
    ''' <summary>
    ''' Start colour of the background gradient, which blends from the top left corner to BackColor
    ''' at the bottom right.
    ''' </summary>
    Private _GradientColor As Color = Color.AntiqueWhite
#End Region

#Region "CONSTRUCTEURS"
    ''' <summary>
    ''' Every constructor follows one pattern: store title, content, images, fonts, control and size
    ''' in the fields that Popup and Draw read later.
    ''' </summary>
    Public Sub New()
        TitleImage = Nothing
        ContentImage = Nothing
        ' The font setters ignore Nothing, so both fonts keep the Arial defaults given at the field
        ' declarations until set.
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = Nothing
        ' Nothing converts to a 0 by 0 Size, which Popup reads as having no fixed size.
        Size = Nothing
    End Sub
    Public Sub New(ByVal myAssociatedControl As Control)
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = myAssociatedControl
        Size = Nothing
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myAssociatedControl As Control)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = myAssociatedControl
        Size = Nothing
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal myAssociatedControl As Control)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = myAssociatedControl
        Size = Nothing
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleImage As Image, ByVal myContentImage As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal myAssociatedControl As Control)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = myTitleImage
        ContentImage = myContentImage
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = myAssociatedControl
        Size = Nothing
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = Nothing
        Size = Nothing
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleFont As Font, ByVal myContentFont As Font)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = Nothing
        Size = Nothing
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleImage As Image, ByVal myContentImage As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = myTitleImage
        ContentImage = myContentImage
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = Nothing
        Size = Nothing
    End Sub
    Public Sub New(ByVal myAssociatedControl As Control, ByVal mySize As Size)
        ' This new instance has no captions registered yet, so GetToolTip yields an empty string
        ' here; an empty Content makes Draw and Popup fall back to the control's caption whatever
        ' ContentPriority says.
        Content = GetToolTip(myAssociatedControl)
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = myAssociatedControl
        ' Me is needed because the parameter-free name Size would otherwise refer to the type in
        ' this context; a non-zero size is used only when AutoSize is later set to False.
        Me.Size = mySize
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myAssociatedControl As Control, ByVal mySize As Size)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = myAssociatedControl
        Me.Size = mySize
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal myAssociatedControl As Control, ByVal mySize As Size)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = myAssociatedControl
        Me.Size = mySize
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleImage As Image, ByVal myContentImage As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal myAssociatedControl As Control, ByVal mySize As Size)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = myTitleImage
        ContentImage = myContentImage
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = myAssociatedControl
        Me.Size = mySize
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal mySize As Size)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = Nothing
        ContentFont = Nothing
        AssociatedControl = Nothing
        Me.Size = mySize
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal mySize As Size)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = Nothing
        ContentImage = Nothing
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = Nothing
        Me.Size = mySize
    End Sub
    Public Sub New(ByVal myTitle As String, ByVal myContent As String, ByVal myTitleImage As Image, ByVal myContentImage As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal mySize As Size)
        ToolTipTitle = myTitle
        Content = myContent
        TitleImage = myTitleImage
        ContentImage = myContentImage
        TitleFont = myTitleFont
        ContentFont = myContentFont
        AssociatedControl = Nothing
        Me.Size = mySize
    End Sub
#End Region

    'on surcharge les fonctions basiques de Show()
#Region "SURCHARGE DES SHOW()"
    ''' <summary>
    ''' Each Show overload stores title, text, images and fonts in the fields that Popup and Draw
    ''' read, then hands the text to the base Show. The custom painting applies only when the
    ''' event's control is AssociatedControl, and myText itself is painted only when ContentPriority
    ''' is UserDefinedToolTipContent.
    ''' </summary>
    Public Overloads Sub Show(ByVal myTitle As String, ByVal myText As String, ByVal myTitlePicture As Image, ByVal myContentPicture As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal window As IWin32Window)
        Content = myText
        ToolTipTitle = myTitle
        TitleImage = myTitlePicture
        ' Nothing images clear the stored images here, while Nothing fonts leave the earlier fonts
        ' in place because those setters ignore Nothing.
        ContentImage = myContentPicture
        TitleFont = myTitleFont
        ContentFont = myContentFont
        MyBase.Show(myText, window)
    End Sub

    Public Overloads Sub Show(ByVal myTitle As String, ByVal myText As String, ByVal myTitlePicture As Image, ByVal myContentPicture As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal window As IWin32Window, ByVal duration As Integer)
        Content = myText
        ToolTipTitle = myTitle
        TitleImage = myTitlePicture
        ContentImage = myContentPicture
        TitleFont = myTitleFont
        ContentFont = myContentFont
        ' duration is passed to the base Show, which hides the tooltip after that many
        ' milliseconds.
        MyBase.Show(myText, window, duration)
    End Sub

    Public Overloads Sub Show(ByVal myTitle As String, ByVal myText As String, ByVal myTitlePicture As Image, ByVal myContentPicture As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal window As IWin32Window, ByVal x As Integer, ByVal y As Integer)
        Content = myText
        ToolTipTitle = myTitle
        TitleImage = myTitlePicture
        ContentImage = myContentPicture
        TitleFont = myTitleFont
        ContentFont = myContentFont
        ' x and y are passed to the base Show as the position of the tooltip relative to window.
        MyBase.Show(myText, window, x, y)
    End Sub

    Public Overloads Sub Show(ByVal myTitle As String, ByVal myText As String, ByVal myTitlePicture As Image, ByVal myContentPicture As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal window As IWin32Window, ByVal point As Point)
        Content = myText
        ToolTipTitle = myTitle
        TitleImage = myTitlePicture
        ContentImage = myContentPicture
        TitleFont = myTitleFont
        ContentFont = myContentFont
        ' point is passed to the base Show as the position of the tooltip relative to window.
        MyBase.Show(myText, window, point)
    End Sub

    Public Overloads Sub Show(ByVal myTitle As String, ByVal myText As String, ByVal myTitlePicture As Image, ByVal myContentPicture As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal window As IWin32Window, ByVal point As Point, ByVal duration As Integer)
        Content = myText
        ToolTipTitle = myTitle
        TitleImage = myTitlePicture
        ContentImage = myContentPicture
        TitleFont = myTitleFont
        ContentFont = myContentFont
        MyBase.Show(myText, window, point, duration)
    End Sub

    Public Overloads Sub Show(ByVal myTitle As String, ByVal myText As String, ByVal myTitlePicture As Image, ByVal myContentPicture As Image, ByVal myTitleFont As Font, ByVal myContentFont As Font, ByVal window As IWin32Window, ByVal x As Integer, ByVal y As Integer, ByVal duration As Integer)
        Content = myText
        ToolTipTitle = myTitle
        TitleImage = myTitlePicture
        ContentImage = myContentPicture
        TitleFont = myTitleFont
        ContentFont = myContentFont
        ' Combines an explicit position relative to window with a display time in milliseconds,
        ' both handled by the base Show.
        MyBase.Show(myText, window, x, y, duration)
    End Sub
#End Region

#Region "DRAWING"
    ''' <summary>
    ''' The base ToolTip raises Draw only when OwnerDraw is True. For the matching control the
    ''' handler fills the gradient, draws the border, then draws either a title band with separator,
    ''' centred title and content below it, or just the content, and finally the scaled title image.
    ''' </summary>
    Private Sub ToolTipEx_Draw(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawToolTipEventArgs) Handles Me.Draw
        'si le tooltip est associé au control, sinon, actions standard pour les autres tooltips
        If e.AssociatedControl Is AssociatedControl Then
            Dim tempString As String

            ' ClearType grid fitting applies to every DrawString call below on this Graphics.
            e.Graphics.TextRenderingHint = TextRenderingHint.ClearTypeGridFit

            '-- on créé un brush dégradé pour le fond, entre la couleur de dégradé et la couleur de fond --#1
            Using myBrush As New LinearGradientBrush(e.Bounds, _
                                                     GradientColor, _
                                                     BackColor, _
                                                     LinearGradientMode.ForwardDiagonal)
                ' Filled before DrawBorder so that the border is painted on top of the gradient.
                e.Graphics.FillRectangle(myBrush, e.Bounds)
            End Using

            '-- on affiche le cadre --#2
            e.DrawBorder()

            '-- on créé le titre, si existant, sinon rien --#3
            If TitleHeight > 0 And ToolTipTitle <> String.Empty And ToolTipTitle <> Nothing Then
                ' The title band is drawn only when TitleHeight is positive and ToolTipTitle is
                ' neither empty nor Nothing; otherwise the content starts at Margin from the top.
                Dim centreX As Integer, centreY As Integer

                Dim imageWidth As Integer = 0
                'si il y a une photo, on lui donne une largeur proportionnelle à la hauteur de la zone
                If TitleImage IsNot Nothing Then
                    ' Keeps the image's aspect ratio at TitleHeight: a 60 by 30 image with
                    ' TitleHeight 40 gives 60 / 30 * 40 = 80; the Double result is rounded when
                    ' assigned to the Integer.
                    imageWidth = TitleImage.Width / TitleImage.Height * TitleHeight
                End If

                '-- on trace la ligne de séparation --#3.1
                e.Graphics.DrawLine(Pens.Black, _
                                     0, TitleHeight, _
                                     e.Bounds.Width, TitleHeight)

                '-- on affiche le titre centré horizontalement (donc en prenant compte de la possible photo) et verticalement --#3.2
                tempString = ToolTipTitle
                ' Centres the title in the part of the band right of the image: with bounds width
                ' 300, imageWidth 80 and title width 100, (220 / 2) + 80 - 50 = 140, so the text
                ' spans 140 to 240 around 190, the middle of 80 to 300.
                centreX = ((e.Bounds.Width - imageWidth) / 2) + imageWidth - (e.Graphics.MeasureString(tempString, TitleFont).Width) \ 2
                ' Vertical centring in the band: TitleHeight 40 and a text height of 14 give (40 -
                ' 14) \ 2 = 13.
                centreY = (TitleHeight - e.Graphics.MeasureString(tempString, TitleFont).Height) \ 2
                Using myTextBrush As New SolidBrush(ForeColor)
                    e.Graphics.DrawString(tempString, TitleFont, myTextBrush, centreX, centreY)
                End Using

                '-- on créé le contenu --#4
                If Content = String.Empty Or Content = Nothing Or ContentPriority = eContentPriority.AssociatedControlToolTipContent Then
                    ' Or evaluates all three tests; a Nothing string compares equal to
                    ' String.Empty in VB, so the first two tests match the same values.
                    tempString = GetToolTip(AssociatedControl)
                Else
                    tempString = Content
                End If
                Using myTextBrush As New SolidBrush(ForeColor)
                    ' The content starts Margin pixels in from the left and Margin pixels below
                    ' the separator line.
                    e.Graphics.DrawString(tempString, ContentFont, myTextBrush, Margin, Margin + TitleHeight)
                End Using

            Else
                '-- on créé le contenu --#4
                If Content = String.Empty Or Content = Nothing Or ContentPriority = eContentPriority.AssociatedControlToolTipContent Then
                    tempString = GetToolTip(AssociatedControl)
                Else
                    tempString = Content
                End If
                Using myTextBrush As New SolidBrush(ForeColor)
                    ' Without a title band the content starts Margin pixels from the top left
                    ' corner.
                    e.Graphics.DrawString(tempString, ContentFont, myTextBrush, Margin, Margin)
                End Using
            End If

            '-- on affiche la photo dans le coin supérieur gauche --#5
            If TitleImage IsNot Nothing Then
                ' Drawn whenever TitleImage is set, even when the title band was skipped. New
                ' Bitmap makes a copy, so MakeTransparent below changes only that copy, which is
                ' disposed after drawing.
                Dim myPhoto As New Bitmap(TitleImage)
                Dim coordX As Integer, coordY As Integer, newWidth As Integer, newHeight As Integer

                ' For a 60 by 30 image and TitleHeight 40: width 2 * 40 - 3 = 77 and height 37;
                ' placed at (2, 2) it ends at y 39, just above the separator at y 40.
                newWidth = (myPhoto.Width / myPhoto.Height) * TitleHeight - 3
                newHeight = TitleHeight - 3
                coordX = 2
                coordY = 2

                ' White pixels of the copy become transparent so the gradient shows through them.
                myPhoto.MakeTransparent(Color.White)
                e.Graphics.DrawImage(myPhoto, coordX, coordY, newWidth, newHeight)
                myPhoto.Dispose()
            End If

        Else
            'dessin standard
            e.DrawBackground()
            ' Default background, border and text for tooltips of any control other than
            ' AssociatedControl.
            e.DrawBorder()
            e.DrawText()
        End If
    End Sub
#End Region

#Region "POPUP"
    ''' <summary>
    ''' Records control as AssociatedControl before registering the caption, so each call moves the
    ''' custom look to the last control passed and earlier controls revert to standard drawing and
    ''' sizing. This shadows the base method rather than overriding it, so a call through a
    ''' ToolTip-typed reference skips it and leaves AssociatedControl unchanged.
    ''' </summary>
    Public Overloads Sub SetToolTip(ByVal control As Control, ByVal caption As String)
        AssociatedControl = control
        MyBase.SetToolTip(control, caption)
    End Sub

    ''' <summary>
    ''' Runs before each display and sets e.ToolTipSize, the size of the window that Draw then
    ''' paints; only the AssociatedControl's tooltip is resized, others keep the base size.
    ''' </summary>
    Private Sub ToolTipEx_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles Me.Popup
        Dim myWidth As Integer, myHeight As Integer, myFinalWidth As Integer, myFinalHeight As Integer
        Dim imageWidth As Integer = 0

        'on créé la possible photo dans le coin
        If TitleImage IsNot Nothing Then
            ' Same aspect-ratio width as in Draw, used below so that the title plus image fit
            ' within the computed width.
            imageWidth = TitleImage.Width / TitleImage.Height * TitleHeight
        End If

        'on est sur le bon controle (obligé de le mettre car il semble y avoir un bug si qq'un switch dans la fenetre)
        If e.AssociatedControl Is AssociatedControl Then
            Dim myTitleWidth As Integer, myTitleHeight As Integer

            '-- calcul du titre --#1
            myTitleWidth = TextRenderer.MeasureText(ToolTipTitle, TitleFont).Width
            myTitleHeight = TextRenderer.MeasureText(ToolTipTitle, TitleFont).Height

            '-- calcul du contenu --#2
            If Content = String.Empty Or Content = Nothing Or ContentPriority = eContentPriority.AssociatedControlToolTipContent Then
                ' As in Draw, the control's own caption is measured unless Content is set and
                ' ContentPriority is UserDefinedToolTipContent.
                myWidth = TextRenderer.MeasureText(GetToolTip(e.AssociatedControl), ContentFont).Width
                myHeight = TextRenderer.MeasureText(GetToolTip(e.AssociatedControl), ContentFont).Height
            Else
                ' User-defined Content is measured with ContentFont, matching the font Draw paints
                ' it with.
                myWidth = TextRenderer.MeasureText(Content, ContentFont).Width
                myHeight = TextRenderer.MeasureText(Content, ContentFont).Height
            End If

            '-- traitement de la taille --#3
            If Not AutoSize Then
                'taille fixe
                If Size <> Nothing Or Size.Height + Size.Width > 0 Then
                    'size is specified
                    e.ToolTipSize = New Size(Size.Width, Size.Height)
                Else
                    'AutoSize = false mais aucune size précisée --> autosize mais avec marges plus grandes...
                    myFinalWidth = myWidth + Margin * 2
                    ' Reached when AutoSize is False and Size is 0 by 0; the width is the larger
                    ' of content width plus both margins and title width plus image width plus
                    ' both margins, computed the same way as the automatic branch.
                    If myTitleWidth + imageWidth + Margin * 2 > myFinalWidth Then
                        myFinalWidth = myTitleWidth + imageWidth + Margin * 2
                    End If
                    myFinalHeight = myHeight + Margin * 2
                    ' TitleHeight is added to the height whether or not a title is set.
                    myFinalHeight += TitleHeight
                    e.ToolTipSize = New Size(myFinalWidth, myFinalHeight)
                End If
            Else
                'taille automatique
                myFinalWidth = myWidth + Margin * 2
                ' Example: content 120 by 30, title 100 wide, imageWidth 80, Margin 15 gives width
                ' max(120 + 30, 100 + 80 + 30) = 210 and height 30 + 30 + 40 = 100.
                If myTitleWidth + imageWidth + Margin * 2 > myFinalWidth Then
                    myFinalWidth = myTitleWidth + imageWidth + Margin * 2
                End If
                myFinalHeight = myHeight + Margin * 2
                myFinalHeight += TitleHeight
                ' The base ToolTip uses this size for the tooltip window, and Draw's e.Bounds
                ' covers that same window.
                e.ToolTipSize = New Size(myFinalWidth, myFinalHeight)
            End If
        End If
    End Sub
#End Region

End Class
