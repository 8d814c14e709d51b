''' <summary>
''' Color table for a ToolStripProfessionalRenderer. Each getter reads SystemColors when called, so
''' the colors follow the current system scheme.
''' </summary>
Class CustomProfessionalColors
    Inherits ProfessionalColorTable


    ''' <summary>
    ''' The three ToolStripGradient stops run from the window color through the control color to the
    ''' darker control shade. Each getter rereads SystemColors, so no color is cached between
    ''' paints.
    ''' </summary>
    Public Overrides ReadOnly Property ToolStripGradientBegin As System.Drawing.Color
        Get
            Return SystemColors.Window
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientMiddle As System.Drawing.Color
        Get
            Return SystemColors.Control
        End Get
    End Property

    Public Overrides ReadOnly Property ToolStripGradientEnd As System.Drawing.Color
        Get
            Return SystemColors.ControlDark
        End Get
    End Property

    ''' <summary>
    ''' This is the only button color here returned without passing through ColorChange, so it keeps
    ''' the system color's own alpha while the hover and pressed fills are tinted.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonSelectedBorder As System.Drawing.Color
        Get
            Return SystemColors.ActiveCaption
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientBegin As System.Drawing.Color
        Get
            ' Alpha 64 of 255 is about a quarter opaque, so the highlight shows as a pale tint
            ' over the strip background.
            Return ColorChange(SystemColors.MenuHighlight, 64)
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientMiddle As System.Drawing.Color
        Get
            ' Middle and End repeat Begin's call, so the hover fill is flat. If MenuHighlight were
            ' (0, 120, 215), each stop would be ARGB (64, 0, 120, 215).
            Return ColorChange(SystemColors.MenuHighlight, 64)
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonSelectedGradientEnd As System.Drawing.Color
        Get
            Return ColorChange(SystemColors.MenuHighlight, 64)

        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientBegin As System.Drawing.Color
        Get
            ' Alpha 160 is about 63 percent opaque, giving pressed buttons a stronger tone than
            ' hovered ones.
            Return ColorChange(SystemColors.ActiveCaption, 160)

        End Get
    End Property

    ''' <summary>
    ''' The same call as ButtonPressedGradientBegin keeps the pressed fill flat. Changing only one
    ''' of the three stops would turn it into a visible gradient.
    ''' </summary>
    Public Overrides ReadOnly Property ButtonPressedGradientMiddle As System.Drawing.Color
        Get
            Return ColorChange(SystemColors.ActiveCaption, 160)
        End Get
    End Property

    Public Overrides ReadOnly Property ButtonPressedGradientEnd As System.Drawing.Color
        Get
            Return ColorChange(SystemColors.ActiveCaption, 160)
        End Get
    End Property

    Public Overrides ReadOnly Property MenuStripGradientBegin As System.Drawing.Color
        Get
            ' The menu strip fades from the control color to the lighter control shade. These two
            ' stops are the only menu-strip gradient colors overridden here.
            Return SystemColors.Control
        End Get

    End Property

    Public Overrides ReadOnly Property MenuStripGradientEnd As System.Drawing.Color
        Get
            Return SystemColors.ControlLight

        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientBegin As System.Drawing.Color
        Get
            ' Selected menu items use MenuHighlight at alpha 160. That is a stronger tint than the
            ' alpha 64 used by hovered buttons, MenuItemSelected and CheckBackground.
            Return ColorChange(SystemColors.MenuHighlight, 160)
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelectedGradientEnd As System.Drawing.Color
        Get
            Return ColorChange(SystemColors.MenuHighlight, 160)
        End Get
    End Property


    Public Overrides ReadOnly Property MenuBorder As System.Drawing.Color
        Get
            Return SystemColors.AppWorkspace
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientBegin As System.Drawing.Color
        Get
            ' All three pressed stops return ControlLight, so a pressed menu item gets a flat fill
            ' in the same color that ends the menu strip gradient.
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientMiddle As System.Drawing.Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemPressedGradientEnd As System.Drawing.Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemBorder As System.Drawing.Color
        Get
            ' Alpha 128 draws the item border at half opacity.
            Return ColorChange(SystemColors.HotTrack, 128)
        End Get
    End Property

    Public Overrides ReadOnly Property MenuItemSelected As System.Drawing.Color
        Get
            Return ColorChange(SystemColors.MenuHighlight, 64)
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientBegin As System.Drawing.Color
        Get
            ' The image margin goes from lightest to darkest: ControlLightLight, then
            ' ControlLight, then Control.
            Return SystemColors.ControlLightLight
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientMiddle As System.Drawing.Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property ImageMarginGradientEnd As System.Drawing.Color
        Get
            Return SystemColors.Control
        End Get
    End Property

    Public Overrides ReadOnly Property SeparatorDark As System.Drawing.Color
        Get
            ' SeparatorDark and SeparatorLight use the darker and lighter control shades. If they
            ' were set to the same color, the two lines of a separator would no longer contrast.
            Return SystemColors.ControlDark
        End Get
    End Property


    Public Overrides ReadOnly Property SeparatorLight As System.Drawing.Color
        Get
            Return SystemColors.ControlLight
        End Get
    End Property

    Public Overrides ReadOnly Property CheckBackground As System.Drawing.Color
        Get
            ' The check background shares the quarter-opacity tint of hovered buttons. Its
            ' selected and pressed variants below return InactiveCaption unchanged.
            Return ColorChange(SystemColors.MenuHighlight, 64)
        End Get
    End Property

    Public Overrides ReadOnly Property CheckSelectedBackground As System.Drawing.Color
        Get
            Return SystemColors.InactiveCaption
        End Get
    End Property

    Public Overrides ReadOnly Property CheckPressedBackground As System.Drawing.Color
        Get
            Return SystemColors.InactiveCaption
        End Get
    End Property

    ''' <summary>
    ''' Returns cl with alpha a unless all three channels are 220 or more; such near-white colors
    ''' come back unchanged, keeping their own alpha. a must be 0 to 255, or Color.FromArgb throws.
    ''' Example: (0, 120, 215) with a = 64 gives ARGB (64, 0, 120, 215).
    ''' </summary>
    Function ColorChange(ByVal cl As Color, ByVal a As Integer) As Color
        ' One channel below 220 is enough to apply the alpha.
        If cl.R < 220 Or cl.G < 220 Or cl.B < 220 Then
            ' Only the alpha is replaced and R, G and B are copied as they are. So a = 255 gives
            ' the plain color and a = 0 gives a fully transparent one.
            Return Color.FromArgb(a, cl.R, cl.G, cl.B)
        Else
            ' This branch is reached only when R, G and B are all at least 220, for example (240,
            ' 240, 240). Such a pale color is returned as is rather than turned into a faint tint.
            Return cl
        End If
    End Function
End Class
