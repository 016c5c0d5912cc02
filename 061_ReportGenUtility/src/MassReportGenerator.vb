' Sets up mass report generation by loading the Internet Explorer page-setup header and footer
' strings from the registry and turning their ampersand codes into page placeholders or fixed date
' and time text. Both constructors do the same registry work, and the one taking an ArrayList also
' keeps that list. The header and footer fields start empty and are overwritten only if the
' registry read succeeds, because any exception during the read is caught and ignored.
' CleanupInvalidCharsFromName is a shared helper that strips characters Path reports as invalid in
' file names or paths.
Imports CaliberPrinting
Imports System.IO
Imports L = LanguageLib.Library
Imports EO.Pdf
Imports EO.Html2Pdf
Imports EO.Internal
Imports System.Security.Permissions
Imports Microsoft.Office.Core
Imports System.Windows.Forms
Imports EO.Pdf.Runtime
Imports System.Collections.Generic
Imports CommonClasses.RReports
Imports CommonClasses.Enumerations


Partial Public Class MassReportGenerator
	Implements IDisposable

	Private mArCMROS As ArrayList
	Private mDS As DataSet

	Private footer As String = ""
	Private header As String = ""

	Private mApp As Microsoft.Office.Interop.Word.Application
	Private mbAddHoc As Boolean = False
	Private mEmailResults As List(Of CommonClasses.RREmailResult)
	Private disposedValue As Boolean

	Sub New(ByVal arCMROs As ArrayList)
		mArCMROS = arCMROs

		EO.Pdf.Runtime.AddLicense("YOUR-EO-PDF-LICENSE-KEY")

		Try
			' Retrieve the header and footer strings from the user
			Dim key As Microsoft.Win32.RegistryKey = _
			   Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)

			' The user key is opened writable, and the machine key read-only. If neither exists,
			' key stays Nothing, GetValue throws, and the catch leaves header and footer empty.
			If key Is Nothing Then
				' if the user's key is not found in the registry, then try the local machine's key.
				key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", False)
			End If

			footer = key.GetValue("footer")
			header = key.GetValue("header")

			' The fields are passed ByRef, so SetHeaderFooter rewrites them in place.
			SetHeaderFooter(footer)
			SetHeaderFooter(header)

			key.Close()
			key.Dispose()
		Catch ex As Exception

		End Try
	End Sub

	Sub New()

		EO.Pdf.Runtime.AddLicense("YOUR-EO-PDF-LICENSE-KEY")

		Try
			' Retrieve the header and footer strings from the user
			Dim key As Microsoft.Win32.RegistryKey = _
			   Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", True)

			If key Is Nothing Then
				' if the user's key is not found in the registry, then try the local machine's key.
				key = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("Software\Microsoft\Internet Explorer\PageSetup", False)
			End If

			footer = key.GetValue("footer")
			header = key.GetValue("header")

			SetHeaderFooter(footer)
			SetHeaderFooter(header)

			key.Close()
			key.Dispose()
		Catch ex As Exception

		End Try
	End Sub

	Private Sub SetHeaderFooter(ByRef str As String)
		Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodInfo.GetCurrentMethod,
																								"Reports.Run Report Group")
			Dim stopwatch As Stopwatch = Stopwatch.StartNew()
			Try
				If str IsNot Nothing Then
					' Replace is case-sensitive, so "Page &p of &P" becomes "Page {page_number} of
					' {total_pages}".
					str = str.Replace("&p", "{page_number}")
					str = str.Replace("&P", "{total_pages}")

					str = str.Replace("&b", vbCrLf)
					' Date and time codes are fixed once, when the object is built, and are not
					' recomputed per page.
					str = str.Replace("&T", Format(DateTime.Now, "HH:mm"))

					str = str.Replace("&D", DateTime.Now.ToLongDateString())
					str = str.Replace("&d", DateTime.Today.ToShortDateString())
					str = str.Replace("&t", DateTime.Now.ToShortTimeString())

					str = str.Replace("&u", "")
					str = str.Replace("&w", "")
				End If
			Catch
				Throw
			Finally
				stopwatch.Stop()
			End Try
		End Using
	End Sub

	Private Shared Function CleanupInvalidCharsFromName(ByVal name As String) As String
		Using LoggingService.MethodTimeLogger.Track(System.Reflection.MethodInfo.GetCurrentMethod,
																							"Reports.Run Report Group")
			Dim stopwatch As Stopwatch = Stopwatch.StartNew()
			Try
				' A character found in both sets only gets a second Replace that finds nothing.
				' For example, "Q1/Sales:East" becomes "Q1SalesEast".
				Dim invalidChars As String = New String(System.IO.Path.GetInvalidFileNameChars()) & New String(System.IO.Path.GetInvalidPathChars())
				Dim ch As Char
				For Each ch In invalidChars
					name = name.Replace(ch.ToString(), "")
				Next

				Return name
			Catch
				Throw
			Finally
				stopwatch.Stop()
			End Try
		End Using
	End Function

End Class
