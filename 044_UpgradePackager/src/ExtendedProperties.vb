Option Strict On
''' <summary>
''' Column numbers of the shell's extended file details (Folder.GetDetailsOf), which differ
''' between Windows versions, so the caller sets them before reading file details.
''' </summary>
Public Class ExtendedProperties
    ''' <summary>Column that holds the file version text, e.g. "5.2.1.0".</summary>
    Public Property FileVersion As Integer
    ''' <summary>Column that holds the date the file was last modified.</summary>
    Public Property ModifiedDate As Integer
End Class
