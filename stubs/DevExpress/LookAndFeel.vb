' Stand-in for DevExpress.LookAndFeel and DevExpress.Skins: skin and style settings, accepted and kept (look only).
Namespace DevExpress.LookAndFeel
    Public Enum LookAndFeelStyle
        Flat
        UltraFlat
        Style3D
        Office2003
        Skin
    End Enum
    Partial Public Class UserLookAndFeel
        Public Sub New(owner As Object)
            Me.Owner = owner
        End Sub
        Public ReadOnly Property Owner As Object
        Public Property SkinName As String = ""
        Public Property UseDefaultLookAndFeel As Boolean = True
        Public Property UseWindowsXPTheme As Boolean
        Public Property Style As LookAndFeelStyle = LookAndFeelStyle.Skin
        Public Property TouchUIMode As DevExpress.Utils.DefaultBoolean = DevExpress.Utils.DefaultBoolean.Default
        Public Property SkinMaskColor As Color
        Public Property SkinMaskColor2 As Color
        ''' <summary>
        ''' Only stores the name here, while DevExpress's SetSkinStyle also repaints every control
        ''' that uses this look-and-feel in the new skin.
        ''' </summary>
        Public Sub SetSkinStyle(name As String)
            SkinName = name
        End Sub
        Public Sub SetStyle(style As LookAndFeelStyle, useWindowsXPTheme As Boolean, useDefaultLookAndFeel As Boolean)
            Me.Style = style : Me.UseWindowsXPTheme = useWindowsXPTheme : Me.UseDefaultLookAndFeel = useDefaultLookAndFeel
        End Sub
        Public Shared ReadOnly Property [Default] As New UserLookAndFeel(Nothing)
    End Class
End Namespace
