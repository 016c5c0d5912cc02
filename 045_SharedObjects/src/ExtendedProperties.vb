''' <summary>
''' The shell's extended-detail column numbers that the program keeps in its globals (GlobalExtProps,
''' 005 and 022): the class the upgrade packager (044) reads file details with.
''' </summary>
Public Class ExtendedProperties
    Inherits UpgradePackager.ExtendedProperties
End Class
