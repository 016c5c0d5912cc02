' Holds a picture as an ID, a caption, an Image and raw bytes in Bin. Nothing here links Image and
' Bin, so each is set separately. Dispose releases the Image and drops both references.
Imports System.Drawing
Imports ExcelDataReader
Imports System.Windows.Forms
Imports AlmeVo.xNullFunctions

Public Class Picture
    Implements IDisposable

    Private mID As Integer
    Private mImage As Image
    Private mCaption As String
    Private mBin As Byte()

    Public Property ID() As Integer
        Set(ByVal value As Integer)
            mID = value
        End Set
        Get
            Return mID
        End Get
    End Property

    Public Property Image() As Image
        Set(ByVal value As Image)
            mImage = value
        End Set
        Get
            Return mImage
        End Get
    End Property

    Public Property Caption() As String
        Set(ByVal value As String)
            mCaption = value
        End Set
        Get
            Return mCaption
        End Get
    End Property

    Public Property Bin() As Byte()
        Set(ByVal value As Byte())
            mBin = value
        End Set
        Get
            Return mBin
        End Get
    End Property

    ''' <summary>
    ''' Caption starts empty rather than Nothing, ID starts at 0, and Image and Bin stay Nothing
    ''' until they are assigned.
    ''' </summary>
    Public Sub New()
        mCaption = ""
    End Sub

#Region " IDisposable Support "
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes repeated Dispose calls do nothing. An exception from disposing the
        ' Image is swallowed, and when one occurs, Image and Bin remain set.
        If Not Me.disposedValue Then
            If disposing Then
                Try
                    If mImage IsNot Nothing Then mImage.Dispose()
                    mImage = Nothing
                    mBin = Nothing
                Catch ex As Exception

                End Try
            End If

        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(disposing As Boolean) above.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
    End Sub
#End Region

#End Region

End Class
