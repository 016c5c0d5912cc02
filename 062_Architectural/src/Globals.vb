' Keeps program-wide state: DT builds one shared data object on first read and records the express
' flag from it then; KillDT disposes and clears it so the next read builds a fresh one;
' releaseObject frees a COM reference and then forces a collection.
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Module Globals

  Public gCaliberExpress As Boolean = False
  ''' <summary>
  ''' The program's icon, for the forms' title bars (kept by SharedObjects).
  ''' </summary>
  Public ReadOnly Property Favicon As System.Drawing.Icon
    Get
      Return SharedObjects.Globals.Favicon
    End Get
  End Property
  Private gDT As CaliberData.Data
  Public Property DT() As CaliberData.Data
    Get
      If gDT Is Nothing Then
        gDT = New CaliberData.Data
        ' Only set here, so assigning DT through the setter leaves the flag unchanged.
        gCaliberExpress = gDT.IsCaliberExpress(True)
      End If
      Return gDT
    End Get
    Set(ByVal value As CaliberData.Data)
      gDT = value
    End Set
  End Property
  Public Sub KillDT()
    If Not gDT Is Nothing Then
      gDT.Dispose()
      gDT = Nothing
    End If
  End Sub


  Public Sub releaseObject(ByVal obj As Object)
    Try
      If (Not obj Is Nothing) Then
        Marshal.ReleaseComObject(obj)
      End If
      obj = Nothing
    Catch ex As Exception
      obj = Nothing
    Finally
      GCwrap.Collect()
    End Try
  End Sub


End Module
