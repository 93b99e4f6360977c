Imports System.IO
Imports System.Reflection

''' <summary>
''' Shared visual chrome for business-suite child forms: the header pattern, default font,
''' intro/title label styling, and form background color.
''' Call <see cref="ApplyChrome"/> from each business form's <c>Load</c> handler.
''' </summary>
Public Module BusinessFormChrome

    Private _headerPattern As Image

    ''' <summary>
    ''' These are single shared instances used by every business form, so disposing one from a form
    ''' would break the others.
    ''' </summary>
    Public ReadOnly Property DefaultFont As New Font("Arial", 9, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    Public ReadOnly Property IntroFont As New Font("Arial", 9.75!, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
    Public ReadOnly Property TitleFont As New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Point, CByte(0))

    Public ReadOnly Property HeaderBackColor As Color = Color.White
    Public ReadOnly Property IntroForeColor As Color = Color.Navy
    Public ReadOnly Property StatusForeColor As Color = Color.DimGray

    Public Function HeaderPattern() As Image
        ' Cached after the first successful load. If the resource is missing, Nothing is returned
        ' and the lookup repeats on every call.
        If _headerPattern IsNot Nothing Then Return _headerPattern
        Dim asm As Assembly = GetType(BusinessFormChrome).Assembly
        ' Manifest name is the root namespace, folder and file name joined by dots; renaming any
        ' of them makes the lookup return Nothing.
        Dim resName As String = "DradaNor.Resources.header_pattern.png"
        Using s As Stream = asm.GetManifestResourceStream(resName)
            If s IsNot Nothing Then
                Using img As Image = Image.FromStream(s)
                    _headerPattern = New Bitmap(img)
                End Using
            End If
        End Using
        Return _headerPattern
    End Function

    ''' <summary>Apply default font + pattern background to a form and its header panel/intro label.</summary>
    ''' <param name="form">Form whose Font + BackColor will be set.</param>
    ''' <param name="headerPanel">Optional panel to receive the header pattern background. Pass Nothing to skip.</param>
    ''' <param name="introLabel">Optional intro label to receive brand styling. Pass Nothing to skip.</param>
    Public Sub ApplyChrome(form As Form, Optional headerPanel As Panel = Nothing, Optional introLabel As Label = Nothing)
        If form IsNot Nothing Then
            form.Font = DefaultFont
            form.BackColor = Color.White
        End If

        If headerPanel IsNot Nothing Then
            Dim pattern As Image = HeaderPattern()
            ' Without the embedded image the panel keeps its existing background.
            If pattern IsNot Nothing Then
                headerPanel.BackgroundImage = pattern
                headerPanel.BackgroundImageLayout = ImageLayout.Tile
            End If
        End If

        If introLabel IsNot Nothing Then
            ' Transparent so a tiled header pattern behind the label shows through.
            introLabel.BackColor = Color.Transparent
            introLabel.Font = IntroFont
            introLabel.ForeColor = IntroForeColor
        End If
    End Sub

End Module
