' Stand-in for the outside VistaControls library, which no package registry serves: a plain
' Button with only the members the updater's form sets. ButtonColorType is kept, not drawn.
Public Class VistaButton
    Inherits System.Windows.Forms.Button

    Public Enum ColorType
        Blue
    End Enum

    Public Property ButtonColorType As ColorType
End Class
