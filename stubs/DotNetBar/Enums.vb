' Stand-in for the DotNetBar control library: the enums the program's designers set.
Namespace DevComponents.DotNetBar
    Public Enum eDotNetBarStyle
        Office2003
        Office2007
        Office2010
        StyleManagerControlled
    End Enum
    Public Enum eCornerType
        Square
        Rounded
    End Enum
    Public Enum eColorSchemePart
        None
        PanelBackground
        PanelBackground2
        PanelText
        PanelBorder
        ItemText
        BarBackground
        BarDockedBorder
    End Enum
    Public Enum eStyleBorderType
        None
        Solid
    End Enum
    Public Enum eBorderType
        None
        SingleLine
        Etched
    End Enum
    Public Enum eButtonStyle
        [Default]
        ImageAndText
    End Enum
    Public Enum eButtonColor
        Office2007WithBackground
        OrangeWithBackground
    End Enum
    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum
    Public Enum eBarType
        Toolbar
        StatusBar
    End Enum
    Public Enum eMenuVisibility
        VisibleAlways
        VisibleIfRecentlyUsed
    End Enum
    ''' <summary>
    ''' Only these few keys exist here, far fewer than in DotNetBar's eShortcut, so a shortcut the
    ''' library offers but this list lacks will not compile against the stub.
    ''' </summary>
    Public Enum eShortcut
        None
        F1
        F2
        CtrlA
        CtrlC
        CtrlV
        CtrlX
        CtrlY
        CtrlZ
        Del
        Ins
    End Enum
    Public Enum eHorizontalItemsAlignment
        Left
        Center
        Right
    End Enum
    Public Enum eVerticalItemsAlignment
        Top
        Middle
        Bottom
    End Enum
    Public Enum eItemAlignment
        Near
        Far
    End Enum
    Public Enum eStyleTextAlignment
        Near
        Center
        Far
    End Enum
End Namespace

Namespace DevComponents.DotNetBar.Metro
    Public Enum eMetroTileColor
        [Default]
    End Enum
End Namespace

Namespace DevComponents.DotNetBar.Rendering
    Public Enum eOffice2007ColorScheme
        Blue
        Black
        Silver
    End Enum
End Namespace
