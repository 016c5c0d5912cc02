' A dialog in which the user picks one test option. The OK button closes the modal form with an OK
' result. The caller then reads the Test properties, each of which reports whether its option
' control is checked.
Imports ControlsLib

Public Class frmEllelorTestOptions
    Public Sub New()
        InitializeComponent()
        ' This is disabled right after the designer builds the controls, so the user can never
        ' toggle this option, and Test51 only reports the checked state it was given.
        rdo51.Enabled = False
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Setting DialogResult on a modal form closes it and makes ShowDialog return OK.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Public ReadOnly Property Test52() As Boolean
        Get
            Test52 = rdo52.Checked
        End Get
    End Property
    Public ReadOnly Property Test53() As Boolean
        Get
            Test53 = rdo53.Checked
        End Get
    End Property
    Public ReadOnly Property Test54() As Boolean
        Get
            Test54 = rdo54.Checked
        End Get
    End Property
    Public ReadOnly Property Test51() As Boolean
        Get
            Test51 = rdo51.Checked
        End Get
    End Property
    Public ReadOnly Property Test55() As Boolean
        Get
            Test55 = rdo55.Checked
        End Get
    End Property
    Public ReadOnly Property Test100() As Boolean
        Get
            Test100 = rdo100.Checked
        End Get
    End Property
    Public ReadOnly Property Test101() As Boolean
        Get
            Test101 = rdo101.Checked
        End Get
    End Property
    Public ReadOnly Property Test102() As Boolean
        Get
            Test102 = rdo102.Checked
        End Get
    End Property
End Class
