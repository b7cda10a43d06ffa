' Stand-in for the third-party themed button control fsButton.fsButton, which no package
' registry serves: a plain Button that keeps the theme settings the designer files give it.
Namespace fsButton
    Public Class fsButton
        Inherits Button

        Public Enum Themes
            Blue
            Custom
            Office2007
            Vista
            WinVista
            win2k
        End Enum

        Private mTheme As Themes = Themes.Vista
        Private mThemeColor As Color = Color.Empty

        Public Property ButtonTheme() As Themes
            Get
                Return mTheme
            End Get
            Set(ByVal value As Themes)
                mTheme = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The back colour used with the Custom theme; Empty keeps the system colour.
        ''' </summary>
        Public Property ThemeColor() As Color
            Get
                Return mThemeColor
            End Get
            Set(ByVal value As Color)
                mThemeColor = value
                If mTheme = Themes.Custom AndAlso Not value.IsEmpty Then BackColor = value
            End Set
        End Property
    End Class
End Namespace
