Namespace [Global].GlobalRoutines

    ''' <summary>
    ''' Routines the program's forms share.
    ''' </summary>
    Public Module GlobalRoutines

        ''' <summary>
        ''' The functional area a control's work is logged under: the name of the form holding it,
        ''' then the text of each tab page it sits on, outermost first, joined by dots.
        ''' </summary>
        Public Function GetCurrentFormAndActiveTab(ctl As Control) As String
            Dim parts As New List(Of String)
            Dim c As Control = ctl
            While c IsNot Nothing
                If TypeOf c Is TabPage OrElse TypeOf c Is DevExpress.XtraTab.XtraTabPage Then
                    parts.Insert(0, c.Text)
                End If
                c = c.Parent
            End While
            Dim f As Form = ctl.FindForm()
            parts.Insert(0, If(f IsNot Nothing, f.Name, ctl.Name))
            Return String.Join(".", parts)
        End Function

    End Module

End Namespace
