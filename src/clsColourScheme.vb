''' <summary>
''' Custom colour scheme class
''' </summary>
Public Class clsColourScheme
    ''' <summary>
    ''' The scheme is identified by ID and Name, which default to 0 and an empty string. All
    ''' remaining fields are colour settings.
    ''' </summary>
    Private intID As Integer = 0
    Private strName As String = ""
    ''' <summary>
    ''' Every colour is held as a string rather than a Color value, and all of them default to
    ''' empty. Nothing here parses or checks them, so whatever turns these strings into colours must
    ''' handle empty or malformed text.
    ''' </summary>
    Private strFormBackground As String = ""
    Private strHighlight As String = ""
    Private strSplitter As String = ""
    ''' <summary>
    ''' The two grid row backgrounds are separate settings with no link between them. Setting one
    ''' never changes the other.
    ''' </summary>
    Private strGridRowBackground As String = ""
    Private strGridRowBackground2 As String = ""
    ''' <summary>
    ''' Text, FrameText, TextEnabled and TextDisabled are four independent strings. Nothing copies
    ''' one into another when only some are set.
    ''' </summary>
    Private strText As String = ""
    Private strFrameText As String = ""
    Private strControlBorder As String = ""
    Private strControlBackground As String = ""
    ''' <summary>
    ''' This field is exposed through the CheckBoxBackground property, whose name differs from the
    ''' field's. It is the only property in this class whose name does not match its field.
    ''' </summary>
    Private strCheckBackground As String = ""
    Private strContextMenuBackground As String = ""
    ''' <summary>
    ''' The Light and Dark fields come in pairs (grip, separator, arrow) that are stored and set one
    ''' at a time. Nothing ensures both halves of a pair are filled.
    ''' </summary>
    Private strGripLight As String = ""
    Private strGripDark As String = ""
    Private strImageMargin As String = ""
    Private strMenuBorder As String = ""
    Private strMenuItemSelectedBorder As String = ""
    Private strMenuItemSelectedBackground As String = ""
    ''' <summary>
    ''' The Seperator spelling appears in both the field and property names, so callers must use it
    ''' exactly as written to reach these members.
    ''' </summary>
    Private strSeperatorLight As String = ""
    Private strSeperatorDark As String = ""
    Private strTextEnabled As String = ""
    Private strTextDisabled As String = ""
    Private strArrowLight As String = ""
    Private strArrowDark As String = ""
    ''' <summary>
    ''' The context menu check border and tick are separate from CheckBoxBackground above. Changing
    ''' one leaves the others as they were.
    ''' </summary>
    Private strContextMenuCheckBorder As String = ""
    Private strContextMenuCheckTick As String = ""
    Private strContextMenuItemSelectedBorderLight As String = ""
    Private strContextMenuItemSelectedBorderDark As String = ""
    ''' <summary>
    ''' The selected context-menu background has three shades, Light, Medium and Dark, each a
    ''' separate string. A scheme needs all three set for every shade to be non-empty.
    ''' </summary>
    Private strContextMenuItemSelectedBackgroundLight As String = ""
    Private strContextMenuItemSelectedBackgroundMedium As String = ""
    Private strContextMenuItemSelectedBackgroundDark As String = ""
    ''' <summary>
    ''' The checked toolbar-item border and background repeat the border-pair and three-shade
    ''' background pattern of the context-menu items, but they are distinct fields with their own
    ''' values.
    ''' </summary>
    Private strToolbarItemCheckedBorderLight As String = ""
    Private strToolbarItemCheckedBorderDark As String = ""
    Private strToolbarItemCheckedBackgroundLight As String = ""
    Private strToolbarItemCheckedBackgroundMedium As String = ""
    Private strToolbarItemCheckedBackgroundDark As String = ""

    ''' <summary>
    ''' Like every property in this class, ID is a pass-through with no validation, so any value,
    ''' including an empty string for the colours, is stored.
    ''' </summary>
    Public Property ID() As Integer
        Get
            Return intID
        End Get
        Set(ByVal value As Integer)
            intID = value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return strName
        End Get
        Set(ByVal value As String)
            strName = value
        End Set
    End Property

    Public Property FormBackground() As String
        Get
            Return strFormBackground
        End Get
        Set(ByVal value As String)
            strFormBackground = value
        End Set
    End Property

    Public Property Highlight() As String
        Get
            Return strHighlight
        End Get
        Set(ByVal value As String)
            strHighlight = value
        End Set
    End Property

    Public Property Splitter() As String
        Get
            Return strSplitter
        End Get
        Set(ByVal value As String)
            strSplitter = value
        End Set
    End Property

    Public Property GridRowBackground() As String
        Get
            Return strGridRowBackground
        End Get
        Set(ByVal value As String)
            strGridRowBackground = value
        End Set
    End Property

    Public Property GridRowBackground2() As String
        Get
            Return strGridRowBackground2
        End Get
        Set(ByVal value As String)
            strGridRowBackground2 = value
        End Set
    End Property

    ''' <summary>
    ''' Text has no base class member to clash with, since the class inherits only from Object. It
    ''' is simply another colour setting.
    ''' </summary>
    Public Property Text() As String
        Get
            Return strText
        End Get
        Set(ByVal value As String)
            strText = value
        End Set
    End Property

    Public Property FrameText() As String
        Get
            Return strFrameText
        End Get
        Set(ByVal value As String)
            strFrameText = value
        End Set
    End Property

    Public Property ControlBorder() As String
        Get
            Return strControlBorder
        End Get
        Set(ByVal value As String)
            strControlBorder = value
        End Set
    End Property

    Public Property ControlBackground() As String
        Get
            Return strControlBackground
        End Get
        Set(ByVal value As String)
            strControlBackground = value
        End Set
    End Property

    ''' <summary>
    ''' The getter and setter read and write strCheckBackground, so a search by the property name
    ''' will not find the field.
    ''' </summary>
    Public Property CheckBoxBackground() As String
        Get
            Return strCheckBackground
        End Get
        Set(ByVal value As String)
            strCheckBackground = value
        End Set
    End Property

    Public Property ContextMenuBackground() As String
        Get
            Return strContextMenuBackground
        End Get
        Set(ByVal value As String)
            strContextMenuBackground = value
        End Set
    End Property

    Public Property GripLight() As String
        Get
            Return strGripLight
        End Get
        Set(ByVal value As String)
            strGripLight = value
        End Set
    End Property

    Public Property GripDark() As String
        Get
            Return strGripDark
        End Get
        Set(ByVal value As String)
            strGripDark = value
        End Set
    End Property

    Public Property ImageMargin() As String
        Get
            Return strImageMargin
        End Get
        Set(ByVal value As String)
            strImageMargin = value
        End Set
    End Property

    Public Property MenuBorder() As String
        Get
            Return strMenuBorder
        End Get
        Set(ByVal value As String)
            strMenuBorder = value
        End Set
    End Property

    Public Property MenuItemSelectedBorder() As String
        Get
            Return strMenuItemSelectedBorder
        End Get
        Set(ByVal value As String)
            strMenuItemSelectedBorder = value
        End Set
    End Property

    Public Property MenuItemSelectedBackground() As String
        Get
            Return strMenuItemSelectedBackground
        End Get
        Set(ByVal value As String)
            strMenuItemSelectedBackground = value
        End Set
    End Property

    ''' <summary>
    ''' Both separator properties keep the field's spelling, so any code reading or writing them
    ''' must use that same spelling.
    ''' </summary>
    Public Property SeperatorLight() As String
        Get
            Return strSeperatorLight
        End Get
        Set(ByVal value As String)
            strSeperatorLight = value
        End Set
    End Property

    Public Property SeperatorDark() As String
        Get
            Return strSeperatorDark
        End Get
        Set(ByVal value As String)
            strSeperatorDark = value
        End Set
    End Property

    Public Property TextEnabled() As String
        Get
            Return strTextEnabled
        End Get
        Set(ByVal value As String)
            strTextEnabled = value
        End Set
    End Property

    Public Property TextDisabled() As String
        Get
            Return strTextDisabled
        End Get
        Set(ByVal value As String)
            strTextDisabled = value
        End Set
    End Property

    Public Property ArrowLight() As String
        Get
            Return strArrowLight
        End Get
        Set(ByVal value As String)
            strArrowLight = value
        End Set
    End Property

    Public Property ArrowDark() As String
        Get
            Return strArrowDark
        End Get
        Set(ByVal value As String)
            strArrowDark = value
        End Set
    End Property

    Public Property ContextMenuCheckBorder() As String
        Get
            Return strContextMenuCheckBorder
        End Get
        Set(ByVal value As String)
            strContextMenuCheckBorder = value
        End Set
    End Property

    Public Property ContextMenuCheckTick() As String
        Get
            Return strContextMenuCheckTick
        End Get
        Set(ByVal value As String)
            strContextMenuCheckTick = value
        End Set
    End Property

    Public Property ContextMenuItemSelectedBorderLight() As String
        Get
            Return strContextMenuItemSelectedBorderLight
        End Get
        Set(ByVal value As String)
            strContextMenuItemSelectedBorderLight = value
        End Set
    End Property

    Public Property ContextMenuItemSelectedBorderDark() As String
        Get
            Return strContextMenuItemSelectedBorderDark
        End Get
        Set(ByVal value As String)
            strContextMenuItemSelectedBorderDark = value
        End Set
    End Property

    ''' <summary>
    ''' The Light, Medium and Dark properties of this group are independent, so setting one shade
    ''' never fills in the others.
    ''' </summary>
    Public Property ContextMenuItemSelectedBackgroundLight() As String
        Get
            Return strContextMenuItemSelectedBackgroundLight
        End Get
        Set(ByVal value As String)
            strContextMenuItemSelectedBackgroundLight = value
        End Set
    End Property

    Public Property ContextMenuItemSelectedBackgroundMedium() As String
        Get
            Return strContextMenuItemSelectedBackgroundMedium
        End Get
        Set(ByVal value As String)
            strContextMenuItemSelectedBackgroundMedium = value
        End Set
    End Property

    Public Property ContextMenuItemSelectedBackgroundDark() As String
        Get
            Return strContextMenuItemSelectedBackgroundDark
        End Get
        Set(ByVal value As String)
            strContextMenuItemSelectedBackgroundDark = value
        End Set
    End Property

    Public Property ToolbarItemCheckedBorderLight() As String
        Get
            Return strToolbarItemCheckedBorderLight
        End Get
        Set(ByVal value As String)
            strToolbarItemCheckedBorderLight = value
        End Set
    End Property

    Public Property ToolbarItemCheckedBorderDark() As String
        Get
            Return strToolbarItemCheckedBorderDark
        End Get
        Set(ByVal value As String)
            strToolbarItemCheckedBorderDark = value
        End Set
    End Property

    ''' <summary>
    ''' The three checked toolbar-item background shades are set one at a time, exactly like the
    ''' context-menu backgrounds above.
    ''' </summary>
    Public Property ToolbarItemCheckedBackgroundLight() As String
        Get
            Return strToolbarItemCheckedBackgroundLight
        End Get
        Set(ByVal value As String)
            strToolbarItemCheckedBackgroundLight = value
        End Set
    End Property

    Public Property ToolbarItemCheckedBackgroundMedium() As String
        Get
            Return strToolbarItemCheckedBackgroundMedium
        End Get
        Set(ByVal value As String)
            strToolbarItemCheckedBackgroundMedium = value
        End Set
    End Property

    Public Property ToolbarItemCheckedBackgroundDark() As String
        Get
            Return strToolbarItemCheckedBackgroundDark
        End Get
        Set(ByVal value As String)
            strToolbarItemCheckedBackgroundDark = value
        End Set
    End Property
End Class
