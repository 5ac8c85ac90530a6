''' <summary>
''' Stores a point in 3D space as three public, freely writable Single coordinates.
''' </summary>
Public Class cPoint3D

    ' #### cPoint3D.cls ######

    Public X As Single
    Public Y As Single
    Public Z As Single


    ''' <summary>
    ''' A point created without arguments sits at the origin (0, 0, 0).
    ''' </summary>
    Public Sub New()
        X = 0F
        Y = 0F
        Z = 0F
    End Sub

    Public Sub New(ByVal myX As Single, ByVal myY As Single, ByVal myZ As Single)
        X = 0F
        Y = 0F
        Z = 0F
        X = myX
        Y = myY
        Z = myZ
    End Sub
End Class
