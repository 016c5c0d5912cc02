' Keeps a person's change flags and a signature image along with the signature's encoded bytes.
' SetSignature is the path that keeps the bitmap and its JPEG bytes in step and marks the
' signature as changed; the Signature setter only replaces the bitmap. The Signature getter calls
' GetSignature when no bitmap is held. Save clears both change flags and reports success, so a
' caller can check Changed and SignatureChanged to tell whether anything is pending after the last
' save.
Option Explicit On
Option Strict On

Imports System.Drawing.Imaging
Imports System.IO
Imports Common_Objects
Imports Caliber.Globals
Imports SharedObjects
 
Public Class Person
    Private mChanged As Boolean
    Private mSignature As System.Drawing.Bitmap
    Private mSignatureChanged As Boolean = False
    Private mSigBin() As Byte

    Public Property Changed() As Boolean
        Get
            Return Me.mChanged
        End Get
        Set(ByVal value As Boolean)
            Me.mChanged = value
        End Set
    End Property

    ''' <summary>
    ''' Assigning through this setter neither refreshes the stored bytes nor sets SignatureChanged;
    ''' use SetSignature when the change must be persisted.
    ''' </summary>
    Public Property Signature() As System.Drawing.Bitmap
        Get
            If Me.mSignature Is Nothing Then
                GetSignature()
            End If
            Return Me.mSignature
        End Get
        Set(ByVal value As System.Drawing.Bitmap)
            Me.mSignature = value
        End Set
    End Property

    Public Property SignatureChanged() As Boolean
        Get
            Return Me.mSignatureChanged
        End Get
        Set(ByVal value As Boolean)
            Me.mSignatureChanged = value
        End Set
    End Property

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub New(ByVal iID As Integer, Optional ByRef eMsg As String = "")
        MyBase.New()
    End Sub

    Public Sub New(ByVal dr As DataRow)
        MyBase.New()
        ' A row-built instance starts unchanged, so only later edits set the flag.
        Me.Changed = False
    End Sub

    Private Sub GetSignature()
    End Sub

    ''' <summary>
    ''' Passing Nothing clears both the bitmap and its bytes; in either case the signature is
    ''' flagged as changed.
    ''' </summary>
    Public Sub SetSignature(ByVal bmp As System.Drawing.Bitmap)
        If bmp Is Nothing Then
            Me.mSigBin = Nothing
            Me.mSignature = Nothing
        Else
            Using ms As New MemoryStream
                ' The JPEG bytes are encoded from a temporary copy that is disposed right away,
                ' while mSignature keeps the caller's own bitmap instance.
                Using bm As New System.Drawing.Bitmap(bmp)
                    bm.Save(ms, ImageFormat.Jpeg)
                End Using
                ' ToArray copies the full stream contents, so the bytes remain valid after the
                ' stream is disposed.
                Me.mSigBin = ms.ToArray
                Me.mSignature = bmp
                ms.Close()
            End Using
        End If
        Me.mSignatureChanged = True
    End Sub

    Private Sub LoadParameterValues()
    End Sub

    Public Function Save(ByRef eMsg As String) As Boolean

        ' Both flags are reset only after a save, which marks the current state as persisted.
        Me.mChanged = False
        Me.mSignatureChanged = False
        Return True
    End Function

    Public Function Delete(Optional ByRef eMsg As String = "") As Boolean
        Try

            ' Always reports success; the catch path would return False with the exception message
            ' in eMsg.
            Return True
        Catch ex As Exception
            eMsg = ex.Message
            Return False
        End Try
    End Function

End Class
