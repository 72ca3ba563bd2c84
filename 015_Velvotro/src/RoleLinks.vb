''' <summary>
''' Declares a COM-visible class with a ProgId and no members.
''' </summary>
<System.Runtime.InteropServices.ProgId("RoleLinks_NET.RoleLinks")> Public Class RoleLinks
End Class
