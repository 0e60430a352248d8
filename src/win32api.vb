Option Strict Off
Option Explicit On

''' <summary>
''' CopyArrayTo copies cbCopy bytes from the array to address hpvDest.
''' </summary>
Public Class win32api
	
	
	'a compatability class from stopping incompatabilty methods
	'that cobble together VB6 until they remove it....
	
	
	
	Public Shared Sub CopyArrayTo(ByVal hpvDest As IntPtr, ByVal hpvSource() As Byte, ByVal cbCopy As Integer)
		System.Runtime.InteropServices.Marshal.Copy(hpvSource, 0, hpvDest, cbCopy)
	End Sub
	
	
End Class
