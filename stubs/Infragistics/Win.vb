' Stand-in for the Infragistics Windows Forms controls (commercial, served by no registry): only the
' types and members LogForwarderClient uses, built on plain Windows Forms controls. Appearance and
' style settings are held but draw nothing of their own.

Public Enum DefaultableBoolean
    [Default]
    [True]
    [False]
End Enum

Public Enum UIElementButtonStyle
    [Default]
    WindowsVista
    WindowsXPButton
End Enum

Public Enum UIElementBorderStyle
    [Default]
    None
    Solid
    Dotted
    Raised
End Enum

Public Enum GradientStyle
    [Default]
    Vertical
    Horizontal
    GlassTop20
End Enum

Public Enum GradientAlignment
    [Default]
    Element
End Enum

Public Enum TextTrimming
    [Default]
    EllipsisCharacter
End Enum

Public Enum AutoCompleteMode
    [Default]
    Append
End Enum

Public Enum HeaderStyle
    [Default]
    WindowsXPCommand
End Enum

Public Enum DropDownStyle
    [Default]
    DropDown
    DropDownList
End Enum

Public Class Appearance
    Public Property BackColor As Color
    Public Property BackColor2 As Color
    Public Property BackGradientAlignment As GradientAlignment
    Public Property BackGradientStyle As GradientStyle
    Public Property BorderColor As Color
    Public Property BorderColor2 As Color
    Public Property BorderColor3DBase As Color
    Public Property ForeColor As Color
    Public Property TextHAlignAsString As String
    Public Property TextTrimming As TextTrimming
    ''' <summary>
    ''' An image, or an index into the owning control's ImageList.
    ''' </summary>
    Public Property Image As Object
End Class

Namespace UltraWinScrollBar
    Public Class ScrollBarLook
        Public Property Appearance As Appearance
        Public Property ButtonAppearance As Appearance
        Public Property ThumbAppearance As Appearance
        Public Property TrackAppearance As Appearance
    End Class
End Namespace
