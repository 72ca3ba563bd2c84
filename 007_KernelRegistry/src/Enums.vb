''' <summary>
''' Lists the registry root keys the helpers accept, each as its own hexadecimal constant.
''' </summary>
<System.Runtime.InteropServices.ProgId("Enums_NET.Enums")> Public Class Enums
	Public Enum enmRegRoot
		HKEY_CLASSES_ROOT = &H80000000
		HKEY_CURRENT_USER = &H80000001
		HKEY_LOCAL_MACHINE = &H80000002
		HKEY_USERS = &H80000003
		HKEY_PERFORMANCE_DATA = &H80000004
		HKEY_CURRENT_CONFIG = &H80000005
	End Enum
End Class
