' Loads embedded fonts for the check layout form and fills its check-setting and printer
' drop-downs. GetFont reads each named manifest resource into unmanaged memory, adds it to a
' PrivateFontCollection and also registers it with GDI. LoadCheckSettings reads saved settings
' through DT and preselects the default one. LoadPrinters lists the installed printers and
' preselects the system default.
Option Explicit On

Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports Common_Objects
Imports CaliberData

Partial Public Class frmCheckLayout
    Inherits DevExpress.XtraEditors.XtraForm

    'Function to create a instance of fonts added as resources
    Public Function GetFont(ByVal FontResource() As String) As PrivateFontCollection
        Dim resourceStream As System.IO.Stream
        Dim AssemblyName As String
        Dim oAssembly As Reflection.Assembly
        Dim fonts As New PrivateFontCollection
        AssemblyName = System.Reflection.Assembly.GetExecutingAssembly.GetName.Name.ToString
        oAssembly = System.Reflection.Assembly.GetExecutingAssembly()

        For i As Integer = 0 To FontResource.GetUpperBound(0)
            ' Resource names are the assembly name, a dot, then the entry, so entry Fonts.a.ttf in
            ' an assembly named App is read as App.Fonts.a.ttf.
            resourceStream = oAssembly.GetManifestResourceStream(AssemblyName & "." & FontResource(i))

            Dim aFontData() As Byte = New Byte(CInt(resourceStream.Length) - 1) {}
            resourceStream.Read(aFontData, 0, Int(CInt(resourceStream.Length)))
            resourceStream.Close()

            ' A Byte has size 1, so this allocates exactly the font's byte count, and the copy
            ' gives the collection an unmanaged pointer to read from.
            Dim FontMemPointer As IntPtr = System.Runtime.InteropServices.Marshal.AllocHGlobal(Marshal.SizeOf(GetType(Byte)) * aFontData.Length)
            System.Runtime.InteropServices.Marshal.Copy(aFontData, 0, FontMemPointer, aFontData.Length)

            fonts.AddMemoryFont(FontMemPointer, aFontData.Length)

            Dim fontAdd As Integer = 1
            Try ' GDI's own call: where gdi32 lacks it (Mono), the font stays in the private collection alone
                AddFontMemResourceEx(FontMemPointer, aFontData.Length, 0, fontAdd)
            Catch ex As TypeLoadException
            End Try

            ' The collection reads from this memory while it is in use, so it is not freed here.
        Next

        Return fonts
    End Function

    Private Sub LoadCheckSettings()
        Dim ds As New DataSet
        Dim strMessage As String = ""
        Dim csDefault As CheckSetting = Nothing

        'Load check settings.
        Dim strSQL As String = ""
        cboCheckSettings.Items.Clear()

        strSQL = "EXEC LoadCheckSettings"
        DT.SelectFill(strSQL, "CS", ds, strMessage)

        ' The <new> entry always sits at index 0, so saved settings start at index 1, and
        ' selecting index 0 means no saved setting is chosen.
        cboCheckSettings.Items.Add("<new>")
        If ds IsNot Nothing Then
            If ds.Tables.Count > 0 Then
                For Each row As DataRow In ds.Tables("CS").Rows
                    Dim CS As New CheckSetting(row, DT)
                    cboCheckSettings.Items.Add(CS)

                    ' If several rows are marked default, the last one read wins.
                    If CS.IsDefault Then
                        csDefault = CS
                    End If
                Next
            End If
        End If

        If csDefault Is Nothing Then
            cboCheckSettings.SelectedIndex = 0
        Else
            cboCheckSettings.SelectedItem = csDefault
        End If
    End Sub


    Private Sub LoadPrinters()
        Dim strDefault = ""
        Dim idx = -1
        Dim objPS As New System.Drawing.Printing.PrinterSettings
        strDefault = objPS.PrinterName

        cboPrinters.Items.Clear()

        Dim max = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count - 1
        For i = 0 To max
            Dim name = System.Drawing.Printing.PrinterSettings.InstalledPrinters.Item(i)
            ' Printers are added in InstalledPrinters order after Clear, so i is also the combo
            ' index; with no match idx stays -1 and nothing is selected.
            If name = strDefault Then
                idx = i
            End If
            cboPrinters.Items.Add(name)
        Next
        cboPrinters.SelectedIndex = idx
    End Sub


End Class
