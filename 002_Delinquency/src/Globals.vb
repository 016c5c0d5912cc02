''' <summary>
''' Holds the program's icon and one shared CaliberData.Data object. DT creates that object on first
''' read and returns the same one afterwards. KillDT disposes it and clears the field, so the next
''' DT read builds a new one.
''' </summary>
Module Globals

#Region "objects"



    ''' <summary>The program's icon (SharedObjects.Globals.Favicon), which the forms read as Globals.Favicon.</summary>
    Public ReadOnly Property Favicon() As Icon
        Get
            Return SharedObjects.Globals.Favicon
        End Get
    End Property

#Region "datatable"

    Private WithEvents mDT As CaliberData.Data
    Public ReadOnly Property DT() As CaliberData.Data
        Get
            If mDT Is Nothing Then
                mDT = New CaliberData.Data
            End If
            Return mDT
        End Get
    End Property
    Public Sub KillDT()

        If Not mDT Is Nothing Then
            mDT.Dispose()
            mDT = Nothing
        End If

    End Sub
#End Region

#End Region

End Module
