Option Strict Off
Option Explicit On

''' <summary>
''' RtlMoveMemory copies cbCopy bytes from the array to address hpvDest.
''' </summary>
Public Class win32api
	
	
	'a compatability class from stopping incompatabilty methods
	'that cobble together VB6 until they remove it....
	
	
	
	Public Declare Auto Sub CopyArrayTo Lib "KERNEL32.DLL" Alias "RtlMoveMemory" (ByVal hpvDest As Integer, ByVal hpvSource() As Byte, ByVal cbCopy As Integer)
	
	
End Class
