' Holds one viewer page: a bitmap loaded lazily from Filename for TIFF pages, plus a note, a
' selection flag and the document type fixed at construction. SaveToTempFolder writes a held
' bitmap to a uniquely named JPEG in the user-settings temp folder, points Filename at it and
' drops the bitmap, so the next Page read reloads it from that file. Dispose releases whatever
' bitmap is still held.
Option Explicit On
Imports StaticObjects.Classes.UnifiedUserSettingsPath

Public Class ViewerImagePage
    Implements IDisposable

    Private mPage As Bitmap
	Public Property Page() As Bitmap
		Get

			'Retrieve file from disk
			If mPage Is Nothing And mFilename <> "" Then
				Select Case mDocumentType
					Case DocumentTypes.TIFF
						If IO.File.Exists(mFilename) Then
							mPage = CType(Image.FromFile(mFilename), Bitmap)
						End If
                    Case DocumentTypes.PDF
                    Case Else
				End Select
			End If

			Return mPage
		End Get
		Set(ByVal Value As Bitmap)
			mPage = Value
        End Set
    End Property

    Private mFilename As String
    Public Property Filename() As String
        Get
            Return mFilename
        End Get
        Set(ByVal Value As String)
            mFilename = Value
        End Set
    End Property

    Private mNote As String
    Public Property Note() As String
        Get
            Return mNote
        End Get
        Set(ByVal value As String)
            mNote = value
        End Set
    End Property

    Private mSelected As Boolean = False
    Public Property Selected() As Boolean
        Get
            Return mSelected
        End Get
        Set(ByVal Value As Boolean)
            mSelected = Value
        End Set
    End Property

    Private mDocumentType As DocumentTypes
    Public Property DocumentType() As DocumentTypes
        Get
            Return mDocumentType
        End Get
        Set(ByVal Value As DocumentTypes)
            mDocumentType = Value
        End Set
    End Property

    Public Enum DocumentTypes
        None
        TIFF
        PDF
    End Enum

    Public Sub New(ByVal docType As DocumentTypes)
        mDocumentType = docType
    End Sub

    Public Sub SaveToTempFolder()

        'Exit if no new page has been set
        If mPage Is Nothing Then
            ' No bitmap is held before one is set or right after a save, so calling this again
            ' writes no further file.
            Exit Sub
        End If

        Dim tempPath As String = gUnifiedUserSettingsPath
        Select Case mDocumentType
            Case DocumentTypes.TIFF
                ' A new GUID gives every save its own file name; only TIFF pages are written, so
                ' other types keep their bitmap in memory.
                mFilename = tempPath & "temp\" & System.Guid.NewGuid.ToString & ".jpg"
                mPage.Save(mFilename, System.Drawing.Imaging.ImageFormat.Jpeg)
                mPage.Dispose()
                mPage = Nothing
        End Select

    End Sub

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes a second Dispose do nothing, and any exception from releasing the
        ' bitmap is swallowed.
        If Not Me.disposedValue Then
            If Not mPage Is Nothing Then
                Try
                    mPage.Dispose()
                Catch ex As Exception

                End Try
            End If
            mPage = Nothing
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
    End Sub
#End Region

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

   
#End Region

End Class
