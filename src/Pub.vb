' Shared appearance settings kept as public instance fields: a newline string, system and named
' colors for locked, unlocked, open, closed, selected, unused and end states, custom ARGB colors,
' and two FlatStyle choices.
Option Explicit On
Public Class Pub
    Public newline As String = vbNewLine
    ''' <summary>
    ''' FromName takes system color names such as Control and Window, so these colors follow the
    ''' current Windows theme.
    ''' </summary>
    Public lockcolor1 As Color = Color.FromName("Control")
    Public unlockcolor1 As Color = Color.FromName("Window")

    Public opencolor1 As Color = Color.FromArgb(238, 247, 156)
    Public closecolor1 As Color = Color.FromArgb(224, 224, 224)
    Public opencolor2 As Color = Color.FromArgb(255, 128, 128)
    Public style1 As FlatStyle = FlatStyle.Standard
    Public style2 As FlatStyle = FlatStyle.Flat

    Public bincolor1 As Color = Color.FromName("gold")

    Public unusecolor1 As Color = Color.FromName("DimGray")
    Public selectcolor1 As Color = Color.FromName("BlanchedAlmond")

    Public endtimecolor1 As Color = Color.FromName("Thistle")
    Public endmomerycolor1 As Color = Color.FromName("PaleGoldenrod")

    Public lucolor1 As Color = Color.FromName("Gainsboro")
    Public boycolor1 As Color = Color.FromName("SkyBlue")
    Public girlcolor1 As Color = Color.FromName("Pink")

    ''' <summary>
    ''' The first FromArgb argument is alpha, so 230 makes this color slightly transparent, unlike
    ''' the three-argument colors above.
    ''' </summary>
    Public unselectcolor1 As Color = Color.FromArgb(230, 210, 225, 110)

End Class
