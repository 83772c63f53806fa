' Stands in for DevComponents DotNetBar (no registry serves it): the enumerations the forms and
' controls set. eShortcut values are the Keys combinations they name, so shortcuts can be dispatched.
Namespace DevComponents.DotNetBar

    Public Enum eCornerType
        Inherit
        Square
        Rounded
        Diagonal
        Rectangular
    End Enum

    Public Enum eStyleBorderType
        None
        Solid
        Dash
        Dot
        DashDot
        DashDotDot
        [Double]
        Etched
    End Enum

    Public Enum eDotNetBarStyle
        OfficeXP
        Office2000
        Office2003
        VS2005
        Office2007
        Office2010
        Windows7
        StyleManagerControlled
        Metro
        VS2010
        StyleManager = StyleManagerControlled
    End Enum

    Public Enum eButtonStyle
        [Default]
        TextOnlyAlways
        ImageAndText
    End Enum

    Public Enum eColorSchemePart
        None
        BarBackground
        BarBackground2
        BarDockedBorder
        ItemBackground
        ItemBackground2
        ItemBorder
        ItemPressedBackground
        ItemPressedBorder
        ItemSeparator
        ItemText
        PanelBackground
        PanelBackground2
        PanelBorder
        PanelText
        Separator
    End Enum

    Public Enum eBorderType
        None
        Bump
        Etched
        Raised
        Sunken
        SingleLine
        DoubleLine
        DashLineBorder
    End Enum

    <Flags>
    Public Enum eBorderSide
        None = 0
        Left = 1
        Right = 2
        Top = 4
        Bottom = 8
        All = 15
    End Enum

    Public Enum eCheckBoxStyle
        CheckBox
        RadioButton
    End Enum

    ''' <summary>A keyboard shortcut; each value is the System.Windows.Forms.Keys combination it names.</summary>
    Public Enum eShortcut
        None = 0
        F1 = Keys.F1
        F2 = Keys.F2
        F5 = Keys.F5
        Del = Keys.Delete
        Ins = Keys.Insert
        CtrlA = Keys.Control Or Keys.A
        CtrlC = Keys.Control Or Keys.C
        CtrlD = Keys.Control Or Keys.D
        CtrlN = Keys.Control Or Keys.N
        CtrlO = Keys.Control Or Keys.O
        CtrlR = Keys.Control Or Keys.R
        CtrlS = Keys.Control Or Keys.S
        CtrlV = Keys.Control Or Keys.V
        CtrlX = Keys.Control Or Keys.X
        CtrlY = Keys.Control Or Keys.Y
        CtrlZ = Keys.Control Or Keys.Z
    End Enum

    Public Enum eOrientation
        Horizontal
        Vertical
    End Enum

    Public Enum eEventSource
        Code
        Mouse
        Keyboard
    End Enum

    Public Enum eButtonImageListSelection
        NotSet
        Small
        Medium
        Large
    End Enum

    Public Enum eButtonColor
        [Default]
        Flat
        BlueWithBackground
        OrangeWithBackground
        LightOrangeWithBackground
    End Enum

    Public Enum eLayoutType
        Toolbar
        DockContainer
        TaskList
    End Enum

    Public Enum ePopupSide
        [Default]
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum eImagePosition
        Left
        Right
        Top
        Bottom
    End Enum

    Public Enum eGrabHandleStyle
        None
        Caption
        Office2003
        ResizeHandle
    End Enum

    Public Enum eProgressItemType
        Standard
        Marquee
    End Enum

    Public Enum eHorizontalItemsAlignment
        Left
        Center
        Right
    End Enum

    Public Enum eDockSide
        None
        Left
        Right
        Top
        Bottom
        Document
    End Enum

    Public Enum eBackgroundImagePosition
        Stretch
        Center
        Tile
    End Enum

    Public Enum eBarType
        Toolbar
        MenuBar
        StatusBar
        DockWindow
    End Enum

    Public Enum eTabStripAlignment
        Top
        Bottom
        Left
        Right
    End Enum

    Public Enum eWizardFormAcceptButton
        None
        [Next]
        Finish
        FinishAndNext
    End Enum

    Public Enum eTooltipColor
        [Default]
        Gray
        Lemon
    End Enum

    Public Enum eTabStripStyle
        Flat
        Metro
    End Enum

    Public Enum eTabLayoutType
        FitContainer
        FixedWithNavigationBox
    End Enum

    Public Enum eStyleTextAlignment
        Near
        Center
        Far
    End Enum

    Public Enum eStyleTextTrimming
        None
        Character
        Word
        EllipsisCharacter
    End Enum

    Public Enum ePopupAnimation
        None
        SystemDefault
    End Enum

    Public Enum eMenuVisibility
        VisibleIfRecentlyUsed
        VisibleAlways
    End Enum

    Public Enum eGradientType
        Linear
        Radial
    End Enum

    Public Enum eBallonStyle
        Balloon
        Alert
        Office2007Alert
    End Enum

    <Flags>
    Public Enum eTaskDialogButton
        None = 0
        Ok = 1
        Yes = 2
        No = 4
        Cancel = 8
        Close = 16
    End Enum

    Public Enum eTaskDialogResult
        None
        Ok
        Yes
        No
        Cancel
        Close
    End Enum

    Public Enum eTaskDialogIcon
        None
        Information
        Help
        Exclamation
        [Stop]
        Question
        Shield
        BlueStop
    End Enum

    Public Enum eTaskDialogBackgroundColor
        [Default]
        Silver
        Tan
        DarkBlue
        Aqua
        Red
        OliveGreen
        Blue
        Orange
    End Enum

End Namespace

Namespace DevComponents.Editors

    Public Enum eHorizontalAlignment
        Left
        Center
        Right
    End Enum

End Namespace

Namespace DevComponents.AdvTree

    Public Enum eNodeExpandVisibility
        Auto
        Visible
        Hidden
    End Enum

    Public Enum eMultiSelectRule
        SameParent
        AnyNode
    End Enum

    Public Enum eTreeAction
        Code
        Mouse
        Keyboard
    End Enum

    Public Enum eNodeInsertPosition
        None
        Before
        After
        Child
    End Enum

End Namespace
