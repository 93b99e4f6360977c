' The program's own button control: a Button with a theme and a theme colour.
Namespace Global.SButton

    Public Class CButton
        Inherits Button

        Public Enum Themes
            App3
            Aqua
            ArcLinux
            Color
            EndeavourNEx
            Flat
            Glass
            Light
            Material
            Theme9
            Vista
        End Enum

        ''' <summary>
        ''' Starts at SystemColors.Control, the usual control background, so ThemeColor and
        ''' BackColor agree before the first assignment.
        ''' </summary>
        Private _themeColor As Color = SystemColors.Control

        Public Property ButtonTheme As Themes = Themes.Flat

        Public Property ShowTextEffects As Boolean = True

        Public Property ThemeColor As Color
            Get
                Return _themeColor
            End Get
            Set(value As Color)
                _themeColor = value
                ' Setting the theme colour also repaints the background; setting BackColor
                ' directly leaves ThemeColor unchanged.
                BackColor = value
            End Set
        End Property

    End Class

End Namespace
