' Wraps the DevExpress text editor in members shaped like the Windows Forms TextBox, so code
' written against that API can use it. Password masking maps onto the editor's on/off system
' password option, and TextLength reads the current Text. TextAlign, ShortCutsEnabled and the
' AutoComplete members only store values.
Imports DevExpress.Utils

Public Class DJTextBox
    Inherits DevExpress.XtraEditors.TextEdit

    Public Overrides Property BackColor As Color
        Get
        End Get
        Set(ByVal value As Color)
        End Set
    End Property
    Public Overrides Property ForeColor As Color
        Get
        End Get
        Set(ByVal value As Color)
        End Set
    End Property
    Public Property PasswordChar() As String
        Get
            ' Only the on/off flag is kept, so the getter returns "*" for any non-empty string
            ' that was set; setting "#" reads back as "*".
            If Me.Properties.UseSystemPasswordChar Then
                Return "*"
            Else
                Return ""
            End If
        End Get
        Set(ByVal value As String)
            ' Only an empty or null string turns masking off.
            If String.IsNullOrEmpty(value) Then
                Me.Properties.UseSystemPasswordChar = False
            Else
                Me.Properties.UseSystemPasswordChar = True
            End If
        End Set
    End Property
    Public Property mTextAlign As Object = HorizontalAlignment.Left
    ''' <summary>
    ''' TextAlign and mTextAlign read and write the same stored value, which starts as Left.
    ''' </summary>
    Public Property TextAlign As Object
        Get
            Return mTextAlign
        End Get
        Set(ByVal value As Object)
            mTextAlign = value
        End Set
    End Property
    Public Property ShortCutsEnabled As Boolean = False
    Public Function TextLength() As Integer
        Return Me.Text.Length
    End Function
    Public Property AutoCompleteMode As AutoCompleteMode = AutoCompleteMode.None
    Public Property AutoCompleteSource As AutoCompleteSource = AutoCompleteSource.None
    Public Property AutoCompleteCustomSource As Object = Nothing
    Public Overloads Property AcceptsReturn() As Boolean
        Get
            Return MyBase.AcceptsReturn
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property
End Class
