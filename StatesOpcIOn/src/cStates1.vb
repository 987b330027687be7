''' <summary>
''' The settings of the four display states: the trigger that selects each one and the text, text
''' colour, back colour, font and image it shows. OPCStatesIOn.StatesSettings holds one; the
''' defaults follow the control's own.
''' </summary>
Public Class cStates1
    Public Property trigger1 As String = "1"
    Public Property trigger2 As String = "1"
    Public Property trigger3 As String = "-1"
    Public Property trigger4 As String = "-1"
    Public Property text1 As String = "State1"
    Public Property text2 As String = "State2"
    Public Property text3 As String = "State3"
    Public Property text4 As String = "State4"
    Public Property TextColor1 As Color
    Public Property TextColor2 As Color
    Public Property TextColor3 As Color
    Public Property TextColor4 As Color
    Public Property BackColor1 As Color
    Public Property BackColor2 As Color
    Public Property BackColor3 As Color
    Public Property BackColor4 As Color
    Public Property Font1 As Font
    Public Property Font2 As Font
    Public Property Font3 As Font
    Public Property Font4 As Font
    Public Property Image1 As Image
    Public Property Image2 As Image
    Public Property Image3 As Image
    Public Property Image4 As Image
End Class
