''' <summary>
''' Values that the dialogs set and Form1 reads: the node limit, the remesh code, the load and
''' restraint flags and values of the current box pick, and the material table (from index 1).
''' </summary>
Module Module1
    Public nodelimit As Integer
    Public iremeshcode As Integer
    Public loadflag, dispflag, uflag, vflag As Integer
    Public fx, fy, ux, vy As Single
    Public ee(30000), pp(30000), hh(30000) As Single
End Module
