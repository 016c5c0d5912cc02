' Supplies a certificate policy for web requests that accepts a server certificate only when the
' reported problem code is zero.
Imports System.Net
Imports System.Security.Cryptography.X509Certificates
Public Class TrustAllCertificates
	Implements ICertificatePolicy
	Public Shared DefaultValidate As Boolean = False
	Public Function CheckValidationResult(ByVal srvPoint As ServicePoint,
	  ByVal cert As X509Certificate,
	  ByVal request As WebRequest, ByVal problem As Integer) _
	  As Boolean Implements ICertificatePolicy.CheckValidationResult
		Return problem = 0
	End Function
End Class
